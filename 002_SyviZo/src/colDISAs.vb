' Wraps a Visual Basic Collection of clsDISA objects, which Add creates blank and stores under the
' given key. Lookups and removal take either a 1-based position or that key.
Option Strict Off
Option Explicit On
Friend Class colDISAs
	Implements System.Collections.IEnumerable
	Private mCol As Collection
	
	
	Public Function Add(ByRef Key As String) As clsDISA
		Dim objNewMember As clsDISA
        objNewMember = New clsDISA

        ' The key is passed on every time. A key already present makes Collection.Add throw, so
        ' the member is neither stored nor returned.
        mCol.Add(objNewMember, Key)
		Add = objNewMember
        objNewMember = Nothing
    End Function

	Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As clsDISA
		Get
            ' An unknown key, or a position outside 1 to Count, throws.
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
