' Describes the LU-to-LU connection settings as descriptor strings, whose count depends on the
' exchange model read from clsPBX, and shows or edits them in a two-column FlexGrid. The
' constructor builds the array once, so a change of exchange needs a new instance. Grid row n
' shows p(n), and editar_propiedad and calcular_propiedad take that same row number. The Miclave
' setter supplies the number passed with each descriptor.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility.VB6
Friend Class clsLualu
	Private mvarMiclave As String 'copia local
	Public Miclave_num As Short
	Public Nombre As String
	Private p() As String
	
	Public Property Miclave() As String
		Get
			Miclave = mvarMiclave
		End Get
		Set(ByVal Value As String)
			mvarMiclave = Value
			' For example, the key "ABCD12" gives 13.
			Miclave_num = Val(CStr(Mid(Value, 5, Len(Value) - 4) + 1))
		End Set
	End Property
	
	Public Function editar_propiedad(ByRef accion As Acciones_de_edicion, ByRef valor As String, ByRef fila As Short)
		
		Select Case accion
			Case Acciones_de_edicion.Iniciar_edicion
				analiza_edicion_propiedad(valor, p(fila), Miclave_num, False)
			Case Acciones_de_edicion.Guardar_edicion
				' ver si hay que guardar
				guarda_propiedad(valor, p(fila), Miclave_num)
		End Select
	End Function
	
	Public Function calcular_propiedad(ByRef fila As Short) As String
		' The extra parentheses pass a copy of the descriptor, so calcula_valor_prop cannot change
		' p(fila) even through a ByRef parameter.
		calcular_propiedad = calcula_valor_prop((p(fila)), Miclave_num)
	End Function
	
	Public Function MostrarPropiedades(ByRef ListaProp As AxMSFlexGridLib.AxMSFlexGrid)
		Dim j As Short
		'UPGRADE_ISSUE: Control ListaProp no se actualizó.
		With ListaProp
			.Cols = 2
			' On an exchange outside the supported set, p has only index 0, so the grid gets just
			' its header row and the loop never runs.
			.Rows = UBound(p) + 1
			.Col = 0
			.Row = 0
			' The first column takes half of the width converted to twips and the second takes the
			' remainder, so together they always fill the control despite rounding.
			.set_ColWidth(0, PixelsToTwipsX(ListaProp.Width) / 2)
			.set_ColWidth(1, PixelsToTwipsX(ListaProp.Width) - .get_ColWidth(0))
			.Text = "Propiedad"
			.CellFontBold = True
			.Col = 1
			.Text = "Valor"
			.CellFontBold = True
			
			For j = 1 To UBound(p)
				.Col = 0
				.Row = .Row + 1
				.Text = lee_nombre_prop(p(j))
				.Col = 1
				.CellAlignment = 1
				.Text = calcula_valor_prop(p(j), Miclave_num)
			Next j
		End With
	End Function
	
	Private Sub Class_Initialize_Renamed()
		' dimensionamos el array de descriptores de propiedad de la llamada
		' El tamaño del array depende de la central donde estemos conectados
		If clsPBX.pbxID = clsPBX.ID.AVIU_412 Or clsPBX.pbxID = clsPBX.ID.AVIU_208 Or clsPBX.pbxID = clsPBX.ID.SLX_824 Or clsPBX.isCIO Then
			' The sizes are 10, then 14 for SLX_824, then 15 when isCIO. The last ReDim wins, so
			' an exchange that is both SLX_824 and CIO gets 15. ReDim empties the array, which is
			' harmless because every text is written below.
			ReDim p(10)
			If clsPBX.pbxID = clsPBX.ID.SLX_824 Then ReDim p(14)
			If clsPBX.isCIO Then ReDim p(15)
		Else
			ReDim p(0)
		End If
		If clsPBX.pbxID = clsPBX.ID.AVIU_412 Or clsPBX.pbxID = clsPBX.ID.AVIU_208 Or clsPBX.pbxID = clsPBX.ID.SLX_824 Or clsPBX.isCIO Then
			' Settings 1 to 6 share the word at clsDATOS_CENTRAL_4, each on its own pair of
			' positions from 4-5 up to 14-15. The trailing pairs match a stored number to the
			' label shown.
			p(1) = "Permiso de conexión LU-a-LU,L," & Str(clsPBX.clsDATOS_CENTRAL_4) & ",0,4,5,0,No permitido,1,Permitido"
			p(2) = "Tiempo máximo de conexión,L," & Str(clsPBX.clsDATOS_CENTRAL_4) & ",0,6,7,0,2 minutos,1,5 minutos,2,15 minutos,3,30 minutos"
			p(3) = "Posibilidad de prolongación,L," & Str(clsPBX.clsDATOS_CENTRAL_4) & ",0,8,9,0,Sin prolongación,1,Prolongación por DTMF hasta 5 veces,2,Prolongación por DTMF sin límite"
			p(4) = "Tiempo de prolongación,L," & Str(clsPBX.clsDATOS_CENTRAL_4) & ",0,10,11,0,1 minuto,1,2 minutos,2,4 minutos,3,8 minutos"
			p(5) = "Respuesta al asterisco (tecla *),L," & Str(clsPBX.clsDATOS_CENTRAL_4) & ",0,12,13,0,No responde,1,Corta y vuelve a la toma de grupo"
			p(6) = "Respuesta al numeral (tecla #),L," & Str(clsPBX.clsDATOS_CENTRAL_4) & ",0,14,15,0,No responde,1,Corta y libera ambas líneas"
			' Groups 1 to 8 each take one position, 0 to 7, in clsACCESO_LU_A_LU, where 0 is shown
			' as not permitted and 1 as enabled.
			p(7) = "Acceso a líneas del grupo 1,L," & Str(clsPBX.clsACCESO_LU_A_LU) & ",1,0,0,0,No permitido,1,Habilitado"
			p(8) = "Acceso a líneas del grupo 2,L," & Str(clsPBX.clsACCESO_LU_A_LU) & ",1,1,1,0,No permitido,1,Habilitado"
			p(9) = "Acceso a líneas del grupo 3,L," & Str(clsPBX.clsACCESO_LU_A_LU) & ",1,2,2,0,No permitido,1,Habilitado"
			p(10) = "Acceso a líneas del grupo 4,L," & Str(clsPBX.clsACCESO_LU_A_LU) & ",1,3,3,0,No permitido,1,Habilitado"
			' Repeats the sizing tests above, so slots 11 to 14 are written only when they exist,
			' and slot 15 only for CIO.
			If clsPBX.pbxID = clsPBX.ID.SLX_824 Or clsPBX.isCIO Then
				p(11) = "Acceso a líneas del grupo 5,L," & Str(clsPBX.clsACCESO_LU_A_LU) & ",1,4,4,0,No permitido,1,Habilitado"
				p(12) = "Acceso a líneas del grupo 6,L," & Str(clsPBX.clsACCESO_LU_A_LU) & ",1,5,5,0,No permitido,1,Habilitado"
				p(13) = "Acceso a líneas del grupo 7,L," & Str(clsPBX.clsACCESO_LU_A_LU) & ",1,6,6,0,No permitido,1,Habilitado"
				p(14) = "Acceso a líneas del grupo 8,L," & Str(clsPBX.clsACCESO_LU_A_LU) & ",1,7,7,0,No permitido,1,Habilitado"
				If clsPBX.isCIO Then
					p(15) = "Acceso a líneas del grupo 9,L," & Str(clsPBX.clsACCESO_LU_A_LU) & ",1,9,9,0,No permitido,1,Habilitado"
				End If
			End If
			
		End If
	End Sub
	Public Sub New()
		MyBase.New()
		' Sizing and filling run here, so each instance is ready for MostrarPropiedades without a
		' separate setup call.
		Class_Initialize_Renamed()
	End Sub
End Class
