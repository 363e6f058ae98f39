Option Strict Off
Option Explicit On

Friend Class clsAnunciador
	' Clase general para la programación del módulo anunciador
	'

    Private mvarMiclave As String   'clave del anunciador
    Public Miclave_num As Short
    Public Nombre As String

    ''' <summary>
    ''' Slots 1 to 3 are filled by crear_propiedades, which must run before MostrarPropiedades or
    ''' editing.
    ''' </summary>
    Private p(3) As String      'el 0 no se utiliza

    Public Property Miclave() As String
        Get
            ' Nos entrega la clave del objeto
            Miclave = mvarMiclave
        End Get
        Set(ByVal Value As String)
            mvarMiclave = Value
        End Set
    End Property

    Public Function editar_propiedad(ByRef accion As Acciones_de_edicion, ByRef valor As String, ByRef fila As Short) As Object
        ' si se pide la edición de una propiedad: se le asignan los parámetros adecuados
        ' si se pide el guardar de los datos: se llama a la función común que guarda la
        ' propiedad en el inventario.
        editar_propiedad = Nothing
        Select Case accion
            Case Acciones_de_edicion.Iniciar_edicion
                ' No Admite_car_agenda flag is set here, unlike in the agenda classes.
                analiza_edicion_propiedad(valor, p(fila), Miclave_num, False)
            Case Acciones_de_edicion.Guardar_edicion
                guarda_propiedad(valor, p(fila), Miclave_num)
        End Select
    End Function

    Public Sub crear_propiedades()

        ' The first two entries share the third field, CONFIG_ANUNCIADOR, and differ only in the
        ' fields after it. Str adds a leading space.
        p(1) = "Estado,L," & Str(CONFIG_ANUNCIADOR) & ",0,0,0,0,Detenido,1,En reproducción"
        p(2) = "Detecta corte,L," & Str(CONFIG_ANUNCIADOR) & ",0,1,1,0,No detecta,1,Detecta"
        p(3) = "Duración mensaje (seg.),DMP," & Str(DUR_MSJ_ANUNCIADOR) & ",0,0,15"

    End Sub

    Public Function MostrarPropiedades(ByRef ListaProp As AxMSFlexGridLib.AxMSFlexGrid) As Object
        ' muestra la lista de las propiedades en el objeto que se facilita, 
        ' en este caso un Grid que se pasa vía parámetro
        Dim i As Short
        MostrarPropiedades = Nothing
        ListaProp.Cols = 2
        ' Rows follow the bound of p, so a new entry needs only a larger array and a line in
        ' crear_propiedades.
        ListaProp.Rows = UBound(p) + 1
        With ListaProp
            .Col = 0
            .Row = 0
            .ColWidth(0) = Compatibility.VB6.Support.PixelsToTwipsX(.Width) / 2
            .ColWidth(1) = Compatibility.VB6.Support.PixelsToTwipsX(.Width) - .ColWidth(0)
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
                .CellAlignment = MSFlexGridLib.AlignmentSettings.flexAlignRightCenter '    Propiedades alineadas a la derecha
                .Text = calcula_valor_prop(p(i), Miclave_num)
            Next i
        End With
    End Function

End Class
