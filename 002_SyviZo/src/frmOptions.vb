Option Explicit On

' Opciones del programa (solo la abre código que ya no se usa).
Public Class frmOptions
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Me.Text = "Opciones"
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    End Sub

End Class
