' Keeps two descriptors for a virtual extension, its associated real extension and its lock, and
' shows or edits them in a two-column FlexGrid. Setting Miclave gives the number that every helper
' call receives, and crear_propiedades must fill the array before the grid is drawn or a row is
' edited.
Imports Microsoft.VisualBasic.Compatibility.VB6
Friend Class clsInternoVirtual
	Public mvarMiclave As String 'copia local
	Public Nombre As String
	Public Miclave_num As Short
	
	Private p(2) As String
	
	Public Property Miclave() As String
		Get
			Miclave = mvarMiclave
		End Get
		
		Set(ByVal Value As String)
			mvarMiclave = Value
			' Whatever follows the fourth character, plus one, becomes the number, so "ABCD0"
			' becomes 1.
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
	
	Public Sub crear_propiedades()
		' Both texts embed an address taken from clsPBX at the time of the call. Entries not yet
		' filled stay Nothing, which is what the grid and the editors would receive.
		p(1) = "Interno Real asociado,I_NA," & Str(clsPBX.clsVIRTUALES) & ",1,0,7,255"
		p(2) = "Candado,D," & Str(clsPBX.clsCAND_VIRTUALES) & ",1,4"
	End Sub
	Public Function MostrarPropiedades(ByRef ListaProp As AxMSFlexGridLib.AxMSFlexGrid)
		Dim j As Short
		'UPGRADE_ISSUE: Control ListaProp no se actualizó.
		With ListaProp
			.Cols = 2
			' Gives three rows: the header plus p(1) and p(2). Leaving p(0) unused keeps the grid
			' row equal to the array index.
			.Rows = UBound(p) + 1
			.Col = 0
			.Row = 0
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
End Class
