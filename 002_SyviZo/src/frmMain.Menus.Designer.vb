Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents SeleccionarLaCentralInteligenteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents OverPanel As System.Windows.Forms.Panel
    Public WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CopiarConfiguraciónToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CargarConfigFábricaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MostrarNúmerosFlexiblesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PanelDeControlDeJavaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ValidarConfiguraciónToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EquipoInfoOnlineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HelpDesksoporteOnlineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TraerContenidoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnviarContenidoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripTextBox1 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripTextBox2 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents TablaDeInternosbaseflexibleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ComplementosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdministradorDeDispositivosToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AdministradorDeLicenciasToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VerificadorDeBibliotecasUSBToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InformaciónSobreGruposToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VerificadorDePlataformaJAVAToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TerminalDeConsultaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdministradorDeProToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ContenidosonlineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdministradorDeMensajesPREATToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HerramientaParaNumeraciónFlexibleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HerramientaParaNumeraciónFlexibleToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InstalaciónDeSoftwareToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InstalaciónDeDriversToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DetecciónYCorrecciónDeFallasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
