Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Friend Class clsMsj
	Public Miclave As String
	Public Nombre As String
	Public Tipo_msj As Short
	Private p(25, 2) As String
	Public Preatendedor As Short
	Private mvarnum_msj As Object
	Private valor_anterior As String
	
	' ID de mensaje
	Public Property num_msj() As Object
		Get
			If IsReference(mvarnum_msj) Then
				num_msj = mvarnum_msj
			Else
				num_msj = mvarnum_msj
			End If
		End Get
		Set(ByVal Value As Object)
			If IsReference(Value) And Not TypeOf Value Is String Then
				mvarnum_msj = Value
			Else
				mvarnum_msj = Value
			End If
		End Set
	End Property
	
	''' <summary>
	''' Each attendant owns 100 positions in the menu area and 22 in the default-menu area.
	''' </summary>
	Private Function calcula_pos_disa(ByRef fila As Short) As Short
		' Calcula la posición en la central de la configuración del display
		If num_msj < 2 Then
			' Mensaje de no disponibilidad
			If fila < 10 Then
				' son las únicas 9
				calcula_pos_disa = clsPBX.clsINICIO_MENU_PREAT + (Preatendedor * 100)
				' For attendant 1, message 1, row 3 this gives clsINICIO_MENU_PREAT + 113.
				calcula_pos_disa = calcula_pos_disa + (10 * num_msj) + fila
			Else
				' Menú por defecto y contadores 1 y 2
				calcula_pos_disa = clsPBX.clsINICIO_MENU_DEF_PREAT + (Preatendedor * 22)
				calcula_pos_disa = calcula_pos_disa + num_msj
			End If
		Else
			If fila < 4 Then
				calcula_pos_disa = clsPBX.clsINICIO_MENU_PREAT + (Preatendedor * 100)
				' From offset 20 on, each message takes four rows. For attendant 0, message 6, row
				' 2 this gives clsINICIO_MENU_PREAT + 22.
				calcula_pos_disa = calcula_pos_disa + 20 + (4 * (num_msj - 6)) + fila
			Else
				' Menú por defecto, contadores 1 y 2 y scroll
				calcula_pos_disa = clsPBX.clsINICIO_MENU_DEF_PREAT + (Preatendedor * 22)
				' Offsets 0 and 1 belong to messages 0 and 1, so message 6 lands on offset 2.
				calcula_pos_disa = calcula_pos_disa + 2 + (num_msj - 6)
			End If
		End If
	End Function
	
End Class
