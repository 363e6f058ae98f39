' Holds one attention group's key and a table of comma-separated property entries, and shows or
' edits them in a two-column MSFlexGrid. Setting Miclave also derives Miclave_num, which the edit,
' save, value and display routines hand to the shared helpers along with the row's entry.
' MostrarPropiedades rebuilds each entry from clsPBX constants plus the pair list from
' getInternosList before drawing it. _MostrarPropiedades draws the entries as they stand. Grid
' rows match array indexes, so a grid row can go straight to editar_propiedad or
' calcular_propiedad.
Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Friend Class clsGrupoAt
	
	Public mvarMiclave As String ' nombre original en la gestión
    Public Nombre As String ' nombre definido por el usuario, si no existe se renombra con mvarMiclave
    Public Miclave_num As Short
    ''' <summary>
    ''' Indexes run 0 to clsNUM_ENTRADAS_GRUPOS_ATENCION, but only 1 up to UBound(p) are filled and
    ''' shown; index 0 stays unused.
    ''' </summary>
    Private p(clsPBX.clsNUM_ENTRADAS_GRUPOS_ATENCION) As String


    Public Function getInternosList() As String
        Dim i As Integer
        Dim res As String
        Dim ultimo_indice As Integer
        res = ""
        ' Yields clsNUM_INTERNOS + clsIPints pairs of index and index plus PrimerInterno. With
        ' ultimo_indice = 1 and PrimerInterno = P, the text is ",0,P,1,P+1".
        ultimo_indice = clsPBX.clsNUM_INTERNOS - 1 + clsPBX.clsIPints
        For i = 0 To ultimo_indice
            res += "," & (i).ToString & "," & (i + PrimerInterno).ToString
        Next
        getInternosList = res
    End Function
    Public Property Miclave() As String
        Get
            Miclave = mvarMiclave
        End Get
        Set(ByVal Value As String)
            mvarMiclave = Value
            ' Takes the text from the fifth character on as a number and adds one, so "GRUP3"
            ' gives 4. Under Option Strict Off, "3" + 1 is a numeric sum, and a non-numeric tail
            ' makes that conversion throw.
            Miclave_num = Val(Mid(Value, 5, Len(Value) - 4) + 1)
        End Set
    End Property
    ''' <summary>
    ''' The two editing functions differ only in the flag they pass to analiza_edicion_propiedad.
    ''' </summary>
    Public Function editar_propiedad(ByRef accion As Acciones_de_edicion, ByRef valor As String, ByRef fila As Short)
        Select Case accion
            Case Acciones_de_edicion.Iniciar_edicion
                analiza_edicion_propiedad(valor, p(fila), Miclave_num, True)
            Case Acciones_de_edicion.Guardar_edicion
                guarda_propiedad(valor, p(fila), Miclave_num)
        End Select
End Function
    Public Function _editar_propiedad(ByRef accion As Acciones_de_edicion, ByRef valor As String, ByRef fila As Short)
        Select Case accion
            Case Acciones_de_edicion.Iniciar_edicion
                analiza_edicion_propiedad(valor, p(fila), Miclave_num, False)
            Case Acciones_de_edicion.Guardar_edicion
                guarda_propiedad(valor, p(fila), Miclave_num)
        End Select
End Function

    Public Sub crear_propiedades()

    End Sub
    Public Function calcular_propiedad(ByRef fila As Short) As String

        ' The extra parentheses pass a copy of the entry, so calcula_valor_prop cannot replace the
        ' stored string.
        calcular_propiedad = calcula_valor_prop((p(fila)), Miclave_num)
    End Function
    Public Function _MostrarPropiedades(ByRef ListaProp As AxMSFlexGridLib.AxMSFlexGrid)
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
    ' Define grupos atención: Personalidad
    ' Grupo interno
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
                p(i) = "Interno posición " + Str(i) + ",L_AT," + Str(clsPBX.clsGRUPOS_ATENCION + (i - 1)) + ",12,0,16,65535,No asignada" + getInternosList()
                .Col = 0 : .Row = .Row + 1 : .Text = lee_nombre_prop(p(i))
                .Col = 1 : .CellAlignment = 1 : .Text = calcula_valor_prop(p(i), Miclave_num)
            Next
        End With

    End Function

End Class
