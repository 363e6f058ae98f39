Option Strict Off
Option Explicit On

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Friend Class clsPulsadores

    '*************************************************************************************
    '* Algoritmo:
    '*
    '*
    '* Clave[1-]  -- Nombre-- variable donde está almacenada la propiedad
    '*                         contiene una cadena que describe la propiedad en toda su
    '*                         extensión.
    '*
    '*************************************************************************************
    Public mvarMiclave As String 'Toma el formato  nnnxx00mm
    ''' <summary>
    ''' One more than the numeric tail of the key, set only by the Miclave setter; passed as key to
    ''' getPulsOffsetFromKey to pick the block of buttons shown.
    ''' </summary>
    Public Miclave_num As Short

    Public Nombre As String
    '**** define tus propias variables aquí ****
    Private p(clsPBX.clsNUM_ENTRADAS_PULSADORES) As String

    ''' <summary>
    ''' Parallel to p: slot i holds the door-panel property of button i. Slot 0 is unused, and both
    ''' arrays are filled only by MostrarPropiedades, so it must run before editing or calculating a
    ''' row.
    ''' </summary>
    Private Fp(clsPBX.clsNUM_ENTRADAS_PULSADORES) As String 'propiedades relativas a los frentes portero

    ''' <summary>
    ''' Builds position,number pairs with a leading comma so the list can be appended right after
    ''' the "No asignado" field. With clsNUM_INTERNOS = 3 it returns ",0,100,1,101,2,102".
    ''' </summary>
    Public Function getInternosList() As String

        ' los numeros de internos en la PBX van de 101 a 488
        ' pero su acceso tiene que ser directo y ordenado para la selección
        ' de ahi que deba utilizar una lista de posiciones secuenciales que se asocie
        ' con los numeros reales de internos de manera consecuente
        ' la manera mas sencilla es la tabla codificada a continuación que
        ' debería poder capturarse de alguna manera fuera de este proyecto para
        ' hacerlo mas facilmente configurable en lo futuro

        getInternosList = ""
        Dim i As Integer
        Dim temp As String = ""
        For i = 0 To clsPBX.clsNUM_INTERNOS - 1
            temp = temp & "," & i.ToString & "," & (i + PrimerInterno).ToString
        Next
        getInternosList = temp
    End Function


    Public Function getFPorterosList() As String

        getFPorterosList = "                                      "

        ' Same position,value pair layout as getInternosList: four door panels when pbxID is 9,
        ' two otherwise.
        If clsPBX.pbxID = clsPBX.ID.CIO_PPT Then
            getFPorterosList = ",0,1,1,2,2,3,3,4"

        Else
            getFPorterosList = ",0,1,1,2"
        End If

    End Function

    'Después define las propiedades de la clase.(son públicas)
    Public Property Miclave() As String
        Get
            Miclave = mvarMiclave
        End Get
        Set(value As String)
            mvarMiclave = value
            ' The key must have at least five characters with a numeric tail, or Mid or CDbl
            ' throws. With "abcd2" the tail is "2" and Miclave_num is 3.
            Miclave_num = Val(CStr(CDbl(Mid(value, 5, Len(value) - 4)) + 1))

        End Set
    End Property

    ' las subrutinas y funciones también son públicas
    '*************************************************************************************
    '* MÉTODOS DE ACCESO A DATOS  (GET)
    '*************************************************************************************
    Public Function editar_propiedad(ByRef accion As Acciones_de_edicion, ByRef valor As String, ByRef fila As Short, ByRef columna As Short) As Object
        ' fila indexes p and Fp directly, so it must be 1 to clsNUM_ENTRADAS_PULSADORES, since
        ' grid row 0 is the header. Column 1 edits the extension, column 2 the door panel, and
        ' other columns are ignored.
        Select Case accion
            Case Acciones_de_edicion.Iniciar_edicion
                Select Case columna
                    Case 1
                        analiza_edicion_propiedad(valor, p(fila), Miclave_num, True)
                    Case 2
                        analiza_edicion_propiedad(valor, Fp(fila), Miclave_num, False)

                End Select
            Case Acciones_de_edicion.Guardar_edicion
                Select Case columna
                    Case 1
                        guarda_propiedad(valor, p(fila), Miclave_num)
                    Case 2
                        guarda_propiedad(valor, Fp(fila), Miclave_num)
                End Select
        End Select
    End Function
    ''' <summary>
    ''' Single-column variant for the two-column grid of _MostrarPropiedades; it only touches p,
    ''' never Fp.
    ''' </summary>
    Public Function _editar_propiedad(ByRef accion As Acciones_de_edicion, ByRef valor As String, ByRef fila As Short) As Object

        Select Case accion

            Case Acciones_de_edicion.Iniciar_edicion
                analiza_edicion_propiedad(valor, p(fila), Miclave_num, False)

            Case Acciones_de_edicion.Guardar_edicion
                guarda_propiedad(valor, p(fila), Miclave_num)

        End Select
    End Function
    '*************************************************************************************
    Public Sub crear_propiedades()
    End Sub

    Public Function calcular_propiedad(ByRef fila As Short) As String

        calcular_propiedad = calcula_valor_prop((p(fila)), Miclave_num)
    End Function
    '*************************************************************************************
    '* RUTINAS RELACIONADAS CON VENTANAS DE EDICION DE PROPIEDADES
    '* ESTAS RUTINAS DEBERÁN SER CODIFICADAS EN CADA CLASE ESPECIFICA
    '* (PUEDES USAR COMO MODELO LA RUTINA MostrarPropiedades DE ESTA CLASE)
    '*************************************************************************************
    Public Function _MostrarPropiedades(ByRef ListaProp As AxMSFlexGridLib.AxMSFlexGrid) As Object
        ListaProp.Cols = 2 'número de columnas
        ' Row 0 is the header and rows 1 to UBound(p) map one to one onto p(1) to p(UBound), which
        ' is why slot 0 is unused.
        ListaProp.Rows = UBound(p) + 1 'ajustamos el número de filas al número de propiedades
        With ListaProp
            .Col = 0
            .Row = 0
            .set_ColWidth(0, VB6.PixelsToTwipsX(ListaProp.Width) / 2)

            .set_ColWidth(1, VB6.PixelsToTwipsX(ListaProp.Width) - .get_ColWidth(0))
            .Text = "Propiedad"
            .CellFontBold = 1
            .Col = 1
            .Text = "Valor"
            .CellFontBold = 1
            Dim i As Short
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
    ''' <summary>
    ''' Rebuilds every p(i) and Fp(i) on each call, so earlier edits held in these strings are
    ''' replaced by the "No asignado" defaults.
    ''' </summary>
    Public Function MostrarPropiedades(ByRef ListaProp As AxMSFlexGridLib.AxMSFlexGrid) As Object
        Dim desc As String
        Dim i As Short
        ListaProp.Cols = 3 'número de columnas
        ListaProp.Rows = UBound(p) + 1 'ajustamos el número de filas al número de propiedades
        With ListaProp
            .Col = 0
            .Row = 0
            ' Widths are set in twips, so the pixel width of the control is converted first and
            ' split in three equal columns.
            .set_ColWidth(0, VB6.PixelsToTwipsX(ListaProp.Width) / 3)
            .set_ColWidth(1, VB6.PixelsToTwipsX(ListaProp.Width) / 3)
            .set_ColWidth(2, VB6.PixelsToTwipsX(ListaProp.Width) / 3)
            .Text = "Pulsador"
            .CellFontBold = 1
            .Col = 1
            .Text = "Interno"
            .CellFontBold = 1
            .Col = 2
            .Text = "Frente Portero"
            .CellFontBold = 1
            For i = 1 To UBound(p)
                desc = getPulsDesc(i, Miclave_num)
                ' Str adds a leading space, giving ",L, 123,". The address is clsINICIO_PULSADORES
                ' + (i - 1) + offset, so on pbx 9 with key 2, row 1 lands 48 past the start.
                p(i) = desc & ",L," & Str(clsPBX.clsINICIO_PULSADORES + (i - 1) + getPulsOffsetFromKey(Miclave_num)) & ",0,0,7,255,No asignado" & getInternosList()

                .Col = 0
                .Row = .Row + 1
                .Text = lee_nombre_prop(p(i))
                .Col = 1
                .CellAlignment = 1
                .Text = calcula_valor_prop(p(i), Miclave_num)
                .Col = 2
                .CellAlignment = 1

                ' Shares the address of p(i); the two strings differ only in the fields 0,7 versus
                ' 8,15 and in the option list.
                Fp(i) = "Frente Portero,L," & Str(clsPBX.clsINICIO_PULSADORES + (i - 1) + getPulsOffsetFromKey(Miclave_num)) & ",0,8,15,255,No asignado" & getFPorterosList()
                .Text = calcula_valor_prop(Fp(i), Miclave_num)


            Next i

        End With
    End Function
    ''' <summary>
    ''' idx is the 1-based grid row. On pbx 9 with key 3, idx 1 gives "Pulsador  97", with two
    ''' spaces because of Str.
    ''' </summary>
    Public Function getPulsDesc(ByVal idx As Short, ByVal key As Short) As String

        getPulsDesc = ""
        Dim realIndex As Short = idx + getPulsOffsetFromKey(key)

        getPulsDesc = "Pulsador " & Str(realIndex)

    End Function

    ''' <summary>
    ''' Any other pbx ID, or a key outside 1 to 6, returns 0, the Short default. For pbx 9 each key
    ''' moves 48 buttons, while pbx 10 uses 24 for key 2 and the pbx 9 values from key 3 on.
    ''' </summary>
    Public Function getPulsOffsetFromKey(ByVal key As Short) As Short

        If clsPBX.getPbxID() = clsPBX.ID.CIO_PPT Then
            Select Case key
                Case 1
                    getPulsOffsetFromKey = 0
                Case 2
                    getPulsOffsetFromKey = 48

                Case 3
                    getPulsOffsetFromKey = 96

                Case 4
                    getPulsOffsetFromKey = 144

                Case 5
                    getPulsOffsetFromKey = 192

                Case 6
                    getPulsOffsetFromKey = 240

                Case Else
                    getPulsOffsetFromKey = 0
            End Select
        End If
        If clsPBX.getPbxID() = clsPBX.ID.AVIU_PPT Then
            Select Case key
                Case 1
                    getPulsOffsetFromKey = 0
                Case 2
                    getPulsOffsetFromKey = 24

                Case 3
                    getPulsOffsetFromKey = 96

                Case 4
                    getPulsOffsetFromKey = 144

                Case 5
                    getPulsOffsetFromKey = 192

                Case 6
                    getPulsOffsetFromKey = 240

                Case Else
                    getPulsOffsetFromKey = 0
            End Select
        End If

    End Function

End Class
