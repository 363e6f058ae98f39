Option Strict Off
Option Explicit On
''' <summary>
''' Holds a key number and a name; p(8, 4) spans indices 0-8 by 0-4.
''' </summary>
Friend Class clsEntradaAgenda
    Public Miclave_num As Short
    Public Nombre As String
	Private p(8, 4) As String
End Class
