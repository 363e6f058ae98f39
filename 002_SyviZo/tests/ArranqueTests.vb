Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Linq
Imports System.Threading

' Arranque, central y puerto, barras y divisor, Acerca de, Cerrar y los programas del sistema que
' el programa abre por nombre (trabajos 1, 2, 21, 22, 23, 24), por los formularios del programa
' como él los une: frmMain es el de My.Forms, como lo abre My.Application. Como la orden de
' arranque: desde la carpeta del programa y con los stand-ins de stubs/bin en el PATH.
<Collection("mem")>
Public Class ArranqueTests
    ''' <summary>
    ''' This is the settings file the program writes at startup and whenever the model or port
    ''' changes.
    ''' </summary>
    Private Shared ReadOnly ini As String = Path.Combine(carpeta, "ProgCallavia.INI")

    ''' <summary>
    ''' This runs once before the class's first test. It puts stubs/bin first in PATH with the ":"
    ''' separator, so programs started by name are found there before system ones.
    ''' </summary>
    Shared Sub New()
        Dim stubs = Path.GetFullPath(Path.Combine(carpeta, "../../../../../stubs/bin"))
        Environment.SetEnvironmentVariable("PATH", stubs & ":" & Environment.GetEnvironmentVariable("PATH"))
    End Sub

    ' Elige el ítem de frmMain y devuelve lo que anotó el stand-in que se abrió (sin la fecha);
    ' ningún cuadro de error debe aparecer
    Private Shared Function Llamada(ByVal item As Func(Of frmMain, ToolStripItem)) As String
        ' Deleting the log first means only this click's entry is read.
        Dim log = Path.Combine(carpeta, "stubs-calls.log")
        File.Delete(log)
        ' No answers are given, so any dialog that appears makes Assert.Empty fail.
        Assert.Empty(EnUI(Sub()
                              ' Relative names, such as the help file's, resolve against carpeta.
                              Environment.CurrentDirectory = carpeta
                              item(Principal()).PerformClick()
                          End Sub))
        ' The launched process may write after the click returns. The log is polled 100 times at
        ' 100 ms, about ten seconds, until its line ends with LF, and Substring(20) drops the
        ' 20-character prefix.
        For i = 1 To 100
            If File.Exists(log) AndAlso File.ReadAllText(log).EndsWith(vbLf) Then Return File.ReadAllText(log).Substring(20).Trim()
            Thread.Sleep(100)
        Next
        ' Returning a marker instead of throwing lets the failed assertion show which item started
        ' nothing.
        Return "(ninguna llamada)"
    End Function

    ' frmCentral: elige la central de la lista y acepta
    Private Shared Function Elegir(ByVal central As String) As Action(Of Form)
        Return Con(Of frmCentral)(Sub(c)
                                      c.ListBox1.SelectedItem = central
                                      c.OK_Button.PerformClick()
                                  End Sub)
    End Function

    ''' <summary>
    ''' Setting the My.Forms entry to Nothing discards the current main form, so Principal() builds
    ''' a new one and the full startup runs with no INI.
    ''' </summary>
    <Fact>
    Public Sub Arranque_nuevo_escribe_el_INI_y_muestra_la_central_con_splash_titulo_arbol_y_estado()
        Dim splash = False
        Dim vistos = EnUI(Sub()
                              Global.SyviZo.My.MyProject.Forms.frmMain = Nothing
                              File.Delete(ini)
                              ' This records whether the splash ever became visible, and the flag
                              ' is checked after EnUI returns.
                              AddHandler Global.SyviZo.My.MyProject.Forms.SplashScreen.VisibleChanged, Sub(s, e) splash = splash Or s.Visible
                              Dim f = Principal()
                              Assert.Equal("Programador Callavia - [PBX: Tekna 12.96 | Port: COM1]", f.Text)
                              Assert.Equal("Tekna 12.96", f.tvTreeView.Nodes("cent").Text)
                              Assert.Equal("Líneas internas", f.tvTreeView.Nodes("cent").Nodes(0).Text)
                              Assert.Equal("PROG: de fábrica", f.sbStatusBar.Items(0).Text)
                              Assert.Equal("PBX: Tekna 12.96", f.sbStatusBar.Items(2).Text)
                              ' &HF100, number 100 in the first flexible word, shows that the
                              ' factory program was loaded at startup.
                              Assert.Equal(&HF100, Palabra(clsPBX.clsNUM_FLEXIBLE))          ' programa de fábrica
                          End Sub)
        Assert.Empty(vistos)
        Assert.True(splash)
        ' The rewritten INI is compared line for line, including the space in "PBX= 1".
        Assert.Equal({"[Settings]", "Puerto=1", "PBX= 1", "IPints= 0"}, File.ReadAllLines(ini))
    End Sub

    <Fact>
    Public Sub Central_elegida_cambia_arbol_programa_INI_titulo_y_estado()
        Dim vistos = EnUI(Sub()
                              Dim f = Principal()
                              ' Memory is cleared first, so the &HF100 later found at &H60 proves
                              ' the new model's factory program was loaded.
                              Array.Clear(mem, 0, mem.Length)
                              f.SeleccionarLaCentralInteligenteToolStripMenuItem.PerformClick()
                              Assert.Equal("Programador Callavia - [PBX: Aviu 4.12 | Port: USB]", f.Text)
                              Assert.Equal("Aviu 4.12", f.tvTreeView.Nodes("cent").Text)
                              Assert.Equal("PBX: Aviu 4.12", f.sbStatusBar.Items(2).Text)
                          End Sub, Elegir("Aviu 4.12"))
        Assert.Equal({"Central inteligente y puerto de comunicación: "}, vistos)
        Assert.Equal(3, clsPBX.pbxID)
        ' With model 3, clsNUM_FLEXIBLE moves to &H60, so word addresses depend on the selected
        ' model.
        Assert.Equal(&H60, clsPBX.clsNUM_FLEXIBLE)
        Assert.Equal(&HF100, Palabra(&H60))                                     ' fábrica del Aviu 4.12
        Assert.Equal(ORIGEN_PROGRAMA.OP_FABRICA, Estado.Programa)
        Assert.Contains("PBX= 3", File.ReadAllLines(ini))
        ' Port 0 means USB and is written as "Puerto= 0".
        Assert.Contains("Puerto= 0", File.ReadAllLines(ini))                    ' USB
    End Sub

    <Fact>
    Public Sub Central_guardada_que_la_edicion_no_admite_se_avisa_y_la_lista_vuelve_a_la_primera()
        Dim elegida As Object = Nothing
        Dim vistos As List(Of String)
        ' s_208 is shared state. Turning it off makes stored model 9 unsupported here, and Finally
        ' turns it back on even when an assertion fails.
        clsBehavior.s_enable.s_208 = False
        Try
            vistos = EnUI(Sub()
                              Dim f = Principal()
                              clsPBX.setPbxID(9)
                              f.SeleccionarLaCentralInteligenteToolStripMenuItem.PerformClick()
                          End Sub, DialogResult.OK, Con(Of frmCentral)(Sub(g)
                                                                          elegida = g.ListBox1.SelectedItem
                                                                          g.Close()
                                                                      End Sub))
        Finally
            clsBehavior.s_enable.s_208 = True
        End Try
        Assert.Equal("Error de configuración: Archivo de configuración no válido o no soportado por esta versión", vistos(0))
        Assert.Equal("CIO 144", elegida)
        Assert.Equal(9, clsPBX.pbxID)                                           ' cancelado: no cambia
    End Sub

    <Fact>
    Public Sub Barras_de_herramientas_y_estado_se_ocultan_y_el_divisor_se_arrastra()
        Assert.Empty(EnUI(Sub()
                              Dim f = Principal()
                              Dim alto = f.tvTreeView.Height
                              f.mnuViewToolbar.PerformClick()
                              ' Or makes the check fail if either the toolbar is still visible or
                              ' its menu item is still checked.
                              Assert.False(f.tbToolBar.Visible Or f.mnuViewToolbar.Checked)
                              Assert.True(f.tvTreeView.Top >= f.picTitles.Bottom)         ' no tapa los títulos
                              f.mnuViewToolbar.PerformClick()
                              Assert.True(f.tbToolBar.Visible)
                              f.mnuViewStatusBar.PerformClick()
                              Assert.False(f.sbStatusBar.Visible Or f.mnuViewStatusBar.Checked)
                              ' The hidden status bar's height goes to the tree, so a 400-pixel
                              ' tree with a 20-pixel bar becomes 420.
                              Assert.Equal(alto + f.sbStatusBar.Height, f.tvTreeView.Height)
                              f.mnuViewStatusBar.PerformClick()
                              Assert.Equal(alto, f.tvTreeView.Height)

                              Dim x = f.imgSplitter.Left
                              For Each ev In {"OnMouseDown", "OnMouseMove", "OnMouseUp"}
                                  ' The same arguments at x = 150 go to the down, move and up
                                  ' handlers, which drags the splitter 150 pixels right of its
                                  ' left edge.
                                  Evento(f.imgSplitter, ev, New MouseEventArgs(MouseButtons.Left, 1, 150, 10, 0))
                              Next
                              ' If the splitter's left edge was at 200, the tree becomes 350 wide
                              ' and the splitter moves to 350.
                              Assert.Equal(x + 150, f.tvTreeView.Width)
                              Assert.Equal(x + 150, f.imgSplitter.Left)
                              Assert.True(f.ListaPropiedades.Left > f.tvTreeView.Right)
                              ' This call is inside EnUI, so any dialog it raised would fail the
                              ' Assert.Empty.
                              f.relocateComponents()
                          End Sub))
    End Sub

    <Fact>
    Public Sub Acerca_de_muestra_titulo_y_version()
        Dim version = ""
        Dim vistos = EnUI(Sub() Principal().mnuHelpAbout.PerformClick(), Con(Of frmAbout)(Sub(g)
                                                                                              version = g.lblVersion.Text
                                                                                              g.Close()
                                                                                          End Sub))
        Assert.Equal({"Acerca de Programador Callavia: "}, vistos)
        Assert.Equal("Versión 2.8.0", version)
    End Sub

    <Fact>
    Public Sub Cerrar_con_cambios_sin_guardar_pregunta_y_con_No_sigue_abierto()
        Dim vistos = EnUI(Sub()
                              Dim f = Principal()
                              Estado.Modificada = True
                              f.mnuFileClose.PerformClick()
                              Assert.True(f.Visible)
                          End Sub, DialogResult.OK, DialogResult.No)
        Assert.Equal(2, vistos.Count)
        Assert.StartsWith("Programador Callavia: Cuando ingrese nuevamente", vistos(0))
        Assert.Contains("Se realizaron modificaciones" & vbCrLf & "que no fueron guardadas.", vistos(1))
    End Sub

    <Fact>
    Public Sub Complementos_abren_sus_programas_del_sistema()
        ' Each item starts a program by name, and the log holds its command line.
        Assert.Equal("testlibusb-win.exe", Llamada(Function(f) f.VerificadorDeBibliotecasUSBToolStripMenuItem))
        Assert.Equal("cmd /C java -version & pause", Llamada(Function(f) f.VerificadorDePlataformaJAVAToolStripMenuItem))
        Assert.Equal("devmgmt.msc", Llamada(Function(f) f.AdministradorDeDispositivosToolStripMenuItem1))
    End Sub

    <Fact>
    Public Sub Ayuda_abre_la_referencia_rapida_el_panel_de_Java_y_la_informacion_del_sistema()
        ' The help file is passed as a full path in carpeta, which Llamada made the current
        ' directory.
        Assert.Equal("xdg-open " & Path.Combine(carpeta, "SyviZoHelp.chm"), Llamada(Function(f) f.ContenidosonlineToolStripMenuItem))
        Assert.Equal("control javacpl.cpl", Llamada(Function(f) f.PanelDeControlDeJavaToolStripMenuItem))
        Assert.Equal("msinfo32", Llamada(Function(f) f.IToolStripMenuItem))
    End Sub

    <Fact>
    Public Sub PBX_no_valido_en_el_INI_se_avisa_y_se_reescribe_con_1()
        ' The PBX value is not numeric, and InitProgram is called directly rather than through the
        ' main form.
        File.WriteAllText(ini, "[Settings]" & vbCrLf & "Puerto=2" & vbCrLf & "PBX=abc" & vbCrLf & "IPints=0" & vbCrLf)
        Dim vistos = EnUI(Sub() Utiles.InitProgram())
        Assert.Single(vistos)
        Assert.StartsWith("Error de configuración: La configuración de la central en el archivo SyviZo.INI no es válida.", vistos(0))
        ' The model falls back to 1 while the valid port 2 is kept, and only the PBX line is
        ' rewritten.
        Assert.Equal(1, Num_PBX)
        Assert.Equal(2, Num_puerto)
        Assert.Equal({"[Settings]", "Puerto=2", "PBX=1", "IPints=0"}, File.ReadAllLines(ini))
    End Sub

    <Fact>
    Public Sub Tabla_de_modelos_nombre_id_posicion_en_la_lista_y_puerto()
        ' The ids are in the order frmCentral lists them, so i is each id's expected list
        ' position.
        Dim ids = {5, 8, 1, 6, 7, 2, 3, 4, 9, 10}                               ' orden de la lista de frmCentral
        EnUI(Sub()
                 Dim c As New frmCentral
                 For i = 0 To ids.Length - 1
                     clsPBX.setPbxID(ids(i))
                     ' For each listed model, the name and the id convert both ways.
                     Assert.Equal(ids(i), clsPBX.getPBXindex(clsPBX.pbxStringName))
                     Assert.Equal(i, c.getIndexFromPBXid(ids(i)))
                     Assert.Equal(Not {1, 2, 6}.Contains(ids(i)), clsPBX.usbAllowed(ids(i)))   ' serie: Tekna y Selenia
                 Next
                 ' Id 12 is not in the list, so its name is a fallback text and getPBXindex
                 ' returns -1.
                 clsPBX.setPbxID(12)
                 Assert.Equal("Callavia_", clsPBX.pbxStringName)
                 Assert.Equal(-1, clsPBX.getPBXindex(clsPBX.pbxStringName))
                 ' Model 1 is restored for the later tests in the same collection.
                 clsPBX.setPbxID(1)
             End Sub)
    End Sub

End Class
