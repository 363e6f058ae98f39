''' <summary>
''' Holds clsInterno objects in a private Visual Basic Collection that the constructor creates. Add
''' always files each new member under the given key and returns it for the caller to fill in. Item,
''' Remove, Count and enumeration read the same collection.
''' </summary>
Friend Class colInternosIP
    Implements System.Collections.IEnumerable


    Dim mCol As Collection


    ''' <summary>
    ''' Every member is stored under sKey with no unkeyed branch, so a key that is already present
    ''' makes the Collection throw before anything is returned.
    ''' </summary>
    Public Function Add(ByRef sKey As String) As clsInterno
        'create a new object

        Dim objNewMember As clsInterno
        objNewMember = New clsInterno

        'set the properties passed into the method

        mCol.Add(objNewMember, sKey)

        'return the object created
        Add = objNewMember
        objNewMember = Nothing


    End Function


    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As clsInterno
        Get
            ' A Nothing argument returns Nothing without reaching the Collection lookup. An
            ' unknown key or an out-of-range index still throws.
            If vntIndexKey Is Nothing Then
                Item = Nothing
                Exit Property
            End If


            Item = mCol.Item(vntIndexKey)
        End Get
    End Property



    Public ReadOnly Property Count() As Integer
        Get

            Count = mCol.Count()
        End Get
    End Property


    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator

        GetEnumerator = mCol.GetEnumerator

    End Function

    Public Sub Remove(ByRef vntIndexKey As Object)

        mCol.Remove(vntIndexKey)
    End Sub

    Private Sub Class_Initialize_Renamed()

        mCol = New Collection
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()

        mCol = Nothing
    End Sub
    Protected Overrides Sub Finalize()
        Class_Terminate_Renamed()
        MyBase.Finalize()
    End Sub

End Class
