Option Strict Off
Option Explicit On
''' <summary>
''' Holds a key number and a name; p(8, 4) spans 0-8 by 0-4.
''' </summary>
Friend Class ClsEntradaRele
    Public Miclave_num As Short
	Public Nombre As String
	Private p(8, 4) As String

    ''' <summary>
    ''' Row i is input i, whose clsLRER words start at clsINICIO_ENT_RELE + clsLRER * (i - 1).
    ''' Column 0 numbers the input. What the words mean is not known, so each is shown as its number.
    ''' </summary>
    Public Sub asigna_propiedades()
        arma_tabla_registros(p, clsINICIO_ENT_RELE, clsLRER)
    End Sub

    Public Function editar_propiedad(ByRef accion As Acciones_de_edicion, ByRef valor As String, ByRef fila As Short, ByRef columna As Short)
        edita_descriptor(accion, valor, p(fila, columna), Miclave_num)
    End Function

    Public Function MostrarPropiedades(ByRef ListaProp As AxMSFlexGridLib.AxMSFlexGrid)
        asigna_propiedades()
        Mostrar_tabla(ListaProp, p, Miclave_num)
    End Function

End Class
