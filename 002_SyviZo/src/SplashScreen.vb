Option Strict On
Option Explicit On 
Imports SyviZo.IMA

Public Class SplashScreen

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call
		Initialize()
	End Sub

	Private Sub Initialize()
	End Sub

	''' <summary>
	''' Base OnPaint is skipped, so Paint event handlers never run; all drawing is done in
	''' OnPaintBackground.
	''' </summary>
	Protected Overloads Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
	End Sub

	''' <summary>
	''' The image is stretched over the whole form.
	''' </summary>
	Protected Overrides Sub OnPaintBackground(ByVal pevent As System.Windows.Forms.PaintEventArgs)
		'' dibujar la imagen de fondo
		With pevent.Graphics
			.DrawImage(imaSplashScreen, New Rectangle(0, 0, Me.Width, Me.Height))
		End With
	End Sub

	Private Sub SplashScreen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
		Me.Close()
	End Sub

End Class
