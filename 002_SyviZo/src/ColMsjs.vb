''' <summary>
''' Keyed list of clsMsj objects, enumerated in the order they were added.
''' </summary>
Friend Class colMsjs
    Implements System.Collections.IEnumerable


    'local variable to hold the collection '
    Private mCol As Collection

    Public Function Add(ByRef Key As String) As clsMsj
        'create a new object

        Dim objNewMember As clsMsj
        ' The key is always passed on with no length check, so a key already in use throws and the
        ' new object is dropped.
        objNewMember = New clsMsj

        'set the properties passed into the method

        mCol.Add(objNewMember, Key)

        'return the object created
        Add = objNewMember
        ' Clearing the local leaves the returned reference and the stored item untouched.
        objNewMember = Nothing


    End Function


    ''' <summary>
    ''' A number is a 1-based position and a string is a key; unknown ones throw.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As clsMsj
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

    ''' <summary>
    ''' Takes a position or a key; a missing one throws, and later items shift down one position.
    ''' </summary>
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
