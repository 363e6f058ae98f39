Option Strict Off
Option Explicit On

Friend Class clsAgendaIndividual
	' Clase general para la programación de las agendas individuales de un PBX
	'

    Private mvarMiclave As String       'clave del extensión a que pertenece
    Public Miclave_num As Short               'valor numérico de la clave de la entrada

    Public Nombre As String

    ''' <summary>
    ''' Sized by crear_propiedades, which must run before MostrarPropiedades or any edit.
    ''' </summary>
    Private p() As String          '  Matriz de propiedades programables del módulo
    Private offset As Short = 100

    Public Property Miclave() As String
        Get
            ' Nos entrega la clave del objeto
            Miclave = mvarMiclave
        End Get
        Set(ByVal Value As String)
            mvarMiclave = Value

            ' La función Val transforma los núemros que encuentra convierte a
            ' número (double) los sucesivos dígitos que encuentre en el string, hasta 
            ' que se encuentra con un carácter alfabético.  Si encuentra más de un
            ' punto decimal, se para en el segundo. Esto permite convertir a valor numérico
            ' códigos como '01', '02',..
            ' Miclave_num contiene el valor numérico de la clave de la entrada
            ' le sumamos 1 a los obtenido para empezar por el 1
            Miclave_num = Val(Mid(value, 5, Len(value) - 4)) + 1
        End Set
    End Property

    Public Function editar_propiedad(ByRef accion As Acciones_de_edicion, ByRef valor As String, ByRef fila As Short) As Object
        ' si se pide la edición de una propiedad: se le asignan los parámetros adecuados
        ' si se pide el guardar de los datos: se llama a la función común que guarda la
        ' propiedad en el inventario.
        editar_propiedad = Nothing
        
        Select Case accion
            Case Acciones_de_edicion.Iniciar_edicion
                ' Unlike the shared list, edit and save use this extension's key number.
                analiza_edicion_propiedad(valor, p(fila), Miclave_num, True)
                'Indica que los caráteres del 0 al 9 son admitidos ya que puede
                ' ser una propiedad que requiera la edcición de un nombre
                edicion_prop.Admite_car_agenda = True
            Case Acciones_de_edicion.Guardar_edicion
                guarda_propiedad(valor, p(fila), Miclave_num)
        End Select
    End Function

    Public Function calcular_propiedad(ByRef fila As Short) As String
        ' LLama a la función común para calcular el valor de la propiedad
        calcular_propiedad = calcula_valor_prop(p(fila), Miclave_num)
    End Function

    Public Sub crear_propiedades()
        ' pbxID 11, 5, 8 and 7 get 25 entries. Other values get 50, and only pbxID 4 uses an
        ' offset of 196.
        If clsPBX.pbxID = clsPBX.ID.CIO_160 Or clsPBX.pbxID = clsPBX.ID.TKX_ID Or clsPBX.pbxID = clsPBX.ID.CIO_64 Or clsPBX.pbxID = clsPBX.ID.SLX_824 Then
            ReDim p(25)
            offset = 100
        Else
            ReDim p(50)
            If clsPBX.pbxID = clsPBX.ID.AVIU_208 Then
                offset = 196
            Else
                offset = 100
            End If
        End If
    End Sub

    Public Function MostrarPropiedades(ByRef ListaProp As AxMSFlexGridLib.AxMSFlexGrid) As Object
        ' muestra la lista de las propiedades en el objeto que se facilita, 
        ' en este caso un Grid que se pasa vía parámetro
        Dim i As Short
        MostrarPropiedades = Nothing
        ListaProp.Cols = 2
        ' clsNUM_ENTRADAS_AGENDA_IND must not exceed the bound set by crear_propiedades, or the
        ' loop below indexes past p.
        ListaProp.Rows = clsPBX.clsNUM_ENTRADAS_AGENDA_IND + 1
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
            For i = 1 To clsPBX.clsNUM_ENTRADAS_AGENDA_IND
                ' Labels start at 51 so they follow the 50 shared entries. Entry i lies at
                ' clsINICIO_AGENDA_IND plus 4*(i-1), so entry 2 is at plus 4.
                p(i) = "Entrada número " & Str(50 + i) & ",D," & Str(clsPBX.clsINICIO_AGENDA_IND + 4 * (i - 1)) & "," & Str(offset) & ",16"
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
