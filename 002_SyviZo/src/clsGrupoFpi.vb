' Holds one FPI access group's key and its comma-separated property entries, draws them in a
' two-column MSFlexGrid, and routes edits and value lookups to the shared helpers together with
' Miclave_num. Miclave_num stays 0 until the Miclave setter runs. MostrarPropiedades rewrites each
' entry from clsINICIO_FPI, the entry count and the pair list built by getInternosListWithPrefix,
' then draws it. _MostrarPropiedades draws the stored entries unchanged, so entries saved through
' guarda_propiedad show as saved only there.
Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Friend Class clsGrupoFpi
	
	Public mvarMiclave As String ' nombre original en la gestión
    Public Nombre As String ' nombre definido por el usuario, si no existe se renombra con mvarMiclave
    Public Miclave_num As Short
    Private p(clsPBX.clsNUM_ENTRADAS_GRUPOS_FPI) As String


    Public Function getInternosListWithPrefix() As String
        Dim i As Integer
        Dim limite As Short
        Dim res As String
        res = ""
        
        ' CShort throws OverflowException above 32767. The loop yields limite + 1 pairs of
        ' i + 44544 and i + 100. With limite = 1 the result is ",44544,100,44545,101".
        limite = CShort(clsPBX.clsNUM_INTERNOS - 1 + clsPBX.clsIPints)
        For i = 0 To limite
            ' Each pair adds the offset 44544 to the index, whereas getInternosList in clsGrupoAt
            ' emits the bare index.
            res += "," & (i + 44544).ToString & "," & (i + PrimerInterno).ToString
        Next
        getInternosListWithPrefix = res
    End Function
    Public Property Miclave() As String
        Get
            Miclave = mvarMiclave
        End Get
        Set(ByVal Value As String)
            mvarMiclave = Value
            ' Uses the same key rule as the other group classes: the numeric text from the fifth
            ' character, plus one.
            Miclave_num = Val(Mid(Value, 5, Len(Value) - 4) + 1)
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

        calcular_propiedad = calcula_valor_prop((p(fila)), Miclave_num)
    End Function
    Public Function _MostrarPropiedades(ByRef ListaProp As AxMSFlexGridLib.AxMSFlexGrid)
        Dim i As Short
        With ListaProp
            .Cols = 2
            .Rows = UBound(p) + 1
            .Col = 0 : .Row = 0
            ' ColWidth works in twips while .width is in pixels, hence the conversion. Column 1
            ' takes the remainder so both columns together fill the whole width.
            .ColWidth(0) = (VB6.PixelsToTwipsX(.width)) / 2
            .ColWidth(1) = VB6.PixelsToTwipsX(.width) - .ColWidth(0)
            .Text = "Propiedad" : .CellFontBold = 1
            .Col = 1 : .Text = "Valor" : .CellFontBold = 1
            For i = 1 To UBound(p)
                ' .Row starts at header row 0, so entry i lands on grid row i, matching the fila
                ' index used for editing.
                .Col = 0 : .Row = .Row + 1 : .Text = lee_nombre_prop(p(i))
                .Col = 1 : .CellAlignment = 1 : .Text = calcula_valor_prop(p(i), Miclave_num)
            Next
        End With
    End Function
    ' Define grupos acceso FPI: Personalidad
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
                ' Str puts a leading space before non-negative numbers, so the number fields read
                ' like " 5". The fourth field carries the entry count where clsGrupoAt puts 12.
                p(i) = "Conectado al interno ,L_AT," + Str(clsPBX.clsINICIO_FPI + (i - 1)) + "," + Str(clsPBX.clsNUM_ENTRADAS_GRUPOS_FPI) + ",0,16,65535,No asignado" + getInternosListWithPrefix()
                .Col = 0 : .Row = .Row + 1 : .Text = lee_nombre_prop(p(i))
                .Col = 1 : .CellAlignment = 1 : .Text = calcula_valor_prop(p(i), Miclave_num)
            Next
        End With

    End Function

End Class
