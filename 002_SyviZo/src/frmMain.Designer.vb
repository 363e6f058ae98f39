Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Código generado por el Diseñador de Windows Forms "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.sbStatusBar = New System.Windows.Forms.StatusStrip
        Me._sbStatusBar_Panel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me._sbStatusBar_Panel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me._sbStatusBar_Panel3 = New System.Windows.Forms.ToolStripStatusLabel
        Me._sbStatusBar_Panel4 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar
        Me._sbStatusBar_Panel5 = New System.Windows.Forms.ToolStripStatusLabel
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuGuardarComo = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileBar0 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuFileOpenSoloAgenda = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileBar1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuFileNew = New System.Windows.Forms.ToolStripMenuItem
        Me.pfPES = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileBar5 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuFileClose = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem
        Me.TablaDeInternosbaseflexibleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.InformaciónSobreGruposToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewBar02 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuViewToolbar = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewStatusBar = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewBar01 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuVerNum = New System.Windows.Forms.ToolStripMenuItem
        Me.mnucentral = New System.Windows.Forms.ToolStripMenuItem
        Me.SeleccionarLaCentralInteligenteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnucentralTP = New System.Windows.Forms.ToolStripMenuItem
        Me.mnucentralEP = New System.Windows.Forms.ToolStripMenuItem
        Me.mnucentralSep1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnucentralTAI = New System.Windows.Forms.ToolStripMenuItem
        Me.mnucentralEAI = New System.Windows.Forms.ToolStripMenuItem
        Me.mnucentralSep4 = New System.Windows.Forms.ToolStripSeparator
        Me.mnucentralTCMIO = New System.Windows.Forms.ToolStripMenuItem
        Me.mnucentralECMIO = New System.Windows.Forms.ToolStripMenuItem
        Me.mnucentralSep2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnucentralEHPC = New System.Windows.Forms.ToolStripMenuItem
        Me.ComplementosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AdministradorDeDispositivosToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.VerificadorDePlataformaJAVAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.VerificadorDeBibliotecasUSBToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HerramientaParaNumeraciónFlexibleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.AdministradorDeMensajesPREATToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AdministradorDeLicenciasToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.AdministradorDeProToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelpContents = New System.Windows.Forms.ToolStripMenuItem
        Me.InstalaciónDeSoftwareToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.InstalaciónDeDriversToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DetecciónYCorrecciónDeFallasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ContenidosonlineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PanelDeControlDeJavaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelpBar0 = New System.Windows.Forms.ToolStripSeparator
        Me.EquipoInfoOnlineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpDesksoporteOnlineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.IToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TerminalDeConsultaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelpAbout = New System.Windows.Forms.ToolStripMenuItem
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Combo2 = New System.Windows.Forms.ComboBox
        Me.fraNoDatos = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.Combo1 = New System.Windows.Forms.ComboBox
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.dlgCommonDialogOpen = New System.Windows.Forms.OpenFileDialog
        Me.dlgCommonDialogSave = New System.Windows.Forms.SaveFileDialog
        Me.picSplitter = New System.Windows.Forms.PictureBox
        Me.imlToolbarIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.tbToolBar = New System.Windows.Forms.ToolStrip
        Me._tbToolBar_Button1 = New System.Windows.Forms.ToolStripSeparator
        Me._tbToolBar_Button2 = New System.Windows.Forms.ToolStripButton
        Me._tbToolBar_Button3 = New System.Windows.Forms.ToolStripButton
        Me._tbToolBar_Button4 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me._tbToolBar_Button5 = New System.Windows.Forms.ToolStripSeparator
        Me._tbToolBar_Button6 = New System.Windows.Forms.ToolStripButton
        Me._tbToolBar_Button7 = New System.Windows.Forms.ToolStripButton
        Me._tbToolBar_Button8 = New System.Windows.Forms.ToolStripSeparator
        Me._tbToolBar_Button9 = New System.Windows.Forms.ToolStripButton
        Me._tbToolBar_Button10 = New System.Windows.Forms.ToolStripButton
        Me._tbToolBar_Button11 = New System.Windows.Forms.ToolStripSeparator
        Me._tbToolBar_Button12 = New System.Windows.Forms.ToolStripButton
        Me._tbToolBar_Button13 = New System.Windows.Forms.ToolStripButton
        Me._tbToolBar_Button14 = New System.Windows.Forms.ToolStripSeparator
        Me.tvTreeView = New System.Windows.Forms.TreeView
        Me.picTitles = New System.Windows.Forms.Panel
        Me.tabPropiedades = New AxMSComctlLib.AxTabStrip
        Me._lblTitle_1 = New System.Windows.Forms.Label
        Me._lblTitle_0 = New System.Windows.Forms.Label
        Me.ListaPropiedades = New AxMSFlexGridLib.AxMSFlexGrid
        Me.Label1 = New System.Windows.Forms.Label
        Me.imgSplitter = New System.Windows.Forms.PictureBox
        Me.lblTitle = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.OverPanel = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripTextBox1 = New System.Windows.Forms.ToolStripTextBox
        Me.CopiarConfiguraciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CargarConfigFábricaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.HerramientaParaNumeraciónFlexibleToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.MostrarNúmerosFlexiblesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ValidarConfiguraciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripTextBox2 = New System.Windows.Forms.ToolStripTextBox
        Me.TraerContenidoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EnviarContenidoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton
        Me.sbStatusBar.SuspendLayout()
        Me.MainMenu1.SuspendLayout()
        Me.fraNoDatos.SuspendLayout()
        CType(Me.picSplitter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbToolBar.SuspendLayout()
        Me.picTitles.SuspendLayout()
        CType(Me.tabPropiedades, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ListaPropiedades, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgSplitter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.OverPanel.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'sbStatusBar
        '
        Me.sbStatusBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._sbStatusBar_Panel1, Me._sbStatusBar_Panel2, Me._sbStatusBar_Panel3, Me._sbStatusBar_Panel4, Me.ToolStripProgressBar1, Me._sbStatusBar_Panel5})
        Me.sbStatusBar.Location = New System.Drawing.Point(0, 368)
        Me.sbStatusBar.Name = "sbStatusBar"
        Me.sbStatusBar.Size = New System.Drawing.Size(804, 22)
        Me.sbStatusBar.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.sbStatusBar, "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        '_sbStatusBar_Panel1
        '
        Me._sbStatusBar_Panel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._sbStatusBar_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._sbStatusBar_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._sbStatusBar_Panel1.Name = "_sbStatusBar_Panel1"
        Me._sbStatusBar_Panel1.Size = New System.Drawing.Size(47, 22)
        Me._sbStatusBar_Panel1.Text = "Origen"
        Me._sbStatusBar_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_sbStatusBar_Panel2
        '
        Me._sbStatusBar_Panel2.AutoSize = False
        Me._sbStatusBar_Panel2.AutoToolTip = True
        Me._sbStatusBar_Panel2.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._sbStatusBar_Panel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._sbStatusBar_Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me._sbStatusBar_Panel2.Name = "_sbStatusBar_Panel2"
        Me._sbStatusBar_Panel2.Size = New System.Drawing.Size(350, 22)
        Me._sbStatusBar_Panel2.Text = "Archivo"
        Me._sbStatusBar_Panel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_sbStatusBar_Panel3
        '
        Me._sbStatusBar_Panel3.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._sbStatusBar_Panel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._sbStatusBar_Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me._sbStatusBar_Panel3.Name = "_sbStatusBar_Panel3"
        Me._sbStatusBar_Panel3.Size = New System.Drawing.Size(49, 22)
        Me._sbStatusBar_Panel3.Text = "Central"
        Me._sbStatusBar_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_sbStatusBar_Panel4
        '
        Me._sbStatusBar_Panel4.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._sbStatusBar_Panel4.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._sbStatusBar_Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me._sbStatusBar_Panel4.Name = "_sbStatusBar_Panel4"
        Me._sbStatusBar_Panel4.Size = New System.Drawing.Size(43, 22)
        Me._sbStatusBar_Panel4.Text = "Modo"
        Me._sbStatusBar_Panel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._sbStatusBar_Panel4.ToolTipText = "Modo Normal: sólo se programa el preatendedor 1"
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(100, 16)
        Me.ToolStripProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        '
        '_sbStatusBar_Panel5
        '
        Me._sbStatusBar_Panel5.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me._sbStatusBar_Panel5.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._sbStatusBar_Panel5.Enabled = False
        Me._sbStatusBar_Panel5.Margin = New System.Windows.Forms.Padding(0)
        Me._sbStatusBar_Panel5.Name = "_sbStatusBar_Panel5"
        Me._sbStatusBar_Panel5.Size = New System.Drawing.Size(4, 22)
        Me._sbStatusBar_Panel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuView, Me.mnucentral, Me.ComplementosToolStripMenuItem, Me.mnuHelp})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Size = New System.Drawing.Size(804, 24)
        Me.MainMenu1.TabIndex = 15
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileOpen, Me.mnuGuardarComo, Me.mnuFileBar0, Me.mnuFileOpenSoloAgenda, Me.mnuFileBar1, Me.mnuFileNew, Me.pfPES, Me.mnuFileBar5, Me.mnuFileClose})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(60, 20)
        Me.mnuFile.Text = "&Archivo"
        '
        'mnuFileOpen
        '
        Me.mnuFileOpen.Image = CType(resources.GetObject("mnuFileOpen.Image"), System.Drawing.Image)
        Me.mnuFileOpen.Name = "mnuFileOpen"
        Me.mnuFileOpen.Size = New System.Drawing.Size(274, 22)
        Me.mnuFileOpen.Text = "A&brir archivo de programación"
        '
        'mnuGuardarComo
        '
        Me.mnuGuardarComo.Image = CType(resources.GetObject("mnuGuardarComo.Image"), System.Drawing.Image)
        Me.mnuGuardarComo.Name = "mnuGuardarComo"
        Me.mnuGuardarComo.Size = New System.Drawing.Size(274, 22)
        Me.mnuGuardarComo.Text = "G&uardar programación en archivo"
        '
        'mnuFileBar0
        '
        Me.mnuFileBar0.Name = "mnuFileBar0"
        Me.mnuFileBar0.Size = New System.Drawing.Size(271, 6)
        '
        'mnuFileOpenSoloAgenda
        '
        Me.mnuFileOpenSoloAgenda.Image = CType(resources.GetObject("mnuFileOpenSoloAgenda.Image"), System.Drawing.Image)
        Me.mnuFileOpenSoloAgenda.Name = "mnuFileOpenSoloAgenda"
        Me.mnuFileOpenSoloAgenda.Size = New System.Drawing.Size(274, 22)
        Me.mnuFileOpenSoloAgenda.Text = "Abrir a&rch. de prog. y leer solo agenda"
        '
        'mnuFileBar1
        '
        Me.mnuFileBar1.Name = "mnuFileBar1"
        Me.mnuFileBar1.Size = New System.Drawing.Size(271, 6)
        '
        'mnuFileNew
        '
        Me.mnuFileNew.Image = CType(resources.GetObject("mnuFileNew.Image"), System.Drawing.Image)
        Me.mnuFileNew.Name = "mnuFileNew"
        Me.mnuFileNew.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.mnuFileNew.Size = New System.Drawing.Size(274, 22)
        Me.mnuFileNew.Text = "&Prog. de fábrica (completa)"
        '
        'pfPES
        '
        Me.pfPES.Image = CType(resources.GetObject("pfPES.Image"), System.Drawing.Image)
        Me.pfPES.Name = "pfPES"
        Me.pfPES.Size = New System.Drawing.Size(274, 22)
        Me.pfPES.Text = "&Prog. de fábrica PES"
        '
        'mnuFileBar5
        '
        Me.mnuFileBar5.Name = "mnuFileBar5"
        Me.mnuFileBar5.Size = New System.Drawing.Size(271, 6)
        '
        'mnuFileClose
        '
        Me.mnuFileClose.Image = CType(resources.GetObject("mnuFileClose.Image"), System.Drawing.Image)
        Me.mnuFileClose.Name = "mnuFileClose"
        Me.mnuFileClose.Size = New System.Drawing.Size(274, 22)
        Me.mnuFileClose.Text = "&Cerrar"
        '
        'mnuView
        '
        Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TablaDeInternosbaseflexibleToolStripMenuItem, Me.InformaciónSobreGruposToolStripMenuItem, Me.mnuViewBar02, Me.mnuViewToolbar, Me.mnuViewStatusBar, Me.mnuViewBar01, Me.mnuVerNum})
        Me.mnuView.Name = "mnuView"
        Me.mnuView.Size = New System.Drawing.Size(35, 20)
        Me.mnuView.Text = "&Ver"
        '
        'TablaDeInternosbaseflexibleToolStripMenuItem
        '
        Me.TablaDeInternosbaseflexibleToolStripMenuItem.Image = CType(resources.GetObject("TablaDeInternosbaseflexibleToolStripMenuItem.Image"), System.Drawing.Image)
        Me.TablaDeInternosbaseflexibleToolStripMenuItem.Name = "TablaDeInternosbaseflexibleToolStripMenuItem"
        Me.TablaDeInternosbaseflexibleToolStripMenuItem.Size = New System.Drawing.Size(239, 22)
        Me.TablaDeInternosbaseflexibleToolStripMenuItem.Text = "&Tabla de internos (base|flexible)"
        '
        'InformaciónSobreGruposToolStripMenuItem
        '
        Me.InformaciónSobreGruposToolStripMenuItem.Image = CType(resources.GetObject("InformaciónSobreGruposToolStripMenuItem.Image"), System.Drawing.Image)
        Me.InformaciónSobreGruposToolStripMenuItem.Name = "InformaciónSobreGruposToolStripMenuItem"
        Me.InformaciónSobreGruposToolStripMenuItem.Size = New System.Drawing.Size(239, 22)
        Me.InformaciónSobreGruposToolStripMenuItem.Text = "Información sobre grupos"
        '
        'mnuViewBar02
        '
        Me.mnuViewBar02.Name = "mnuViewBar02"
        Me.mnuViewBar02.Size = New System.Drawing.Size(236, 6)
        '
        'mnuViewToolbar
        '
        Me.mnuViewToolbar.Checked = True
        Me.mnuViewToolbar.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuViewToolbar.Name = "mnuViewToolbar"
        Me.mnuViewToolbar.Size = New System.Drawing.Size(239, 22)
        Me.mnuViewToolbar.Text = "&Barra de herramientas"
        '
        'mnuViewStatusBar
        '
        Me.mnuViewStatusBar.Checked = True
        Me.mnuViewStatusBar.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuViewStatusBar.Name = "mnuViewStatusBar"
        Me.mnuViewStatusBar.Size = New System.Drawing.Size(239, 22)
        Me.mnuViewStatusBar.Text = "B&arra de estado"
        '
        'mnuViewBar01
        '
        Me.mnuViewBar01.Name = "mnuViewBar01"
        Me.mnuViewBar01.Size = New System.Drawing.Size(236, 6)
        '
        'mnuVerNum
        '
        Me.mnuVerNum.Image = CType(resources.GetObject("mnuVerNum.Image"), System.Drawing.Image)
        Me.mnuVerNum.Name = "mnuVerNum"
        Me.mnuVerNum.Size = New System.Drawing.Size(239, 22)
        Me.mnuVerNum.Text = "Mostrar valores numéricos"
        '
        'mnucentral
        '
        Me.mnucentral.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SeleccionarLaCentralInteligenteToolStripMenuItem, Me.ToolStripSeparator1, Me.mnucentralTP, Me.mnucentralEP, Me.mnucentralSep1, Me.mnucentralTAI, Me.mnucentralEAI, Me.mnucentralSep4, Me.mnucentralTCMIO, Me.mnucentralECMIO, Me.mnucentralSep2, Me.mnucentralEHPC})
        Me.mnucentral.Name = "mnucentral"
        Me.mnucentral.Size = New System.Drawing.Size(57, 20)
        Me.mnucentral.Text = "&Central"
        '
        'SeleccionarLaCentralInteligenteToolStripMenuItem
        '
        Me.SeleccionarLaCentralInteligenteToolStripMenuItem.Image = CType(resources.GetObject("SeleccionarLaCentralInteligenteToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SeleccionarLaCentralInteligenteToolStripMenuItem.Name = "SeleccionarLaCentralInteligenteToolStripMenuItem"
        Me.SeleccionarLaCentralInteligenteToolStripMenuItem.Size = New System.Drawing.Size(313, 22)
        Me.SeleccionarLaCentralInteligenteToolStripMenuItem.Text = "Central inteligente y puerto de comunicación"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(310, 6)
        '
        'mnucentralTP
        '
        Me.mnucentralTP.Image = CType(resources.GetObject("mnucentralTP.Image"), System.Drawing.Image)
        Me.mnucentralTP.Name = "mnucentralTP"
        Me.mnucentralTP.Size = New System.Drawing.Size(313, 22)
        Me.mnucentralTP.Text = "&Traer programación completa"
        '
        'mnucentralEP
        '
        Me.mnucentralEP.Image = CType(resources.GetObject("mnucentralEP.Image"), System.Drawing.Image)
        Me.mnucentralEP.Name = "mnucentralEP"
        Me.mnucentralEP.Size = New System.Drawing.Size(313, 22)
        Me.mnucentralEP.Text = "&Enviar programación completa"
        '
        'mnucentralSep1
        '
        Me.mnucentralSep1.Name = "mnucentralSep1"
        Me.mnucentralSep1.Size = New System.Drawing.Size(310, 6)
        '
        'mnucentralTAI
        '
        Me.mnucentralTAI.Image = CType(resources.GetObject("mnucentralTAI.Image"), System.Drawing.Image)
        Me.mnucentralTAI.ImageTransparentColor = System.Drawing.Color.Silver
        Me.mnucentralTAI.Name = "mnucentralTAI"
        Me.mnucentralTAI.Size = New System.Drawing.Size(313, 22)
        Me.mnucentralTAI.Text = "Traer agendas individuales"
        '
        'mnucentralEAI
        '
        Me.mnucentralEAI.Image = CType(resources.GetObject("mnucentralEAI.Image"), System.Drawing.Image)
        Me.mnucentralEAI.ImageTransparentColor = System.Drawing.Color.Silver
        Me.mnucentralEAI.Name = "mnucentralEAI"
        Me.mnucentralEAI.Size = New System.Drawing.Size(313, 22)
        Me.mnucentralEAI.Text = "Enviar agendas individuales"
        '
        'mnucentralSep4
        '
        Me.mnucentralSep4.Name = "mnucentralSep4"
        Me.mnucentralSep4.Size = New System.Drawing.Size(310, 6)
        '
        'mnucentralTCMIO
        '
        Me.mnucentralTCMIO.Image = CType(resources.GetObject("mnucentralTCMIO.Image"), System.Drawing.Image)
        Me.mnucentralTCMIO.ImageTransparentColor = System.Drawing.Color.Silver
        Me.mnucentralTCMIO.Name = "mnucentralTCMIO"
        Me.mnucentralTCMIO.Size = New System.Drawing.Size(313, 22)
        Me.mnucentralTCMIO.Text = "Traer configuración módulo E/S"
        '
        'mnucentralECMIO
        '
        Me.mnucentralECMIO.Image = CType(resources.GetObject("mnucentralECMIO.Image"), System.Drawing.Image)
        Me.mnucentralECMIO.ImageTransparentColor = System.Drawing.Color.Silver
        Me.mnucentralECMIO.Name = "mnucentralECMIO"
        Me.mnucentralECMIO.Size = New System.Drawing.Size(313, 22)
        Me.mnucentralECMIO.Text = "Enviar configuración módulo E/S"
        '
        'mnucentralSep2
        '
        Me.mnucentralSep2.Name = "mnucentralSep2"
        Me.mnucentralSep2.Size = New System.Drawing.Size(310, 6)
        '
        'mnucentralEHPC
        '
        Me.mnucentralEHPC.Image = CType(resources.GetObject("mnucentralEHPC.Image"), System.Drawing.Image)
        Me.mnucentralEHPC.Name = "mnucentralEHPC"
        Me.mnucentralEHPC.Size = New System.Drawing.Size(313, 22)
        Me.mnucentralEHPC.Text = "Enviar la hora de la PC"
        '
        'ComplementosToolStripMenuItem
        '
        Me.ComplementosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AdministradorDeDispositivosToolStripMenuItem1, Me.VerificadorDePlataformaJAVAToolStripMenuItem, Me.VerificadorDeBibliotecasUSBToolStripMenuItem, Me.HerramientaParaNumeraciónFlexibleToolStripMenuItem, Me.ToolStripSeparator5, Me.AdministradorDeMensajesPREATToolStripMenuItem, Me.AdministradorDeLicenciasToolStripMenuItem1, Me.ToolStripSeparator2, Me.AdministradorDeProToolStripMenuItem})
        Me.ComplementosToolStripMenuItem.Name = "ComplementosToolStripMenuItem"
        Me.ComplementosToolStripMenuItem.Size = New System.Drawing.Size(101, 20)
        Me.ComplementosToolStripMenuItem.Text = "C&omplementos"
        '
        'AdministradorDeDispositivosToolStripMenuItem1
        '
        Me.AdministradorDeDispositivosToolStripMenuItem1.Image = My.Resources.Resources.n1151
        Me.AdministradorDeDispositivosToolStripMenuItem1.Name = "AdministradorDeDispositivosToolStripMenuItem1"
        Me.AdministradorDeDispositivosToolStripMenuItem1.Size = New System.Drawing.Size(285, 22)
        Me.AdministradorDeDispositivosToolStripMenuItem1.Text = "Administrador de dispositivos"
        '
        'VerificadorDePlataformaJAVAToolStripMenuItem
        '
        Me.VerificadorDePlataformaJAVAToolStripMenuItem.Image = CType(resources.GetObject("VerificadorDePlataformaJAVAToolStripMenuItem.Image"), System.Drawing.Image)
        Me.VerificadorDePlataformaJAVAToolStripMenuItem.Name = "VerificadorDePlataformaJAVAToolStripMenuItem"
        Me.VerificadorDePlataformaJAVAToolStripMenuItem.Size = New System.Drawing.Size(285, 22)
        Me.VerificadorDePlataformaJAVAToolStripMenuItem.Text = "Verificador de plataforma JAVA"
        '
        'VerificadorDeBibliotecasUSBToolStripMenuItem
        '
        Me.VerificadorDeBibliotecasUSBToolStripMenuItem.Image = CType(resources.GetObject("VerificadorDeBibliotecasUSBToolStripMenuItem.Image"), System.Drawing.Image)
        Me.VerificadorDeBibliotecasUSBToolStripMenuItem.Name = "VerificadorDeBibliotecasUSBToolStripMenuItem"
        Me.VerificadorDeBibliotecasUSBToolStripMenuItem.Size = New System.Drawing.Size(285, 22)
        Me.VerificadorDeBibliotecasUSBToolStripMenuItem.Text = "Verificador de bibliotecas USB"
        '
        'HerramientaParaNumeraciónFlexibleToolStripMenuItem
        '
        Me.HerramientaParaNumeraciónFlexibleToolStripMenuItem.Image = My.Resources.Resources.n180
        Me.HerramientaParaNumeraciónFlexibleToolStripMenuItem.Name = "HerramientaParaNumeraciónFlexibleToolStripMenuItem"
        Me.HerramientaParaNumeraciónFlexibleToolStripMenuItem.Size = New System.Drawing.Size(285, 22)
        Me.HerramientaParaNumeraciónFlexibleToolStripMenuItem.Text = "Herramienta para numeración flexible"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(282, 6)
        '
        'AdministradorDeMensajesPREATToolStripMenuItem
        '
        Me.AdministradorDeMensajesPREATToolStripMenuItem.Image = My.Resources.Resources.n267
        Me.AdministradorDeMensajesPREATToolStripMenuItem.Name = "AdministradorDeMensajesPREATToolStripMenuItem"
        Me.AdministradorDeMensajesPREATToolStripMenuItem.Size = New System.Drawing.Size(285, 22)
        Me.AdministradorDeMensajesPREATToolStripMenuItem.Text = "Administrador de mensajes PREAT"
        '
        'AdministradorDeLicenciasToolStripMenuItem1
        '
        Me.AdministradorDeLicenciasToolStripMenuItem1.Image = CType(resources.GetObject("AdministradorDeLicenciasToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.AdministradorDeLicenciasToolStripMenuItem1.Name = "AdministradorDeLicenciasToolStripMenuItem1"
        Me.AdministradorDeLicenciasToolStripMenuItem1.Size = New System.Drawing.Size(285, 22)
        Me.AdministradorDeLicenciasToolStripMenuItem1.Text = "Administrador de licencias"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(282, 6)
        '
        'AdministradorDeProToolStripMenuItem
        '
        Me.AdministradorDeProToolStripMenuItem.Image = CType(resources.GetObject("AdministradorDeProToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AdministradorDeProToolStripMenuItem.Name = "AdministradorDeProToolStripMenuItem"
        Me.AdministradorDeProToolStripMenuItem.Size = New System.Drawing.Size(285, 22)
        Me.AdministradorDeProToolStripMenuItem.Text = "Administrador de programación remota"
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelpContents, Me.InstalaciónDeSoftwareToolStripMenuItem, Me.InstalaciónDeDriversToolStripMenuItem, Me.DetecciónYCorrecciónDeFallasToolStripMenuItem, Me.ContenidosonlineToolStripMenuItem, Me.PanelDeControlDeJavaToolStripMenuItem, Me.mnuHelpBar0, Me.EquipoInfoOnlineToolStripMenuItem, Me.HelpDesksoporteOnlineToolStripMenuItem, Me.ToolStripSeparator3, Me.IToolStripMenuItem, Me.TerminalDeConsultaToolStripMenuItem, Me.mnuHelpAbout})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(53, 20)
        Me.mnuHelp.Text = "Ay&uda"
        '
        'mnuHelpContents
        '
        Me.mnuHelpContents.Image = CType(resources.GetObject("mnuHelpContents.Image"), System.Drawing.Image)
        Me.mnuHelpContents.Name = "mnuHelpContents"
        Me.mnuHelpContents.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.mnuHelpContents.Size = New System.Drawing.Size(256, 22)
        Me.mnuHelpContents.Text = "&Manual (contenidos on-line)"
        '
        'InstalaciónDeSoftwareToolStripMenuItem
        '
        Me.InstalaciónDeSoftwareToolStripMenuItem.Image = My.Resources.Resources.n1151
        Me.InstalaciónDeSoftwareToolStripMenuItem.Name = "InstalaciónDeSoftwareToolStripMenuItem"
        Me.InstalaciónDeSoftwareToolStripMenuItem.Size = New System.Drawing.Size(256, 22)
        Me.InstalaciónDeSoftwareToolStripMenuItem.Text = "Instalación de &Software"
        '
        'InstalaciónDeDriversToolStripMenuItem
        '
        Me.InstalaciónDeDriversToolStripMenuItem.Image = My.Resources.Resources.n267
        Me.InstalaciónDeDriversToolStripMenuItem.Name = "InstalaciónDeDriversToolStripMenuItem"
        Me.InstalaciónDeDriversToolStripMenuItem.Size = New System.Drawing.Size(256, 22)
        Me.InstalaciónDeDriversToolStripMenuItem.Text = "Instalación de &Drivers"
        '
        'DetecciónYCorrecciónDeFallasToolStripMenuItem
        '
        Me.DetecciónYCorrecciónDeFallasToolStripMenuItem.Image = My.Resources.Resources.n180
        Me.DetecciónYCorrecciónDeFallasToolStripMenuItem.Name = "DetecciónYCorrecciónDeFallasToolStripMenuItem"
        Me.DetecciónYCorrecciónDeFallasToolStripMenuItem.Size = New System.Drawing.Size(256, 22)
        Me.DetecciónYCorrecciónDeFallasToolStripMenuItem.Text = "Detección y corrección de &Fallas"
        '
        'ContenidosonlineToolStripMenuItem
        '
        Me.ContenidosonlineToolStripMenuItem.Image = My.Resources.Resources.n052
        Me.ContenidosonlineToolStripMenuItem.Name = "ContenidosonlineToolStripMenuItem"
        Me.ContenidosonlineToolStripMenuItem.Size = New System.Drawing.Size(256, 22)
        Me.ContenidosonlineToolStripMenuItem.Text = "&Referencia rápida (off-line)"
        '
        'PanelDeControlDeJavaToolStripMenuItem
        '
        Me.PanelDeControlDeJavaToolStripMenuItem.Image = My.Resources.Resources.n181
        Me.PanelDeControlDeJavaToolStripMenuItem.Name = "PanelDeControlDeJavaToolStripMenuItem"
        Me.PanelDeControlDeJavaToolStripMenuItem.Size = New System.Drawing.Size(256, 22)
        Me.PanelDeControlDeJavaToolStripMenuItem.Text = "&Panel de control de Java"
        '
        'mnuHelpBar0
        '
        Me.mnuHelpBar0.Name = "mnuHelpBar0"
        Me.mnuHelpBar0.Size = New System.Drawing.Size(253, 6)
        '
        'EquipoInfoOnlineToolStripMenuItem
        '
        Me.EquipoInfoOnlineToolStripMenuItem.Image = CType(resources.GetObject("EquipoInfoOnlineToolStripMenuItem.Image"), System.Drawing.Image)
        Me.EquipoInfoOnlineToolStripMenuItem.Name = "EquipoInfoOnlineToolStripMenuItem"
        Me.EquipoInfoOnlineToolStripMenuItem.Size = New System.Drawing.Size(256, 22)
        Me.EquipoInfoOnlineToolStripMenuItem.Text = "&Equipo seleccionado (info on-line)"
        '
        'HelpDesksoporteOnlineToolStripMenuItem
        '
        Me.HelpDesksoporteOnlineToolStripMenuItem.Image = CType(resources.GetObject("HelpDesksoporteOnlineToolStripMenuItem.Image"), System.Drawing.Image)
        Me.HelpDesksoporteOnlineToolStripMenuItem.Name = "HelpDesksoporteOnlineToolStripMenuItem"
        Me.HelpDesksoporteOnlineToolStripMenuItem.Size = New System.Drawing.Size(256, 22)
        Me.HelpDesksoporteOnlineToolStripMenuItem.Text = "&HelpDesk (soporte on-line)"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(253, 6)
        '
        'IToolStripMenuItem
        '
        Me.IToolStripMenuItem.Image = My.Resources.Resources.n201
        Me.IToolStripMenuItem.Name = "IToolStripMenuItem"
        Me.IToolStripMenuItem.Size = New System.Drawing.Size(256, 22)
        Me.IToolStripMenuItem.Text = "&Información del sistema"
        '
        'TerminalDeConsultaToolStripMenuItem
        '
        Me.TerminalDeConsultaToolStripMenuItem.Image = CType(resources.GetObject("TerminalDeConsultaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.TerminalDeConsultaToolStripMenuItem.Name = "TerminalDeConsultaToolStripMenuItem"
        Me.TerminalDeConsultaToolStripMenuItem.Size = New System.Drawing.Size(256, 22)
        Me.TerminalDeConsultaToolStripMenuItem.Text = "&Terminal de consulta"
        '
        'mnuHelpAbout
        '
        Me.mnuHelpAbout.Image = CType(resources.GetObject("mnuHelpAbout.Image"), System.Drawing.Image)
        Me.mnuHelpAbout.Name = "mnuHelpAbout"
        Me.mnuHelpAbout.Size = New System.Drawing.Size(256, 22)
        Me.mnuHelpAbout.Text = "Acerca de Programador &Callavia"
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ImageList2.Images.SetKeyName(0, "")
        Me.ImageList2.Images.SetKeyName(1, "")
        Me.ImageList2.Images.SetKeyName(2, "")
        Me.ImageList2.Images.SetKeyName(3, "u788.bmp")
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ImageList1.Images.SetKeyName(0, "Back")
        Me.ImageList1.Images.SetKeyName(1, "Forward")
        Me.ImageList1.Images.SetKeyName(2, "Cut")
        Me.ImageList1.Images.SetKeyName(3, "Copy")
        Me.ImageList1.Images.SetKeyName(4, "Delete")
        Me.ImageList1.Images.SetKeyName(5, "Properties")
        Me.ImageList1.Images.SetKeyName(6, "View Large Icons")
        Me.ImageList1.Images.SetKeyName(7, "View Small Icons")
        Me.ImageList1.Images.SetKeyName(8, "View List")
        Me.ImageList1.Images.SetKeyName(9, "View Details")
        Me.ImageList1.Images.SetKeyName(10, "")
        Me.ImageList1.Images.SetKeyName(11, "")
        Me.ImageList1.Images.SetKeyName(12, "")
        Me.ImageList1.Images.SetKeyName(13, "")
        Me.ImageList1.Images.SetKeyName(14, "")
        Me.ImageList1.Images.SetKeyName(15, "")
        Me.ImageList1.Images.SetKeyName(16, "")
        Me.ImageList1.Images.SetKeyName(17, "")
        Me.ImageList1.Images.SetKeyName(18, "")
        Me.ImageList1.Images.SetKeyName(19, "")
        Me.ImageList1.Images.SetKeyName(20, "")
        '
        'Combo2
        '
        Me.Combo2.BackColor = System.Drawing.SystemColors.Window
        Me.Combo2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo2.Enabled = False
        Me.Combo2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo2.Location = New System.Drawing.Point(224, 161)
        Me.Combo2.Name = "Combo2"
        Me.Combo2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo2.Size = New System.Drawing.Size(142, 21)
        Me.Combo2.TabIndex = 11
        Me.Combo2.Text = "Combo2"
        Me.Combo2.Visible = False
        '
        'fraNoDatos
        '
        Me.fraNoDatos.BackColor = System.Drawing.SystemColors.ControlLight
        Me.fraNoDatos.Controls.Add(Me.Label2)
        Me.fraNoDatos.Cursor = System.Windows.Forms.Cursors.Default
        Me.fraNoDatos.ForeColor = System.Drawing.SystemColors.WindowText
        Me.fraNoDatos.Location = New System.Drawing.Point(172, 204)
        Me.fraNoDatos.Name = "fraNoDatos"
        Me.fraNoDatos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraNoDatos.Size = New System.Drawing.Size(315, 165)
        Me.fraNoDatos.TabIndex = 13
        Me.fraNoDatos.Text = "Frame1"
        Me.fraNoDatos.Visible = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(19, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(275, 145)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Desde el panel izquierdo, seleccione un elemento o categoría que contenga datos."
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Combo1
        '
        Me.Combo1.BackColor = System.Drawing.SystemColors.Window
        Me.Combo1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo1.Enabled = False
        Me.Combo1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo1.Items.AddRange(New Object() {"loa", "elr"})
        Me.Combo1.Location = New System.Drawing.Point(218, 106)
        Me.Combo1.Name = "Combo1"
        Me.Combo1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo1.Size = New System.Drawing.Size(136, 21)
        Me.Combo1.TabIndex = 9
        Me.Combo1.Visible = False
        '
        'Text1
        '
        Me.Text1.AcceptsReturn = True
        Me.Text1.BackColor = System.Drawing.SystemColors.Window
        Me.Text1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text1.Enabled = False
        Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1.Location = New System.Drawing.Point(402, 113)
        Me.Text1.MaxLength = 0
        Me.Text1.Name = "Text1"
        Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1.Size = New System.Drawing.Size(85, 13)
        Me.Text1.TabIndex = 10
        Me.Text1.Text = "Text1"
        Me.Text1.Visible = False
        '
        'picSplitter
        '
        Me.picSplitter.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.picSplitter.Cursor = System.Windows.Forms.Cursors.Default
        Me.picSplitter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picSplitter.Location = New System.Drawing.Point(360, 71)
        Me.picSplitter.Name = "picSplitter"
        Me.picSplitter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picSplitter.Size = New System.Drawing.Size(10, 317)
        Me.picSplitter.TabIndex = 8
        Me.picSplitter.TabStop = False
        Me.picSplitter.Visible = False
        '
        'imlToolbarIcons
        '
        Me.imlToolbarIcons.ImageStream = CType(resources.GetObject("imlToolbarIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlToolbarIcons.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.imlToolbarIcons.Images.SetKeyName(0, "Back")
        Me.imlToolbarIcons.Images.SetKeyName(1, "Forward")
        Me.imlToolbarIcons.Images.SetKeyName(2, "Cut")
        Me.imlToolbarIcons.Images.SetKeyName(3, "Copy")
        Me.imlToolbarIcons.Images.SetKeyName(4, "Delete")
        Me.imlToolbarIcons.Images.SetKeyName(5, "Properties")
        Me.imlToolbarIcons.Images.SetKeyName(6, "View Large Icons")
        Me.imlToolbarIcons.Images.SetKeyName(7, "View Small Icons")
        Me.imlToolbarIcons.Images.SetKeyName(8, "View List")
        Me.imlToolbarIcons.Images.SetKeyName(9, "View Details")
        Me.imlToolbarIcons.Images.SetKeyName(10, "")
        Me.imlToolbarIcons.Images.SetKeyName(11, "")
        Me.imlToolbarIcons.Images.SetKeyName(12, "")
        Me.imlToolbarIcons.Images.SetKeyName(13, "")
        Me.imlToolbarIcons.Images.SetKeyName(14, "")
        Me.imlToolbarIcons.Images.SetKeyName(15, "")
        Me.imlToolbarIcons.Images.SetKeyName(16, "")
        Me.imlToolbarIcons.Images.SetKeyName(17, "")
        Me.imlToolbarIcons.Images.SetKeyName(18, "")
        '
        'tbToolBar
        '
        Me.tbToolBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tbToolBar.ImageList = Me.ImageList1
        Me.tbToolBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._tbToolBar_Button1, Me._tbToolBar_Button2, Me._tbToolBar_Button3, Me._tbToolBar_Button4, Me.ToolStripButton1, Me._tbToolBar_Button5, Me._tbToolBar_Button6, Me._tbToolBar_Button7, Me._tbToolBar_Button8, Me._tbToolBar_Button9, Me._tbToolBar_Button10, Me._tbToolBar_Button11, Me._tbToolBar_Button12, Me._tbToolBar_Button13, Me._tbToolBar_Button14})
        Me.tbToolBar.Location = New System.Drawing.Point(0, 390)
        Me.tbToolBar.Name = "tbToolBar"
        Me.tbToolBar.Size = New System.Drawing.Size(804, 25)
        Me.tbToolBar.TabIndex = 4
        '
        '_tbToolBar_Button1
        '
        Me._tbToolBar_Button1.AutoSize = False
        Me._tbToolBar_Button1.Name = "_tbToolBar_Button1"
        Me._tbToolBar_Button1.Size = New System.Drawing.Size(24, 22)
        '
        '_tbToolBar_Button2
        '
        Me._tbToolBar_Button2.AutoSize = False
        Me._tbToolBar_Button2.Image = CType(resources.GetObject("_tbToolBar_Button2.Image"), System.Drawing.Image)
        Me._tbToolBar_Button2.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me._tbToolBar_Button2.Name = "_tbToolBar_Button2"
        Me._tbToolBar_Button2.Size = New System.Drawing.Size(24, 22)
        Me._tbToolBar_Button2.Tag = "Abrir"
        Me._tbToolBar_Button2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me._tbToolBar_Button2.ToolTipText = "Abrir archivo"
        '
        '_tbToolBar_Button3
        '
        Me._tbToolBar_Button3.AutoSize = False
        Me._tbToolBar_Button3.Image = CType(resources.GetObject("_tbToolBar_Button3.Image"), System.Drawing.Image)
        Me._tbToolBar_Button3.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me._tbToolBar_Button3.Name = "_tbToolBar_Button3"
        Me._tbToolBar_Button3.Size = New System.Drawing.Size(24, 22)
        Me._tbToolBar_Button3.Tag = "Guardar"
        Me._tbToolBar_Button3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me._tbToolBar_Button3.ToolTipText = "Guardar archivo"
        '
        '_tbToolBar_Button4
        '
        Me._tbToolBar_Button4.AutoSize = False
        Me._tbToolBar_Button4.Name = "_tbToolBar_Button4"
        Me._tbToolBar_Button4.Size = New System.Drawing.Size(24, 22)
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.Text = "Seleccionar la central inteligente"
        '
        '_tbToolBar_Button5
        '
        Me._tbToolBar_Button5.AutoSize = False
        Me._tbToolBar_Button5.Name = "_tbToolBar_Button5"
        Me._tbToolBar_Button5.Size = New System.Drawing.Size(24, 22)
        '
        '_tbToolBar_Button6
        '
        Me._tbToolBar_Button6.AutoSize = False
        Me._tbToolBar_Button6.Image = CType(resources.GetObject("_tbToolBar_Button6.Image"), System.Drawing.Image)
        Me._tbToolBar_Button6.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me._tbToolBar_Button6.Name = "_tbToolBar_Button6"
        Me._tbToolBar_Button6.Size = New System.Drawing.Size(24, 22)
        Me._tbToolBar_Button6.Tag = "TraerProgramacion"
        Me._tbToolBar_Button6.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me._tbToolBar_Button6.ToolTipText = "Traer programación completa"
        '
        '_tbToolBar_Button7
        '
        Me._tbToolBar_Button7.AutoSize = False
        Me._tbToolBar_Button7.Image = CType(resources.GetObject("_tbToolBar_Button7.Image"), System.Drawing.Image)
        Me._tbToolBar_Button7.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me._tbToolBar_Button7.Name = "_tbToolBar_Button7"
        Me._tbToolBar_Button7.Size = New System.Drawing.Size(24, 22)
        Me._tbToolBar_Button7.Tag = "EnviarProgramacion"
        Me._tbToolBar_Button7.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me._tbToolBar_Button7.ToolTipText = "Enviar programación completa"
        '
        '_tbToolBar_Button8
        '
        Me._tbToolBar_Button8.AutoSize = False
        Me._tbToolBar_Button8.Name = "_tbToolBar_Button8"
        Me._tbToolBar_Button8.Size = New System.Drawing.Size(24, 22)
        '
        '_tbToolBar_Button9
        '
        Me._tbToolBar_Button9.AutoSize = False
        Me._tbToolBar_Button9.ImageIndex = 15
        Me._tbToolBar_Button9.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me._tbToolBar_Button9.Name = "_tbToolBar_Button9"
        Me._tbToolBar_Button9.Size = New System.Drawing.Size(24, 22)
        Me._tbToolBar_Button9.Tag = "TraerAgendasInd"
        Me._tbToolBar_Button9.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me._tbToolBar_Button9.ToolTipText = "Traer agendas individuales"
        '
        '_tbToolBar_Button10
        '
        Me._tbToolBar_Button10.AutoSize = False
        Me._tbToolBar_Button10.ImageIndex = 16
        Me._tbToolBar_Button10.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me._tbToolBar_Button10.Name = "_tbToolBar_Button10"
        Me._tbToolBar_Button10.Size = New System.Drawing.Size(24, 22)
        Me._tbToolBar_Button10.Tag = "EnviarAgendasInd"
        Me._tbToolBar_Button10.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me._tbToolBar_Button10.ToolTipText = "Enviar Agendas Individuales"
        '
        '_tbToolBar_Button11
        '
        Me._tbToolBar_Button11.AutoSize = False
        Me._tbToolBar_Button11.Name = "_tbToolBar_Button11"
        Me._tbToolBar_Button11.Size = New System.Drawing.Size(24, 22)
        '
        '_tbToolBar_Button12
        '
        Me._tbToolBar_Button12.AutoSize = False
        Me._tbToolBar_Button12.Enabled = False
        Me._tbToolBar_Button12.ImageIndex = 19
        Me._tbToolBar_Button12.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me._tbToolBar_Button12.Name = "_tbToolBar_Button12"
        Me._tbToolBar_Button12.Size = New System.Drawing.Size(24, 22)
        Me._tbToolBar_Button12.Tag = "TraerEntSal"
        Me._tbToolBar_Button12.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me._tbToolBar_Button12.ToolTipText = "Traer Entrada-Salida"
        '
        '_tbToolBar_Button13
        '
        Me._tbToolBar_Button13.AutoSize = False
        Me._tbToolBar_Button13.Enabled = False
        Me._tbToolBar_Button13.ImageIndex = 20
        Me._tbToolBar_Button13.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me._tbToolBar_Button13.Name = "_tbToolBar_Button13"
        Me._tbToolBar_Button13.Size = New System.Drawing.Size(24, 22)
        Me._tbToolBar_Button13.Tag = "EnviarEntSal"
        Me._tbToolBar_Button13.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me._tbToolBar_Button13.ToolTipText = "Enviar Entrada-Salida"
        '
        '_tbToolBar_Button14
        '
        Me._tbToolBar_Button14.AutoSize = False
        Me._tbToolBar_Button14.Name = "_tbToolBar_Button14"
        Me._tbToolBar_Button14.Size = New System.Drawing.Size(24, 22)
        '
        'tvTreeView
        '
        Me.tvTreeView.BackColor = System.Drawing.SystemColors.ControlLight
        Me.tvTreeView.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tvTreeView.HideSelection = False
        Me.tvTreeView.Location = New System.Drawing.Point(0, 71)
        Me.tvTreeView.Name = "tvTreeView"
        Me.tvTreeView.Size = New System.Drawing.Size(135, 320)
        Me.tvTreeView.TabIndex = 0
        '
        'picTitles
        '
        Me.picTitles.BackColor = System.Drawing.SystemColors.Control
        Me.picTitles.Controls.Add(Me.tabPropiedades)
        Me.picTitles.Controls.Add(Me._lblTitle_1)
        Me.picTitles.Controls.Add(Me._lblTitle_0)
        Me.picTitles.Cursor = System.Windows.Forms.Cursors.Default
        Me.picTitles.Dock = System.Windows.Forms.DockStyle.Top
        Me.picTitles.ForeColor = System.Drawing.SystemColors.WindowText
        Me.picTitles.Location = New System.Drawing.Point(0, 24)
        Me.picTitles.Name = "picTitles"
        Me.picTitles.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picTitles.Size = New System.Drawing.Size(804, 20)
        Me.picTitles.TabIndex = 5
        '
        'tabPropiedades
        '
        Me.tabPropiedades.Location = New System.Drawing.Point(172, 0)
        Me.tabPropiedades.Name = "tabPropiedades"
        Me.tabPropiedades.OcxState = CType(resources.GetObject("tabPropiedades.OcxState"), System.Windows.Forms.AxHost.State)
        Me.tabPropiedades.Size = New System.Drawing.Size(345, 26)
        Me.tabPropiedades.TabIndex = 1
        Me.tabPropiedades.Visible = False
        '
        '_lblTitle_1
        '
        Me._lblTitle_1.BackColor = System.Drawing.SystemColors.ControlLight
        Me._lblTitle_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblTitle_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTitle_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle.SetIndex(Me._lblTitle_1, CType(1, Short))
        Me._lblTitle_1.Location = New System.Drawing.Point(150, 1)
        Me._lblTitle_1.Name = "_lblTitle_1"
        Me._lblTitle_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTitle_1.Size = New System.Drawing.Size(265, 18)
        Me._lblTitle_1.TabIndex = 7
        Me._lblTitle_1.Tag = " Vista Lista:"
        Me._lblTitle_1.Text = " Propiedades"
        '
        '_lblTitle_0
        '
        Me._lblTitle_0.BackColor = System.Drawing.SystemColors.ControlLight
        Me._lblTitle_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblTitle_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTitle_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblTitle_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle.SetIndex(Me._lblTitle_0, CType(0, Short))
        Me._lblTitle_0.Location = New System.Drawing.Point(0, 1)
        Me._lblTitle_0.Name = "_lblTitle_0"
        Me._lblTitle_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTitle_0.Size = New System.Drawing.Size(135, 18)
        Me._lblTitle_0.TabIndex = 6
        Me._lblTitle_0.Tag = " Vista Árbol:"
        '
        'ListaPropiedades
        '
        Me.ListaPropiedades.Location = New System.Drawing.Point(151, 70)
        Me.ListaPropiedades.Name = "ListaPropiedades"
        Me.ListaPropiedades.OcxState = CType(resources.GetObject("ListaPropiedades.OcxState"), System.Windows.Forms.AxHost.State)
        Me.ListaPropiedades.Size = New System.Drawing.Size(300, 113)
        Me.ListaPropiedades.TabIndex = 2
        Me.ListaPropiedades.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(0, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(352, 75)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "No hay datos para este nodo"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'imgSplitter
        '
        Me.imgSplitter.Cursor = System.Windows.Forms.Cursors.SizeWE
        Me.imgSplitter.Location = New System.Drawing.Point(134, 77)
        Me.imgSplitter.Name = "imgSplitter"
        Me.imgSplitter.Size = New System.Drawing.Size(10, 319)
        Me.imgSplitter.TabIndex = 14
        Me.imgSplitter.TabStop = False
        '
        'OverPanel
        '
        Me.OverPanel.Controls.Add(Me.Label3)
        Me.OverPanel.Location = New System.Drawing.Point(579, 244)
        Me.OverPanel.Name = "OverPanel"
        Me.OverPanel.Size = New System.Drawing.Size(213, 100)
        Me.OverPanel.TabIndex = 16
        Me.OverPanel.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(19, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(191, 25)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Actividad (Label3 )"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripTextBox1, Me.CopiarConfiguraciónToolStripMenuItem, Me.CargarConfigFábricaToolStripMenuItem, Me.ToolStripSeparator4, Me.HerramientaParaNumeraciónFlexibleToolStripMenuItem1, Me.MostrarNúmerosFlexiblesToolStripMenuItem, Me.ValidarConfiguraciónToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(274, 138)
        '
        'ToolStripTextBox1
        '
        Me.ToolStripTextBox1.BackColor = System.Drawing.SystemColors.Menu
        Me.ToolStripTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ToolStripTextBox1.Enabled = False
        Me.ToolStripTextBox1.Name = "ToolStripTextBox1"
        Me.ToolStripTextBox1.Size = New System.Drawing.Size(100, 16)
        '
        'CopiarConfiguraciónToolStripMenuItem
        '
        Me.CopiarConfiguraciónToolStripMenuItem.Name = "CopiarConfiguraciónToolStripMenuItem"
        Me.CopiarConfiguraciónToolStripMenuItem.Size = New System.Drawing.Size(273, 22)
        Me.CopiarConfiguraciónToolStripMenuItem.Text = "Copiar configuración"
        '
        'CargarConfigFábricaToolStripMenuItem
        '
        Me.CargarConfigFábricaToolStripMenuItem.Name = "CargarConfigFábricaToolStripMenuItem"
        Me.CargarConfigFábricaToolStripMenuItem.Size = New System.Drawing.Size(273, 22)
        Me.CargarConfigFábricaToolStripMenuItem.Text = "Cargar config. fábrica"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(270, 6)
        '
        'HerramientaParaNumeraciónFlexibleToolStripMenuItem1
        '
        Me.HerramientaParaNumeraciónFlexibleToolStripMenuItem1.Name = "HerramientaParaNumeraciónFlexibleToolStripMenuItem1"
        Me.HerramientaParaNumeraciónFlexibleToolStripMenuItem1.Size = New System.Drawing.Size(273, 22)
        Me.HerramientaParaNumeraciónFlexibleToolStripMenuItem1.Text = "Herramienta para numeración flexible"
        '
        'MostrarNúmerosFlexiblesToolStripMenuItem
        '
        Me.MostrarNúmerosFlexiblesToolStripMenuItem.Name = "MostrarNúmerosFlexiblesToolStripMenuItem"
        Me.MostrarNúmerosFlexiblesToolStripMenuItem.Size = New System.Drawing.Size(273, 22)
        Me.MostrarNúmerosFlexiblesToolStripMenuItem.Text = "Mostrar números flexibles"
        '
        'ValidarConfiguraciónToolStripMenuItem
        '
        Me.ValidarConfiguraciónToolStripMenuItem.Name = "ValidarConfiguraciónToolStripMenuItem"
        Me.ValidarConfiguraciónToolStripMenuItem.Size = New System.Drawing.Size(273, 22)
        Me.ValidarConfiguraciónToolStripMenuItem.Text = "Validar configuración"
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripTextBox2, Me.TraerContenidoToolStripMenuItem, Me.EnviarContenidoToolStripMenuItem})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(164, 66)
        '
        'ToolStripTextBox2
        '
        Me.ToolStripTextBox2.BackColor = System.Drawing.SystemColors.Menu
        Me.ToolStripTextBox2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ToolStripTextBox2.Enabled = False
        Me.ToolStripTextBox2.Name = "ToolStripTextBox2"
        Me.ToolStripTextBox2.Size = New System.Drawing.Size(100, 16)
        '
        'TraerContenidoToolStripMenuItem
        '
        Me.TraerContenidoToolStripMenuItem.Name = "TraerContenidoToolStripMenuItem"
        Me.TraerContenidoToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.TraerContenidoToolStripMenuItem.Text = "Traer contenido"
        '
        'EnviarContenidoToolStripMenuItem
        '
        Me.EnviarContenidoToolStripMenuItem.Name = "EnviarContenidoToolStripMenuItem"
        Me.EnviarContenidoToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.EnviarContenidoToolStripMenuItem.Text = "Enviar contenido"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.ToolStripButton2})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 343)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(804, 25)
        Me.ToolStrip1.TabIndex = 17
        Me.ToolStrip1.Text = "ToolStrip1"
        Me.ToolStrip1.Visible = False
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(97, 22)
        Me.ToolStripLabel1.Text = "Acción requerida"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ToolStripButton2.ForeColor = System.Drawing.Color.Red
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton2.Text = "X"
        Me.ToolStripButton2.ToolTipText = "Cerrar la barra de información"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(804, 415)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.OverPanel)
        Me.Controls.Add(Me.Combo2)
        Me.Controls.Add(Me.fraNoDatos)
        Me.Controls.Add(Me.Combo1)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.picSplitter)
        Me.Controls.Add(Me.sbStatusBar)
        Me.Controls.Add(Me.tbToolBar)
        Me.Controls.Add(Me.tvTreeView)
        Me.Controls.Add(Me.picTitles)
        Me.Controls.Add(Me.ListaPropiedades)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.imgSplitter)
        Me.Controls.Add(Me.MainMenu1)
        Me.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(11, 49)
        Me.Name = "frmMain"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "Programador Callavia para Centrales Inteligentes"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.sbStatusBar.ResumeLayout(False)
        Me.sbStatusBar.PerformLayout()
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.fraNoDatos.ResumeLayout(False)
        CType(Me.picSplitter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbToolBar.ResumeLayout(False)
        Me.tbToolBar.PerformLayout()
        Me.picTitles.ResumeLayout(False)
        CType(Me.tabPropiedades, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ListaPropiedades, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgSplitter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTitle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OverPanel.ResumeLayout(False)
        Me.OverPanel.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ContextMenuStrip1.PerformLayout()
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.ContextMenuStrip2.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region

End Class
