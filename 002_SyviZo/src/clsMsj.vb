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
	
	''' <summary>
	''' Row i below n is menu key i and row n the word shared by the default menu, the counters and
	''' the scroll, with n = 10 for messages 01/02 and 4 for the others, the rows at which
	''' calcula_pos_disa moves to the default-menu area. What the words hold is not known, so each
	''' is shown as two byte numbers. Returns n.
	''' </summary>
	Private Function asigna_propiedades() As Short
		Dim i As Short
		Dim n As Short
		
		If num_msj < 2 Then n = 10 Else n = 4
		For i = 1 To n
			If i < n Then
				p(i, 0) = "Opción,INF,0,Tecla" & Str(i) & ",0"
			Else
				p(i, 0) = "Opción,INF,0,Por defecto,0"
			End If
			p(i, 1) = "Byte alto,DMP," & Str(calcula_pos_disa(i)) & ",0,8,15"
			p(i, 2) = "Byte bajo,DMP," & Str(calcula_pos_disa(i)) & ",0,0,7"
		Next i
		asigna_propiedades = n
	End Function
	
	''' <summary>
	''' The addresses are absolute, so no owner number is needed.
	''' </summary>
	Public Function editar_propiedad(ByRef accion As Acciones_de_edicion, ByRef valor As String, ByRef fila As Short, ByRef columna As Short)
		edita_descriptor(accion, valor, p(fila, columna), 0)
	End Function
	
	Public Function MostrarPropiedades(ByRef ListaProp As AxMSFlexGridLib.AxMSFlexGrid)
		Mostrar_tabla(ListaProp, p, 0, filas:=asigna_propiedades())
	End Function
	
End Class
