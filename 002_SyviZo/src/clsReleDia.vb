Friend Class clsReleDia

    '*************************************************************************************
    '* Algoritmo:
    '*
    '*
    '* Clave[1-]  -- Nombre-- variable donde está almacenada la propiedad
    '*                         contiene una cadena que describe la propiedad en toda su
    '*                         extensión.
    '*
    '*************************************************************************************
    Public Miclave_num As Short
    Public Nombre As String
    ''' <summary>
    ''' Holds 50 by 13 property strings, indices 0 to 49 and 0 to 12, because VB array bounds are
    ''' inclusive.
    ''' </summary>
    Private p(49, 12) As String

    Public Sub asigna_propiedades()
        Dim i As Short
        Dim j As Short

        ' One descriptor per word: record i, word j at clsINICIO_RELE_DIA + clsLRRD * i + j.
        ' What the words mean is not known, so each is shown as its number.
        For i = 0 To UBound(p, 1)
            For j = 0 To UBound(p, 2)
                p(i, j) = "Reg." & Str(j) & ",DMP," & Str(clsINICIO_RELE_DIA + clsLRRD * i + j) & ",0,0,15"
            Next j
        Next i
    End Sub

    ''' <summary>
    ''' Delegates to asigna_propiedades, so both entry points fill p the same way.
    ''' </summary>
    Public Sub crear_propidades()
        asigna_propiedades()
    End Sub

    ''' <summary>
    ''' Grid row fila shows record fila - 1 and column columna its word columna - 1. The grid never
    ''' edits column 0.
    ''' </summary>
    Public Function editar_propiedad(ByRef accion As Acciones_de_edicion, ByRef valor As String, ByRef fila As Short, ByRef columna As Short)
        Select Case accion
            Case Acciones_de_edicion.Iniciar_edicion
                analiza_edicion_propiedad(valor, p(fila - 1, columna - 1), Miclave_num, False)
            Case Acciones_de_edicion.Guardar_edicion
                guarda_propiedad(valor, p(fila - 1, columna - 1), Miclave_num)
        End Select
    End Function

    ''' <summary>
    ''' Row 0 holds the headers and column 0 numbers the records from 1, so every word of p has a
    ''' cell.
    ''' </summary>
    Public Function MostrarPropiedades(ByRef ListaProp As AxMSFlexGridLib.AxMSFlexGrid)
        asigna_propiedades()
        Mostrar_tabla(ListaProp, p, UBound(p, 1) + 1, Miclave_num, True)
    End Function

End Class
