Option Strict Off
Option Explicit On

Friend Class clsAgendaGeneral
	' Clase general para la programación de la agenda general de un PBX
	'

    Public Miclave_num As Short
    Public Nombre As String

    ''' <summary>
    ''' Index 0 is unused. Entries 1 to 50 are filled only by MostrarPropiedades, so it must run
    ''' before editing or calculating.
    ''' </summary>
    Private p(NUM_ENTRADAS_AGENDA_GEN) As String 'matriz de propiedades programables:

    Public Function editar_propiedad(ByRef accion As Acciones_de_edicion, ByRef valor As String, ByRef fila As Short) As Object
        ' si se pide la edición de una propiedad: se le asignan los parámetros adecuados
        ' si se pide el guardar de los datos: se llama a la función común que guarda la
        ' propiedad en el inventario.
        editar_propiedad = Nothing
        Select Case accion
            Case Acciones_de_edicion.Iniciar_edicion
                ' Shared entries are edited and saved with the fixed key number 1, not
                ' Miclave_num.
                analiza_edicion_propiedad(valor, p(fila), 1, False)
                'Indica que los carácteres del 0 al 9 son admitidos ya que puede
                ' ser una propiedad que requiera la edición de un nombre
                edicion_prop.Admite_car_agenda = True
            Case Acciones_de_edicion.Guardar_edicion
                guarda_propiedad(valor, p(fila), 1)
        End Select
    End Function

    Public Function calcular_propiedad(ByRef fila As Short) As String
        ' LLama a la función común para calcular el valor de la propiedad
        calcular_propiedad = calcula_valor_prop(p(fila), Miclave_num)
    End Function

    Public Function MostrarPropiedades(ByRef ListaProp As AxMSFlexGridLib.AxMSFlexGrid) As Object
        ' muestra la lista de las propiedades en el objeto que se facilita, 
        ' en este caso un Grid que se pasa vía parámetro
        Dim i As Short
        MostrarPropiedades = Nothing
        ListaProp.Cols = 2
        ' One header row plus the 50 entries.
        ListaProp.Rows = NUM_ENTRADAS_AGENDA_GEN + 1
        With ListaProp
            .Col = 0
            .Row = 0
            .ColWidth(0) = Compatibility.VB6.Support.PixelsToTwipsX(.Width) / 2
            ' Column 1 takes the remainder, so both columns always add up to the full grid width.
            .ColWidth(1) = Compatibility.VB6.Support.PixelsToTwipsX(.Width) - .ColWidth(0)
            .Text = "Propiedad"
            .CellFontBold = True
            .Col = 1
            .Text = "Valor"
            .CellFontBold = True
            For i = 1 To NUM_ENTRADAS_AGENDA_GEN
                ' Entries lie four apart, so entry 3 starts at clsINICIO_AGENDA_GEN plus 8. Str
                ' puts a leading space before each number.
                p(i) = "Entrada número " & Str(i) & ",D," & Str(clsPBX.clsINICIO_AGENDA_GEN + 4 * (i - 1)) & ",0,16"
                .Col = 0
                .Row = .Row + 1
                .Text = lee_nombre_prop(p(i))
                .Col = 1
                .CellAlignment = MSFlexGridLib.AlignmentSettings.flexAlignRightCenter
                .Text = calcula_valor_prop(p(i), Miclave_num)
            Next i
        End With
    End Function
End Class
