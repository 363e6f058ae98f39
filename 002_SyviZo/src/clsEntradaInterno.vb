Option Strict Off
Option Explicit On
''' <summary>
''' Dim at class level makes p Private; it spans 0-8 by 0-4.
''' </summary>
Friend Class clsEntradaInterno
	Public Miclave_num As Short
	Public Nombre As String
	Dim p(8, 4) As String

	''' <summary>
	''' Row i is input i, whose clsLREI words start at clsINICIO_ENT_INT + clsLREI * (i - 1).
	''' Column 0 numbers the input. What the words mean is not known, so each is shown as its number.
	''' </summary>
	Public Sub asigna_propiedades()
		arma_tabla_registros(p, clsINICIO_ENT_INT, clsLREI)
	End Sub

	Public Function editar_propiedad(ByRef accion As Acciones_de_edicion, ByRef valor As String, ByRef fila As Short, ByRef columna As Short)
		edita_descriptor(accion, valor, p(fila, columna), Miclave_num)
	End Function

	Public Function MostrarPropiedades(ByRef ListaProp As AxMSFlexGridLib.AxMSFlexGrid)
		asigna_propiedades()
		Mostrar_tabla(ListaProp, p, Miclave_num)
	End Function

End Class
