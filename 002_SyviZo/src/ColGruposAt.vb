' Keeps clsGrupoAt objects in a Visual Basic Collection. Add creates each member and sets its
' Miclave to the lookup key. Members can then be fetched or removed by 1-based position or by key,
' counted, or walked with For Each through GetEnumerator.
Option Strict Off
Option Explicit On
Friend Class ColGruposAt
	Implements System.Collections.IEnumerable
	Private mCol As Collection
	
	
    Public Function Add(ByRef sKey As String) As clsGrupoAt
        Dim objNewMember As clsGrupoAt
        objNewMember = New clsGrupoAt

        objNewMember.Miclave = sKey


        ' An empty key stores the member without a key, so it can only be reached by position. A
        ' key already in the collection makes Collection.Add throw, and the new member is not
        ' stored.
        If Len(sKey) = 0 Then
            mCol.Add(objNewMember)
        Else
            mCol.Add(objNewMember, sKey)
        End If

        Add = objNewMember
        objNewMember = Nothing
    End Function

	Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As clsGrupoAt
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
