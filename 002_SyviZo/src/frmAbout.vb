Option Explicit On

Public Class frmAbout

    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Acerca de " & My.Application.Info.Title
        lblTitulo.Text = My.Application.Info.Title
        ' ToString(3) shows major, minor and build, without the revision.
        lblVersion.Text = "Versión " & My.Application.Info.Version.ToString(3)
    End Sub

End Class
