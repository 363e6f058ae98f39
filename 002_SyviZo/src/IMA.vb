Option Strict On
Option Explicit On

Module IMA
	' Imagen de la pantalla de presentación (archivo incrustado SplashScreen.png)
	Public ReadOnly imaSplashScreen As System.Drawing.Image = System.Drawing.Image.FromStream(APP.GetResource("SplashScreen.png"))
End Module
