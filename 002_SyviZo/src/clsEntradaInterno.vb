Option Strict Off
Option Explicit On
''' <summary>
''' Dim at class level makes p Private; it spans 0-8 by 0-4.
''' </summary>
Friend Class clsEntradaInterno
	Public Miclave_num As Short
	Public Nombre As String
	Dim p(8, 4) As String
End Class
