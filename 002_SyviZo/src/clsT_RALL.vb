' Describes twenty entries, each with a code field and preferred and secondary group fields, as
' comma-separated descriptor strings, and shows them in a four-column flex grid. The constructor
' and MostrarPropiedades both rebuild the descriptors from the current pbxID. editar_propiedad
' hands the descriptor of a cell's column, with Miclave_num, to the shared edit and save helpers.
Option Strict Off
Option Explicit On
Friend Class clsT_RALL
	Private mvarMiclave As String 'copia local
	Public Miclave_num As Short
	Public Nombre As String
	''' <summary>
	''' In p, Gp and Gs, elements 1 to 20 match grid rows 1 to 20. Element 0 is never filled because
	''' row 0 is the header.
	''' </summary>
	Private p(20) As String
	Private Gp(20) As String
	Private Gs(20) As String
	
    Public Function getGruposTomaList() As String
        Dim i As Integer
        getGruposTomaList = ""
        ' Each of clsNUM_INTERNOS steps adds a comma, the index, and PrimerInterno plus the index.
        ' So 2 and 100 give ",0,100,1,101", with a leading comma, and a count of zero gives an
        ' empty string.
        For i = 0 To clsNUM_INTERNOS - 1
            getGruposTomaList = getGruposTomaList & "," & i.ToString & "," & (PrimerInterno + i).ToString
        Next i
    End Function


	Public Property Miclave() As String
		Get
			Miclave = mvarMiclave
		End Get
		Set(ByVal Value As String)
			mvarMiclave = Value
			' Takes the key's text from position 5 on and adds 1, so a tail of "3" gives 4.
			Miclave_num = Val(CStr(Mid(Value, 5, Len(Value) - 4) + 1))
		End Set
	End Property
	
	
	Public Function editar_propiedad(ByRef accion As Acciones_de_edicion, ByRef valor As String, ByRef fila As Short, ByRef columna As Short)
		' Column 1 edits p and is the only one started with True. Columns 2 and 3 edit Gp and Gs,
		' and any other column or action does nothing.
		Select Case accion
			Case Acciones_de_edicion.Iniciar_edicion
				Select Case columna
					Case 1
						analiza_edicion_propiedad(valor, p(fila), Miclave_num, True)
					Case 2
						analiza_edicion_propiedad(valor, Gp(fila), Miclave_num, False)
					Case 3
						analiza_edicion_propiedad(valor, Gs(fila), Miclave_num, False)
				End Select
			Case Acciones_de_edicion.Guardar_edicion
				Select Case columna
					Case 1
						guarda_propiedad(valor, p(fila), Miclave_num)
					Case 2
						guarda_propiedad(valor, Gp(fila), Miclave_num)
					Case 3
						guarda_propiedad(valor, Gs(fila), Miclave_num)
				End Select
		End Select
	End Function
	
	
	Public Function MostrarPropiedades(ByRef ListaProp As AxMSFlexGridLib.AxMSFlexGrid)
        Dim i As Short

        ' Rebuilding here makes the grid follow a pbxID that changed after construction.
        Class_Initialize_Renamed()

        With ListaProp
            .Cols = 4
            .Rows = UBound(p) + 1
            .Col = 0
            .Row = 0
            .ColWidth(0) = VB6.PixelsToTwipsX(.Width) / 4
            .ColWidth(1) = VB6.PixelsToTwipsX(.Width) / 4
            .ColWidth(2) = VB6.PixelsToTwipsX(.Width) / 4
            .ColWidth(3) = VB6.PixelsToTwipsX(.Width) / 4
            .Text = "Posición"
            .CellFontBold = True
            .Col = 1
            .Text = "Codigo RALL"
            .Col = 2
            .CellFontBold = True
            .Text = "Grupo preferido"
            .Col = 3
            .Text = "Grupo secundario"
            .CellFontBold = True
            For i = 1 To UBound(p)
                .Col = 0
                .Row = .Row + 1
                .Text = lee_nombre_prop(p(i))
                .Col = 1
                .CellAlignment = 1
                .Text = calcula_valor_prop(p(i), Miclave_num)
                .Col = 2
                .CellAlignment = 1
                .Text = calcula_valor_prop(Gp(i), Miclave_num)
                .Col = 3
                .CellAlignment = 1
                .Text = calcula_valor_prop(Gs(i), Miclave_num)
            Next i
        End With
    End Function
	
	Private Sub Class_Initialize_Renamed()
		Dim i As Short
		
		
		For i = 1 To 20
			' Addresses step by two from clsP_T_RALL, so entry 3 is at clsP_T_RALL + 4.
			p(i) = "Entrada " & Str(i - 1) & ",D," & Str(clsP_T_RALL + 2 * (i - 1)) & ",20,8"
			' Gp and Gs of a row share the address clsP_T_GRUPOS_RALL + i - 1 and differ only in
			' the numbers after it. The model sets where the list after No asignado stops: at 9
			' here and by default, and at 8, 4 or 2 in the branches below.
			If pbxID = clsPBX.ID.TEKNA_1296 Or pbxID = clsPBX.ID.TKX_ID Or pbxID = clsPBX.ID.TEKNA_1248 Then
				Gp(i) = "Preferido,L," & Str(clsP_T_GRUPOS_RALL + i - 1) & ",0,0,7,255,No asignado,1,1,2,2,3,3,4,4,5,5,6,6,7,7,8,8,9,9"
				Gs(i) = "Secundario,L," & Str(clsP_T_GRUPOS_RALL + i - 1) & ",0,8,15,255,No asignado,1,1,2,2,3,3,4,4,5,5,6,6,7,7,8,8,9,9"
			ElseIf pbxID = clsPBX.ID.SLX_824 Or pbxID = clsPBX.ID.SELENIA_824 Then 
				Gp(i) = "Preferido,L," & Str(clsP_T_GRUPOS_RALL + i - 1) & ",0,0,7,255,No asignado,1,1,2,2,3,3,4,4,5,5,6,6,7,7,8,8"
				Gs(i) = "Secundario,L," & Str(clsP_T_GRUPOS_RALL + i - 1) & ",0,8,15,255,No asignado,1,1,2,2,3,3,4,4,5,5,6,6,7,7,8,8"
			ElseIf pbxID = clsPBX.ID.AVIU_412 Or pbxID = clsPBX.ID.CIO_PPT Then 
				Gp(i) = "Preferido,L," & Str(clsP_T_GRUPOS_RALL + i - 1) & ",0,0,7,255,No asignado,1,1,2,2,3,3,4,4"
				Gs(i) = "Secundario,L," & Str(clsP_T_GRUPOS_RALL + i - 1) & ",0,8,15,255,No asignado,1,1,2,2,3,3,4,4"
			ElseIf pbxID = clsPBX.ID.AVIU_208 Or pbxID = clsPBX.ID.AVIU_PPT Then 
				Gp(i) = "Preferido,L," & Str(clsP_T_GRUPOS_RALL + i - 1) & ",0,0,7,255,No asignado,1,1,2,2"
				Gs(i) = "Secundario,L," & Str(clsP_T_GRUPOS_RALL + i - 1) & ",0,8,15,255,No asignado,1,1,2,2"
			Else
				Gp(i) = "Preferido,L," & Str(clsP_T_GRUPOS_RALL + i - 1) & ",0,0,7,255,No asignado,1,1,2,2,3,3,4,4,5,5,6,6,7,7,8,8,9,9"
				Gs(i) = "Secundario,L," & Str(clsP_T_GRUPOS_RALL + i - 1) & ",0,8,15,255,No asignado,1,1,2,2,3,3,4,4,5,5,6,6,7,7,8,8,9,9"
			End If
		Next i
	End Sub
	
	Public Sub New()
		Class_Initialize_Renamed()
	End Sub
End Class
