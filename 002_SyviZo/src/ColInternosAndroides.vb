''' <summary>
''' Keeps clsInternoAndroid objects in a private Visual Basic Collection that the constructor
''' creates. Add builds a blank member, files it under the optional key and returns it for the
''' caller to fill in. Item, Remove, Count and enumeration all go through that one collection.
''' </summary>
Friend Class colInternosAndroides
    Implements System.Collections.IEnumerable

    Private mCol As Collection
    'local variable to hold the collection '
    Public Function Add(Optional ByRef sKey As String = "") As clsInternoAndroid
        'create a new object


        Dim objNewMember As clsInternoAndroid
        objNewMember = New clsInternoAndroid

        'set the properties passed into the method

        If Len(sKey) = 0 Then
            mCol.Add(objNewMember)
        Else
            mCol.Add(objNewMember, sKey)
        End If

        'return the object created
        Add = objNewMember
        objNewMember = Nothing


    End Function


    ''' <summary>
    ''' A String looks a member up by key and a number looks it up by 1-based position. For example,
    ''' after Add("x") and Add("y"), Item(2) and Item("y") return the same object.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As clsInternoAndroid
        Get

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
