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

        arma_tabla_registros(p, clsINICIO_RELE_DIA, clsLRRD, False)
    End Sub

    ''' <summary>
    ''' Delegates to asigna_propiedades, so both entry points fill p the same way.
    ''' </summary>
    Public Sub crear_propiedades()
        asigna_propiedades()
    End Sub

    Public Function editar_propiedad(ByRef accion As Acciones_de_edicion, ByRef valor As String, ByRef fila As Short, ByRef columna As Short)
        edita_descriptor(accion, valor, p(fila - 1, columna - 1), Miclave_num)
    End Function

    ''' <summary>
    ''' Row 0 holds the headers and column 0 numbers the records from 1, so every word of p has a
    ''' cell.
    ''' </summary>
    Public Function MostrarPropiedades(ByRef ListaProp As AxMSFlexGridLib.AxMSFlexGrid)
        asigna_propiedades()
        Mostrar_tabla(ListaProp, p, Miclave_num, True)
    End Function

End Class
