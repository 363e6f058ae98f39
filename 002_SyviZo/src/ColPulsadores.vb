''' <summary>
''' Keyed list of clsPulsadores objects, enumerated in the order they were added.
''' </summary>
Friend Class ColPulsadores
    Implements System.Collections.IEnumerable


    'local variable to hold the collection '
    Private mCol As Collection

    Public Function Add(ByRef sKey As String) As clsPulsadores
        'create a new object

        Dim objNewMember As clsPulsadores
        objNewMember = New clsPulsadores


        ' The member keeps the string it is filed under, which is empty when it is stored without
        ' a key.
        objNewMember.Miclave = sKey
        'set the properties passed into the method

        If Len(sKey) = 0 Then
            ' Len of Nothing is zero too, so Nothing also lands here; such items are reachable
            ' only by position or enumeration.
            mCol.Add(objNewMember)
        Else
            ' A key already in use throws here and the new object is not stored.
            mCol.Add(objNewMember, sKey)
        End If

        'return the object created
        Add = objNewMember
        objNewMember = Nothing


    End Function


    ''' <summary>
    ''' A number is a 1-based position and a string is a key; unknown ones throw.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As clsPulsadores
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
        'creates the collection when this class is created
        mCol = New Collection
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        'destroys collection when this class is terminated
        mCol = Nothing
    End Sub
    Protected Overrides Sub Finalize()
        Class_Terminate_Renamed()
        MyBase.Finalize()
    End Sub

End Class
