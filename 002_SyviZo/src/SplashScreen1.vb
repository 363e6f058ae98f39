''' <summary>
''' Paints the form's BackgroundImage stretched to the form's width and height in OnPaint, leaves
''' OnPaintBackground empty so no default background is drawn, and closes on click.
''' </summary>
Public Class SplashScreen1

	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub

	Private Sub Initialize()
	End Sub

	Protected Overloads Overrides Sub OnPaint(ByVal e As PaintEventArgs)
		With e.Graphics
			.DrawImage(Me.BackgroundImage, New Rectangle(0, 0, Me.Width, Me.Height))
		End With
	End Sub

	Protected Overrides Sub OnPaintBackground(ByVal pevent As PaintEventArgs)
	End Sub

	Private Sub SplashScreen1_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
		Me.Close()
	End Sub

End Class
