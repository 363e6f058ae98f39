' Collects clsAgendaIndividual objects in a Visual Basic Collection. Add sets both the key text
' and its number on each new member before storing it. Members are reached by 1-based position or
' by an optional key, and can be counted, removed or enumerated.
Option Strict Off
Option Explicit On
Friend Class colAgendasIndividuales
	Implements System.Collections.IEnumerable
	Private mCol As Collection
	
    
    Public Function Add(ByRef Miclave As String, ByRef Miclave_num As Short, Optional ByRef sKey As String = "") As clsAgendaIndividual
        Dim objNewMember As clsAgendaIndividual
        objNewMember = New clsAgendaIndividual

        objNewMember.Miclave = Miclave
        ' This is assigned after Miclave, so this number is the one left on the member whatever
        ' the Miclave setter does.
        objNewMember.Miclave_num = Miclave_num

        ' Without sKey the member is stored with no key. A repeated key makes Collection.Add
        ' throw.
        If Len(sKey) = 0 Then
            mCol.Add(objNewMember)
        Else
            mCol.Add(objNewMember, sKey)
        End If

        Add = objNewMember
        objNewMember = Nothing
	End Function
	
	
	Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As clsAgendaIndividual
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
