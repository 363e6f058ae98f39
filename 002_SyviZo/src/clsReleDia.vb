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

    End Sub

    ''' <summary>
    ''' Delegates to asigna_propiedades, so both entry points fill p the same way.
    ''' </summary>
    Public Sub crear_propidades()
        asigna_propiedades()
    End Sub

End Class
