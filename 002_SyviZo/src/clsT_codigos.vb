' Holds up to ten DI-type descriptor strings, filled by crear_propiedades from a start address,
' and shows them as name and value in a two-column flex grid. editar_propiedad and
' calcular_propiedad pick a descriptor by grid row and pass it with Miclave_num to the shared
' helpers. Rows that were never filled stay Nothing but still appear in the grid.
Option Strict Off
Option Explicit On
Friend Class clsT_codigos
	Private mvarMiclave As String 'copia local
	Public Miclave_num As Short
	Public Nombre As String
	Private p(10) As String

	Public Property Miclave() As String
		Get
			Miclave = mvarMiclave
		End Get
		Set(ByVal Value As String)
			mvarMiclave = Value
			Miclave_num = Val(CStr(Mid(Value, 5, Len(Value) - 4) + 1))
		End Set
	End Property


    Public Function editar_propiedad(ByRef accion As Acciones_de_edicion, ByRef valor As String, ByRef fila As Short)

        Select Case accion
            Case Acciones_de_edicion.Iniciar_edicion
                analiza_edicion_propiedad(valor, p(fila), Miclave_num, True)
            Case Acciones_de_edicion.Guardar_edicion
                guarda_propiedad(valor, p(fila), Miclave_num)
        End Select
    End Function

	Public Function calcular_propiedad(ByRef fila As Short) As String
		' The extra parentheses pass a copy, so the helper cannot change the stored descriptor.
		calcular_propiedad = calcula_valor_prop((p(fila)), Miclave_num)
	End Function

	Public Function MostrarPropiedades(ByRef ListaProp As AxMSFlexGridLib.AxMSFlexGrid)
		Dim i As Short

        With ListaProp
            .Cols = 2
            .Rows = UBound(p) + 1
            .Col = 0
            .Row = 0
            .ColWidth(0) = VB6.PixelsToTwipsX(.Width) / 2
            .ColWidth(1) = VB6.PixelsToTwipsX(.Width) - .ColWidth(0)
            .Text = "Propiedad"
            .CellFontBold = True
            .Col = 1
            .Text = "Valor"
            .CellFontBold = True
            For i = 1 To UBound(p)
                .Col = 0
                .Row = .Row + 1
                .Text = lee_nombre_prop(p(i))
                .Col = 1
                .CellAlignment = 1
                .Text = calcula_valor_prop(p(i), Miclave_num)
            Next i
        End With
    End Function

	Public Sub crear_propiedades(ByRef mem_ini As Integer, ByRef n_filas As Short)
		Dim i As Short

        ' Row i points at mem_ini + 2*(i-1), so mem_ini 100 with three rows gives 100, 102 and
        ' 104. n_filas must not exceed 10.
        For i = 1 To n_filas
            p(i) = "Número " & Str((i - 1)) & ",DI," & Str(mem_ini + 2 * (i - 1)) & ",0,8"
        Next i
	End Sub
End Class
