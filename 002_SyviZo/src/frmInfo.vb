Option Explicit On

' Muestra en TextBox1 el texto que le deja quien la abre (p. ej. la información sobre grupos)
Public Class frmInfo

End Class
