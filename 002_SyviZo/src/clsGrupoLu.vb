' Holds the single property entry of an LU group, built by crear_propiedades, and shows or edits
' it through a two-column MSFlexGrid. crear_propiedades has to run before MostrarPropiedades;
' otherwise p(1) is still Nothing when handed to lee_nombre_prop. Edits always pass False to
' analiza_edicion_propiedad.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Friend Class clsGrupoLu
	
	Public mvarMiclave As String ' nombre original en la gestión
	Public Nombre As String ' nombre definido por el usuario, si no existe se renombra con mvarMiclave
	Public Miclave_num As Short
	''' <summary>
	''' Only index 1 is used and index 0 is never set, so the grid gets one header row plus one
	''' entry row.
	''' </summary>
	Private p(1) As String
	
	Public Property Miclave() As String
		Get
			Miclave = mvarMiclave
		End Get
		Set(ByVal Value As String)
			mvarMiclave = Value
			Miclave_num = VB.Val(VB.Mid(Value, 5, VB.Len(Value) - 4) + 1)
		End Set
	End Property
	
	Public Function editar_propiedad(ByRef accion As Acciones_de_edicion, ByRef valor As String, ByRef fila As Short)
		Select Case accion
			Case Acciones_de_edicion.Iniciar_edicion
				analiza_edicion_propiedad(valor, p(fila), Miclave_num, False)
			Case Acciones_de_edicion.Guardar_edicion
				guarda_propiedad(valor, p(fila), Miclave_num)
		End Select
End Function
	
	Public Sub crear_propiedades()
		
		' Unlike the other group classes, this entry carries no pair list, and its number comes
		' from clsGRUPOS_LU alone.
		p(1) = "Conectado a CENTREX,L," & Str(clsPBX.clsGRUPOS_LU) & ",1,0,0,0,No,1,Si"
	End Sub
	Public Function MostrarPropiedades(ByRef ListaProp As AxMSFlexGridLib.AxMSFlexGrid) As Object
		Dim i As Short
		With ListaProp
			.Cols = 2
			.Rows = UBound(p) + 1
			.Col = 0 : .Row = 0
			.ColWidth(0) = (VB6.PixelsToTwipsX(.width)) / 2
			.ColWidth(1) = VB6.PixelsToTwipsX(.width) - .ColWidth(0)
			.Text = "Propiedad" : .CellFontBold = 1
			.Col = 1 : .Text = "Valor" : .CellFontBold = 1
			For i = 1 To UBound(p)
				.Col = 0 : .Row = .Row + 1 : .Text = lee_nombre_prop(p(i))
				.Col = 1 : .CellAlignment = 1 : .Text = calcula_valor_prop(p(i), Miclave_num)
			Next 
		End With
	End Function
End Class
