''' <summary>
''' Keeps clsGrupoLu objects in a private Visual Basic Collection that the constructor creates. Add
''' builds a blank member, writes the key into its Miclave, stores it and returns it for the caller
''' to fill in. Item, Remove, Count and For Each all read that same collection.
''' </summary>
Friend Class ColGruposLu
    Implements System.Collections.IEnumerable

    Private mCol As Collection

    Public Function Add(ByRef sKey As String) As clsGrupoLu
        'create a new object
        Dim objNewMember As clsGrupoLu
        objNewMember = New clsGrupoLu

        objNewMember.Miclave = sKey

        ' An empty key stores the member without a key, so it can then be reached only by its
        ' 1-based position or by enumeration. A non-empty key that is already present makes the
        ' Collection throw.
        If Len(sKey) = 0 Then
            mCol.Add(objNewMember)
        Else
            mCol.Add(objNewMember, sKey)
        End If

        'return the object created
        Add = objNewMember
        ' Clearing the local does not affect the caller, because Add already holds the reference.
        objNewMember = Nothing


    End Function


    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As clsGrupoLu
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
