Option Strict Off
Option Explicit On
''' <summary>
''' Holds a key number and a name; p(8, 4) spans 0-8 by 0-4.
''' </summary>
Friend Class clsEntradaNumero
    Public Miclave_num As Short
	Public Nombre As String
	Private p(8, 4) As String

    ''' <summary>
    ''' Row i is input i, whose clsLREN words start at clsINICIO_ENT_NUMERO + clsLREN * (i - 1).
    ''' Column 0 numbers the input. Words 0 to 2 are shown as numbers because their meaning is not
    ''' known. Words 3 to 6 are taken as a 16-digit number, four digits per word as in the
    ''' directories, since seven words leave four for it. The count of eight inputs is assumed.
    ''' </summary>
    Public Sub asigna_propiedades()
        Dim i As Short

        arma_tabla_registros(p, clsINICIO_ENT_NUMERO, clsLREN)
        For i = 1 To UBound(p, 1)
            p(i, 4) = "Número,D," & Str(clsINICIO_ENT_NUMERO + clsLREN * (i - 1) + 3) & ",0,16"
        Next i
    End Sub

    Public Function editar_propiedad(ByRef accion As Acciones_de_edicion, ByRef valor As String, ByRef fila As Short, ByRef columna As Short)
        edita_descriptor(accion, valor, p(fila, columna), Miclave_num)
    End Function

    Public Function MostrarPropiedades(ByRef ListaProp As AxMSFlexGridLib.AxMSFlexGrid)
        asigna_propiedades()
        Mostrar_tabla(ListaProp, p, Miclave_num)
    End Function

End Class
