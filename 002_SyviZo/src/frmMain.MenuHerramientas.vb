' Handles the main form's tree right-click menus and its tools menu. A mouse-up on the tree is
' routed by the first four characters of the visible node key (Clave_nodo_visible), and the
' characters after position 5 give the item index. The second context menu's Opening handler turns
' the selected node into a pre/message pair stored in cms2_pre and cms2_msg. The fetch and send
' items then pass that pair to invokeUSBP, so Opening must run before those clicks. Other handlers
' load factory settings for an extension, or open Windows and Java tools, the help file or web
' pages. Several of them re-check the device license and then rebuild the property panel with
' Mostrar_propiedades and Actualiza_estado.
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ' Eventos para el menú emergente
    Private Sub HandleMouseUp(ByVal Control As Object, ByVal e As MouseEventArgs)

        ' Runs on every mouse-up over the tree and relies on Clave_nodo_visible already naming the
        ' node under the cursor. The key must be at least four characters long, or Substring
        ' throws. The license block below runs for any mouse button. The menu dispatch after it
        ' reacts only to the right button, apart from hiding the tool strip.
        Dim id_pre, nombre_msj As String
        Dim treeName As String
        Dim clave As String

        ' The four-character prefix selects the branch. For example, "intn_7" gives "intn" and
        ' index "7", because the character at position 4 acts as a separator and is skipped.
        treeName = Clave_nodo_visible.Substring(0, 4)

        If Clave_nodo_visible.Length > 5 Then
            clave = Clave_nodo_visible.Substring(5)
        Else
            clave = -1
        End If

        ' The license is checked again on each click of this branch, but the warning dialog
        ' appears only once. pbxSMDeviceLicenseNotified stays True afterwards, so later failures
        ' show only the tool strip message.
        If treeName.Equals("diss") And clsPBX.getPbxID = 4 Then
            clsPBX.pbxSMDeviceLicenseValid = validateDeviceLicense(False)
            If clsPBX.pbxSMDeviceLicenseValid = False Then
                showOnToolStrip("Sistema de preatención no detectado, no está activado por licencia o no es posible comunicarse con el equipo.")
                If Not clsPBX.pbxSMDeviceLicenseNotified Then
                    Dim strMsg As String
                    strMsg = "Sistema de preatención no detectado." & vbCrLf
                    strMsg = strMsg & "El preatendedor no está activado por licencia" & vbCrLf & "o no es posible comunicarse con el equipo." & vbCrLf & vbCrLf
                    strMsg = strMsg & "Utilizar el Administrador de licencias para" & vbCrLf & "ingresar un código de licencia válido, y" & vbCrLf
                    strMsg = strMsg & "verificar la comunicación con el equipo." & vbCrLf
                    MessageBox.Show(strMsg, "Sistema de preatención", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    clsPBX.pbxSMDeviceLicenseNotified = True
                End If
            End If
            ' Runs whether or not the license is valid, so the property panel and status always
            ' match the current license state.
            Mostrar_propiedades(Clave_nodo_visible)
            Actualiza_estado()
        End If

        ' Only one branch runs. A right click on the central node opens the model selection; on
        ' the extensions root it asks the user to pick a single extension, adding the text to
        ' Label2 in red.
        If treeName.Equals("cent") And e.Button() = Windows.Forms.MouseButtons.Right Then
            nxSelectPBX()
        ElseIf treeName.Equals("ints") And e.Button() = Windows.Forms.MouseButtons.Right Then
            showOnToolStrip("Seleccione un interno")
            Label2.Text &= vbCrLf & vbCrLf & "Seleccione un interno, para obtener el menú."
            Label2.ForeColor = Color.Red
        ElseIf (treeName.Equals("diss") Or treeName.Equals("anun")) And e.Button() = Windows.Forms.MouseButtons.Right Then
            If (clsPBX.pbxID = clsPBX.ID.AVIU_208) Then
                ContextMenuStrip2.Show(CType(Control, Control), New Point(e.X, e.Y))
            End If
        ElseIf treeName.Equals("disa") And e.Button() = Windows.Forms.MouseButtons.Right Then
            If (clsPBX.pbxID = clsPBX.ID.AVIU_208) Then
                ContextMenuStrip2.Show(CType(Control, Control), New Point(e.X, e.Y))
            End If
        Else
            ' Clicking an extension or message node with any button clears the tool strip hint
            ' left by the other branches.
            If treeName.Equals("intn") Then
                hideToolStrip()
            End If
            If treeName.Equals("intn") And e.Button = Windows.Forms.MouseButtons.Right Then
                ContextMenuStrip1.Show(CType(Control, Control), New Point(e.X, e.Y))
            End If
            If treeName.Equals("msje") Then
                hideToolStrip()
            End If
            If treeName.Equals("msje") And e.Button = Windows.Forms.MouseButtons.Right Then
                ' The message is found in two steps: the parent tag selects the DISA entry, and
                ' the full node key selects the message inside that entry's colMsjs collection.
                id_pre = getParentTag(Clave_nodo_visible)
                nombre_msj = Central.DISAs.Item(id_pre).colMsjs.Item(Clave_nodo_visible).Nombre
                If (clsPBX.pbxID = clsPBX.ID.AVIU_208) Then
                    ContextMenuStrip2.Show(CType(Control, Control), New Point(e.X, e.Y))
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Passes the tree itself as the control, so the context menus open at the click point relative
    ''' to the tree.
    ''' </summary>
    Private Sub tvTreeView_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvTreeView.MouseUp
        HandleMouseUp(Me.tvTreeView, e)
    End Sub

    ''' <summary>
    ''' Returns the part of the node key after position 5 as text. For example, "intn_12" gives
    ''' "12", while a key of five characters or fewer, such as "cent", gives "-1". Callers convert
    ''' the result with Convert.ToInt32.
    ''' </summary>
    Public Function getSelectedNodeIndex() As String
        getSelectedNodeIndex = ""
        Dim clave As String

        If Clave_nodo_visible.Length > 5 Then
            clave = Clave_nodo_visible.Substring(5)
        Else
            clave = "-1"
        End If

        getSelectedNodeIndex = clave
    End Function

    Public Function getSelectedNode() As String
        getSelectedNode = Me.Clave_nodo_visible
    End Function

    Private Sub CopiarConfiguraciónToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopiarConfiguraciónToolStripMenuItem.Click
        frmContextInterno.ShowDialog()
    End Sub

    ''' <summary>
    ''' Resets one extension to factory settings after the user confirms. The node index is what
    ''' gets loaded; the number shown to the user is the index plus clsPrimerInterno. For example,
    ''' index 3 with a first extension of 200 is displayed as 203.
    ''' </summary>
    Private Sub CargarConfigFábricaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CargarConfigFábricaToolStripMenuItem.Click
        Dim indice As Integer
        Dim res As Integer
        Dim NroDe As Short = 0
        Dim clave As String = getSelectedNodeIndex()
        Dim clave2 As String = ""
        indice = 0
        Dim ch As String = ""

        ' Converts the index text to a number. If the node key had no index, the default "-1"
        ' becomes -1 here.
        NroDe = CShort(Convert.ToInt32(clave))
        clave2 = (NroDe + clsPBX.clsPrimerInterno).ToString

        res = MessageBox.Show("Confirmar esta operación para cargar" & vbCrLf & "la configuración de fábrica al interno " & clave2 & ".", "Programador Callavia", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)

        If res = Windows.Forms.DialogResult.OK Then
            indice = NroDe
            ' Loads the factory configuration first and then refreshes the list view row for the
            ' same node, so the row shows the newly loaded values.
            cargaConfInterno(indice)
            updateInfoOnListView(Me.getSelectedNode)
            ch = "La configuración de fábrica" & vbCrLf & "ha sido cargada al interno " & clave2 & "."
            MessageBox.Show(ch, "Programador Callavia", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    Private Sub MostrarNúmerosFlexiblesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MostrarNúmerosFlexiblesToolStripMenuItem.Click

        ' Shows the flexible numbering with True and then runs validation. The Validar handler
        ' below does the same with False.
        showFlexibles(True)
        validateSettings()

    End Sub

    Private Sub AdministradorDeDispositivosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Starts a Java jar through openWithStartInfo. The process-wide current directory is first set
    ''' to clsBehavior.appPath, since the jar is given by a relative name. That directory change
    ''' stays in effect after this method returns.
    ''' </summary>
    Private Sub DebugOpenWithStartInfo(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim progName, progArgs As String
        Dim progPath As String = My.Application.Info.DirectoryPath
        progName = "javaw"
        progArgs = "-jar SyviZoUSB.jar"
        Environment.CurrentDirectory = clsBehavior.appPath
        Dim fullPath As String = Environment.CurrentDirectory
        openWithStartInfo(progName, progArgs, "")

    End Sub

    Private Sub PanelDeControlDeJavaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PanelDeControlDeJavaToolStripMenuItem.Click
        ' Mostrar el panel de control de código Java.

        Dim constTimeout As Integer = 60000
        Dim constWaitStyle As Boolean = False
        Dim constWinStyle As Short = 1
        Dim cad_cmd As String

        ' Opens the Java control panel applet through the Windows control command. Shell is not
        ' told to wait, so the timeout has no effect and the form is maximized and repainted right
        ' away.
        cad_cmd = "control javacpl.cpl"
        Try
            ' A style value of 1 is AppWinStyle.NormalFocus, which opens the launched window
            ' normally and gives it focus.
            Shell(cad_cmd, constWinStyle, constWaitStyle, constTimeout)
            Me.WindowState = FormWindowState.Maximized
            Me.Refresh()
        Catch ex As Exception
            clsBehavior.caught(3, 3, ex, 5)
        End Try

    End Sub

    Private Sub frmMain_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus

    End Sub

    Private Sub ValidarConfiguraciónToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ValidarConfiguraciónToolStripMenuItem.Click
        showFlexibles(False)
        validateSettings()
    End Sub

    Private Sub AdministradorDeLicenciasToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TeknainfoOnlineToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub SeleniainfoOnline()
        System.Diagnostics.Process.Start("http://www.pbx-vendor.example/centrales/selenia824.shtml")
    End Sub
    Private Sub AviuinnformaciónOnlineToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub HelpDesksoporteOnlineToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpDesksoporteOnlineToolStripMenuItem.Click
        System.Diagnostics.Process.Start("http://www.pbx-vendor.example/soporte/login.php")
    End Sub

    Private Sub IToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IToolStripMenuItem.Click
        ' Mostrar la información del sistema.

        Dim constTimeout As Integer = 60000
        Dim constWaitStyle As Boolean = False
        Dim constWinStyle As Short = 1
        Dim prog_cmd As String
        Dim arg_cmd As String
        prog_cmd = "msinfo32"
        arg_cmd = ""
        Try
            ' Opens Windows System Information without waiting for it. Launch errors go to
            ' clsBehavior.caught.
            System.Diagnostics.Process.Start(prog_cmd, arg_cmd)
        Catch ex As Exception
            clsBehavior.caught(3, 3, ex, 5)
        End Try

    End Sub

    ''' <summary>
    ''' Runs each time the pre-attendant menu opens. It sets cms2_pre and cms2_msg from the selected
    ''' node; the fetch and send items read these fields later, so they always describe the node
    ''' that was selected when the menu opened. The label box shows which target the user is about
    ''' to act on.
    ''' </summary>
    Private Sub ContextMenuStrip2_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip2.Opening
        Dim strTreeV As String
        Dim nombre_preat As String = ""
        strTreeV = Clave_nodo_visible.Substring(0, 4)
        Dim NroDe As Short = 0
        Dim clave As String = getSelectedNodeIndex()
        Dim clave2 As String = ""
        Dim NroPre As Short = 0
        Dim NroMsg As Short = 0

        ' The announcer maps to pre 0, message 1, and the pre-attendant root maps to pre 0,
        ' message 0.
        If strTreeV.Equals("anun") Then
            NroPre = 0
            NroMsg = 1
            cms2_pre = NroPre
            cms2_msg = NroMsg
            NroDe = CShort(Convert.ToInt32(clave))
            clave2 = " Anunciador"
            ToolStripTextBox2.Text = clave2
        End If

        If strTreeV.Equals("diss") Then
            NroPre = 0
            NroMsg = 0
            cms2_pre = NroPre
            cms2_msg = NroMsg
            NroDe = CShort(Convert.ToInt32(clave))
            clave2 = " Preatendedores"
            ToolStripTextBox2.Text = clave2
        End If

        If strTreeV.Equals("disa") Then
            ' Each DISA node is numbered from 1, so a node key "disa_2" gives pre 3 and the label
            ' " P3: ".
            NroPre = 1 + Convert.ToInt16(clave)
            NroMsg = 0
            cms2_pre = NroPre
            cms2_msg = NroMsg
            NroDe = CShort(Convert.ToInt32(clave))
            clave2 = " P" & NroPre.ToString & ": " & nombre_preat
            ToolStripTextBox2.Text = clave2
        End If

        If strTreeV.Equals("msje") Then

            Dim id_pre As String
            Dim nombre_msj As String
            id_pre = getParentTag(Clave_nodo_visible)
            nombre_msj = Central.DISAs.Item(id_pre).colMsjs.Item(Me.Clave_nodo_visible).Nombre
            ' Reads one character after the parent tag's separator, so the parent's index must be
            ' a single digit. For example, a parent tag "disa_0" gives pre 1.
            NroPre = 1 + Convert.ToInt16(id_pre.Substring(5, 1))
            ' The message number is taken from characters 9 and 10 of the message name. The name
            ' must be at least 11 characters long, with digits there, or the conversion throws.
            NroMsg = Convert.ToInt16(nombre_msj.Substring(9, 2))
            cms2_pre = NroPre
            cms2_msg = NroMsg
            NroDe = CShort(Convert.ToInt32(clave))
            clave2 = " P" & NroPre.ToString & ": " & nombre_msj
            ToolStripTextBox2.Text = clave2
        End If

    End Sub

    ''' <summary>
    ''' Operation code 0 fetches content and 1 (in the send handler) sends it, both for the pair
    ''' chosen when the menu opened.
    ''' </summary>
    Private Sub TraerContenidoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TraerContenidoToolStripMenuItem.Click
        usbPreatInterface(0, cms2_pre, cms2_msg)
    End Sub

    Private Sub EnviarContenidoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnviarContenidoToolStripMenuItem.Click
        usbPreatInterface(1, cms2_pre, cms2_msg)
    End Sub

    Private Function usbPreatInterface(ByVal c As Integer, ByVal p As Integer, ByVal m As Integer) As Boolean
        Dim msg As String
        Dim res As Boolean = False
        ' Builds a trace string of the operation, pre and message values, then passes the same
        ' three values to invokeUSBP as Short.
        msg = "usb_preat_interface" & vbCrLf & "| c:" & c & "| p:" & p & "| m:" & m & "|"
        invokeUSBP(CShort(c), CShort(p), CShort(m))
        Return res
    End Function

    Private Sub mnuView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuView.Click

    End Sub

    ' Funciones utilizadas en el menu
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        Me.ToolStrip1.Visible = False
    End Sub

    ''' <summary>
    ''' Shows the flexible extension table without running validation, unlike the Mostrar handler.
    ''' </summary>
    Private Sub TablaDeInternosbaseflexibleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TablaDeInternosbaseflexibleToolStripMenuItem.Click
        Dim res As String = ""
        res = showFlexibles(True)
    End Sub

    Private Sub AdministradorDeDispositivosToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AdministradorDeDispositivosToolStripMenuItem1.Click

        Dim cad_cmd As String
        Dim constTimeout As Integer = 60000
        Dim constWaitStyle As Boolean = True
        Dim constWinStyle As Short = 1  ' vbNormalFocus
        cad_cmd = "devmgmt.msc"

        ' Abrir el administrador de dispositivos

        System.Diagnostics.Process.Start(cad_cmd)
        Me.WindowState = FormWindowState.Maximized
        Me.Refresh()
    End Sub

    Private Sub AdministradorDeLicenciasToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AdministradorDeLicenciasToolStripMenuItem1.Click
        ' Opens the license module (invokeUSBModule with 4). When it returns, the property panel
        ' and status are rebuilt for the current node, so any license change is shown.
        showProgressBar()
        Me.Enabled = True
        invokeUSBModule(4)
        Me.Show()

        Mostrar_propiedades(Clave_nodo_visible)
        Actualiza_estado()
        hideProgressBar()
        Me.Enabled = True
        Me.Show()
    End Sub

    Private Sub VerificadorDeBibliotecasUSBToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VerificadorDeBibliotecasUSBToolStripMenuItem.Click
        invokePlugin()
    End Sub

    ' Selecciona el nodo de central y lanza el menu emergente de propiedades de central
    Private Function setSelectedNodeOnTree() As Boolean
        ' Selects the second child of the root node and sends it a synthetic single left click
        ' through the normal node-click handler, so the same property display runs as for a user
        ' click. The root node must have at least two children.
        setSelectedNodeOnTree = False

        Me.tvTreeView.SelectedNode = Me.tvTreeView.Nodes(0).Nodes(1)
        Dim Myargs As New TreeNodeMouseClickEventArgs(Me.tvTreeView.SelectedNode, MouseButtons.Left, 1, 0, 0)
        Me.tvtreeview_NodeClick(Me.tvTreeView.SelectedNode, Myargs)
    End Function

    Private Sub InformaciónSobreGruposToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InformaciónSobreGruposToolStripMenuItem.Click
        ' Group information is offered only for these five models; any other model gets a warning
        ' instead.
        If clsPBX.pbxID = clsPBX.ID.CIO_160 Or clsPBX.pbxID = clsPBX.ID.TKX_ID Or clsPBX.pbxID = clsPBX.ID.CIO_64 Or clsPBX.pbxID = clsPBX.ID.SLX_824 Or clsPBX.pbxID = clsPBX.ID.CIO_PPT Then
            frmInfo.TextBox1.Text = getGroupInfo(True)
            frmInfo.ShowDialog()
        Else
            MessageBox.Show("Opción no disponible para esta central", "Programador Callavia", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    Private Sub tabPropiedades_BeforeClick(ByVal sender As System.Object, ByVal e As AxMSComctlLib.ITabStripEvents_BeforeClickEvent) Handles tabPropiedades.BeforeClick

    End Sub

    Private Sub VerificadorDePlataformaJAVAToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VerificadorDePlataformaJAVAToolStripMenuItem.Click
        ' Runs "java -version" in a console. The "& pause" keeps the window open so the user can
        ' read the version.
        System.Diagnostics.Process.Start("cmd", "/C java -version & pause")
    End Sub

    Private Sub mnucentralCP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub mnucentralSep3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub EquipoInfoOnlineToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EquipoInfoOnlineToolStripMenuItem.Click
        Dim WebURL As String = ""

        ' Picks the product page for the current model. TKX_ID and CIO_160 share one page, and
        ' unknown models fall back to the general product list.
        Select Case clsPBX.pbxID
            Case clsPBX.ID.TEKNA_1296, clsPBX.ID.TEKNA_1248
                WebURL = "http://www.pbx-vendor.example/centrales/tekna.shtml"
            Case clsPBX.ID.SELENIA_824
                WebURL = "http://www.pbx-vendor.example/centrales/selenia824.shtml"
            Case clsPBX.ID.AVIU_412
                WebURL = "http://www.pbx-vendor.example/producto/aviu-4-12/"
            Case clsPBX.ID.AVIU_208
                WebURL = "http://www.pbx-vendor.example/producto/aviu-2-8/"
            Case clsPBX.ID.TKX_ID
                WebURL = "http://www.pbx-vendor.example/producto/cio-144/"
            Case clsPBX.ID.CIO_64
                WebURL = "http://www.pbx-vendor.example/producto/cio-64/"
            Case clsPBX.ID.SLX_824
                WebURL = "http://www.pbx-vendor.example/productos/slx-24/"
            Case clsPBX.ID.CIO_PPT
                WebURL = "http://www.pbx-vendor.example/producto/passport-144/"
            Case clsPBX.ID.AVIU_PPT
                WebURL = "http://www.pbx-vendor.example/producto/passport-12/"
            Case clsPBX.ID.CIO_160
                WebURL = "http://www.pbx-vendor.example/producto/cio-144/"
            Case Else
                ' Enlazo a la pag. principal de productos.
                WebURL = "http://www.pbx-vendor.example/productos/"
        End Select

        System.Diagnostics.Process.Start(WebURL)
    End Sub

    Private Sub TerminalDeConsultaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TerminalDeConsultaToolStripMenuItem.Click
        System.Diagnostics.Process.Start("http://www.pbx-vendor.example/soporte/wtc2")
    End Sub

    ' Abrir el administrador de programación remota.
    Private Sub AdministradorDeProToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AdministradorDeProToolStripMenuItem.Click

        Dim constTimeout As Integer = 30000
        Dim constWaitStyle As Boolean = True
        Dim constWinStyle As Short = 1
        Dim cad_cmd As String
        cad_cmd = ""

        ' Verificar el tipo de central; si no admite el programador remoto se cancela la operación.
        Select Case clsPBX.pbxID
            ' The remote programming tool is launched with argument "1" for these four models and
            ' without it for the three older models. Any other model is refused before a process
            ' is started.
            Case clsPBX.ID.TKX_ID, clsPBX.ID.SLX_824, clsPBX.ID.CIO_64, clsPBX.ID.CIO_160
                cad_cmd = "javaw -jar BelmeRix.jar 1"
            Case clsPBX.ID.TEKNA_1296, clsPBX.ID.SELENIA_824, clsPBX.ID.TEKNA_1248
                cad_cmd = "javaw -jar BelmeRix.jar"
            Case Else
                MessageBox.Show("Opción no disponible" & vbCrLf & "para la central seleccionada." & vbCrLf, "Administrador de programación remota", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
        End Select
        ' Updates the progress display and processes pending events, so the label is painted
        ' before the blocking Shell call below.
        updateUSBInfoOnProgress("Administrador de programación", "TCP/IP")
        My.Application.DoEvents()

        ' Abrir herramienta de administracion de programación remota

        Shell(cad_cmd, constWinStyle, constWaitStyle, constTimeout)

        ' Shell waits for the tool to exit, or up to 30000 ms, before this runs. The form state is
        ' then refreshed, and the progress bar hidden and the form re-enabled, only after that
        ' wait.
        Actualiza_estado()
        hideProgressBar()
        Me.Enabled = True
        Me.Show()

    End Sub

    Private Sub ContenidosonlineToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContenidosonlineToolStripMenuItem.Click
        ' Mostrar Help del Programador Callavia
        Dim appPath As String = My.Application.Info.DirectoryPath
        Dim hfName As String = appPath & "\SyviZoHelp.chm"
        Dim res As Integer

        ' Errors from the help call are caught inline and shown to the user as a message instead
        ' of being thrown.
        On Error Resume Next
        ' Opens the table of contents of the help file in the application directory, with this
        ' form's window handle as the owner.
        res = htmlhelp(Me.Handle.ToInt32, hfName, HH_DISPLAY_TOC, 0)
        If Err.Number <> 0 Then
            MsgBox(Err.Description)
        End If
    End Sub

    Private Sub AdministradorDeMensajesPREATToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AdministradorDeMensajesPREATToolStripMenuItem.Click
        ' Verificar que el preatendedor este habilitado ...
        clsPBX.pbxSMDeviceLicenseValid = validateDeviceLicense(False)
        ' The license is checked again on every click. The message manager opens with pre 0 and
        ' message 0 only when the license is valid, but the panel is refreshed in both cases.
        If clsPBX.pbxSMDeviceLicenseValid = True Then
            invokeUSBP(0, 0, 0)
        Else
            MessageBox.Show("El sistema de preatención está deshabilitado." & vbCrLf & vbCrLf & "Utilizar el Administrador de licencias para" & vbCrLf & "ingresar un código de licencia válido." & vbCrLf, "Sistema de preatención", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
        Mostrar_propiedades(Clave_nodo_visible)
        Actualiza_estado()
        hideProgressBar()
        Me.Enabled = True
        Me.Show()
    End Sub

    Private Sub frmMain_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp

    End Sub

    Private Sub HerramientaParaNumeraciónFlexibleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HerramientaParaNumeraciónFlexibleToolStripMenuItem.Click
        ' Both flexible numbering menu items open the same modal dialog.
        frmFlexTool.ShowDialog()
    End Sub

    Private Sub HerramientaParaNumeraciónFlexibleToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HerramientaParaNumeraciónFlexibleToolStripMenuItem1.Click
        frmFlexTool.ShowDialog()
    End Sub

    Private Sub InstalaciónDeSoftwareToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InstalaciónDeSoftwareToolStripMenuItem.Click
        ' Each of these support items opens its web page with the default browser.
        System.Diagnostics.Process.Start("http://www.pbx-vendor.example/soporte/soft/platform/sftinst01.htm")
    End Sub

    Private Sub InstalaciónDeDriversToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InstalaciónDeDriversToolStripMenuItem.Click
        System.Diagnostics.Process.Start("http://www.pbx-vendor.example/soporte/soft/drivers/sftdrv01.htm")
    End Sub

    Private Sub DetecciónYCorrecciónDeFallasToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DetecciónYCorrecciónDeFallasToolStripMenuItem.Click
        System.Diagnostics.Process.Start("http://www.pbx-vendor.example/soporte/soft/nxprg/helpsite/source/nxprg92.htm")
    End Sub
End Class
