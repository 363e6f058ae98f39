' Partial form code that builds text reports from the loaded exchange programming, routes toolbar
' and menu clicks, and shows or hides menu entries for the selected exchange model. Port numbers
' are read from the shared byte buffer mem through getValueFromMem and then checked by
' validateVMPorts. showFlexibles and getGroupInfo walk Central's extensions and hunt groups to
' build column tables. Both write their entry count into the shared arrayBaseMax, so it holds the
' count from whichever report ran last. The model switches (clsPBX.pbxID, Num_PBX) and the
' clsBehavior flags decide the column counts, the separator point and which license and message
' managers are enabled.
Option Strict Off
Option Explicit On
Imports Microsoft.Win32
Imports AxMSCommLib
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Menu entries that controlAIOMenuItems shows or hides together, depending on whether the
    ''' selected exchange supports them.
    ''' </summary>
    Public WithEvents mnucentralTAI As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnucentralEAI As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnucentralSep4 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnucentralTCMIO As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnucentralECMIO As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnucentralSep2 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Toolbar buttons that controlAIOMenuItems enables or disables as a group; their clicks are
    ''' also routed through tbToolBar_ButtonClick by Tag.
    ''' </summary>
    Public WithEvents _tbToolBar_Button9 As System.Windows.Forms.ToolStripButton
    Public WithEvents _tbToolBar_Button10 As System.Windows.Forms.ToolStripButton
    Public WithEvents _tbToolBar_Button12 As System.Windows.Forms.ToolStripButton
    Public WithEvents _tbToolBar_Button13 As System.Windows.Forms.ToolStripButton

    ''' <summary>
    ''' Returns only warning text, or an empty string when nothing is wrong. It reads four
    ''' consecutive 16-bit words starting at clsINI_VM_PORTS, one per voicemail port slot. Each port
    ''' is then checked for day (column 0) and night (column 1) incoming-call settings.
    ''' </summary>
    Function validateVMPorts() As String

        Dim reportstr As String = ""
        Dim warningstr As String = ""
        Dim address As Integer
        Dim port01 As Integer = -1
        Dim port02 As Integer = -1
        Dim port03 As Integer = -1
        Dim port04 As Integer = -1

        address = getValueFromMem(clsPBX.clsINI_VM_PORTS)
        ' A word of 255 or more leaves the port at -1 and is treated as not configured. Example:
        ' bytes FF 00 give 255, which is not below &HFF, so the slot stays -1. Bytes 03 00 give
        ' port 3.
        If address < &HFFS Then
            port01 = address
        End If

        address = getValueFromMem(clsPBX.clsINI_VM_PORTS + 1)
        If address < &HFFS Then
            port02 = address
        End If

        address = getValueFromMem(clsPBX.clsINI_VM_PORTS + 2)
        If address < &HFFS Then
            port03 = address
        End If

        address = getValueFromMem(clsPBX.clsINI_VM_PORTS + 3)
        If address < &HFFS Then
            port04 = address
        End If

        ' Each line is "port|day|night", built from the same getVMPortData lookups that the
        ' warnings below repeat.
        reportstr = reportstr & port01.ToString & "|" & getVMPortData(port01, 0) & "|" & getVMPortData(port01, 1) & vbNewLine
        reportstr = reportstr & port02.ToString & "|" & getVMPortData(port02, 0) & "|" & getVMPortData(port02, 1) & vbNewLine
        reportstr = reportstr & port03.ToString & "|" & getVMPortData(port03, 0) & "|" & getVMPortData(port03, 1) & vbNewLine
        reportstr = reportstr & port04.ToString & "|" & getVMPortData(port04, 0) & "|" & getVMPortData(port04, 1) & vbNewLine

        ' The setting is compared as a character code: anything above Asc("0") (48) counts as
        ' incoming calls configured. The shown extension is the port plus PrimerInterno. Example:
        ' port 3 with PrimerInterno 200 is reported as 203.
        If getVMPortData(port01, 0) > Asc("0") Then
            warningstr = warningstr & "El puerto de VoiceMail " & (port01 + PrimerInterno).ToString & " tiene configurada llamadas entrantes en diurno." & vbNewLine
        End If
        If getVMPortData(port01, 1) > Asc("0") Then
            warningstr = warningstr & "El puerto de VoiceMail " & (port01 + PrimerInterno).ToString & " tiene configurada llamadas entrantes en nocturno." & vbNewLine
        End If

        If getVMPortData(port02, 0) > Asc("0") Then
            warningstr = warningstr & "El puerto de VoiceMail " & (port02 + PrimerInterno).ToString & " tiene configurada llamadas entrantes en diurno." & vbNewLine
        End If
        If getVMPortData(port02, 1) > Asc("0") Then
            warningstr = warningstr & "El puerto de VoiceMail " & (port02 + PrimerInterno).ToString & " tiene configurada llamadas entrantes en nocturno." & vbNewLine
        End If

        If getVMPortData(port03, 0) > Asc("0") Then
            warningstr = warningstr & "El puerto de VoiceMail " & (port03 + PrimerInterno).ToString & " tiene configurada llamadas entrantes en diurno." & vbNewLine
        End If
        If getVMPortData(port03, 1) > Asc("0") Then
            warningstr = warningstr & "El puerto de VoiceMail " & (port03 + PrimerInterno).ToString & " tiene configurada llamadas entrantes en nocturno." & vbNewLine
        End If

        If getVMPortData(port04, 0) > Asc("0") Then
            warningstr = warningstr & "El puerto de VoiceMail " & (port04 + PrimerInterno).ToString & " tiene configurada llamadas entrantes en diurno." & vbNewLine
        End If
        If getVMPortData(port04, 1) > Asc("0") Then
            warningstr = warningstr & "El puerto de VoiceMail " & (port04 + PrimerInterno).ToString & " tiene configurada llamadas entrantes en nocturno." & vbNewLine
        End If

        ' When pre-attendance is handled by voicemail, the first slot must hold a port. Only
        ' port01 is checked for this.
        If Module1.PreatByVoiceMail AndAlso port01 < 0 Then
            warningstr = warningstr & "Falta configurar un puerto de VoiceMail" & vbNewLine
        End If

        ' The mode footer is appended only when at least one warning exists, so a clean
        ' configuration still returns an empty string.
        If warningstr <> "" Then
            If Module1.PreatByVoiceMail Then
                warningstr = warningstr & "Modo de preatención: controlado por VoiceMail"
            Else
                warningstr = warningstr & "Modo de preatención: controlado por la central"
            End If
        End If

        Return warningstr

    End Function

    ''' <summary>
    ''' Reads one byte per position, for layouts that store one byte per item, and widens it to
    ''' Integer.
    ''' </summary>
    Function getByteFromMem(ByVal pos_mem As Short) As Integer
        'conversor adaptado a arquitectura (1byte x pto)
        Dim valor As Byte

        valor = mem(pos_mem)
        Return valor
    End Function

    ''' <summary>
    ''' Reads a little-endian 16-bit value at byte offset 2*pos_mem. Example: mem(2*pos)=&amp;H34
    ''' and mem(2*pos+1)=&amp;H12 give &amp;H34 + &amp;H12*256 = 4660. An offset outside mem raises
    ''' the array's index exception.
    ''' </summary>
    Function getValueFromMem(ByVal pos_mem As Short) As Integer
        'conversor adaptado a arquitectura (2bytes x pto)
        Dim byte1, byte2 As Byte
        Dim valor As Integer

        byte1 = mem(2 * pos_mem)
        byte2 = mem(2 * pos_mem + 1)

        valor = CInt(byte1) + CInt(byte2) * 256

        Return valor
    End Function

    ''' <summary>
    ''' Returns True only when the running count i exactly equals the per-model break point: 144 for
    ''' TKX_ID, 64 for CIO_64 or 24 for SLX_824. Other models never get a separator.
    ''' </summary>
    Public Function insertSeparator(ByVal i As Integer, ByVal colbyrow As Integer) As Boolean
        insertSeparator = False
        Select Case clsPBX.pbxID
            Case clsPBX.ID.TKX_ID
                If i = 144 Then insertSeparator = True
            Case clsPBX.ID.CIO_64
                If i = 64 Then insertSeparator = True
            Case clsPBX.ID.SLX_824
                If i = 24 Then insertSeparator = True
            Case Else
                insertSeparator = False
        End Select
    End Function

    ''' <summary>
    ''' Builds a "base [flexible]" table of every extension in Central.Internos and shows it when
    ''' show is True. It also fills the shared arrayBase and arrayFlex by position and sets
    ''' arrayBaseMax to the number of entries written.
    ''' </summary>
    Function showFlexibles(ByVal show As Boolean) As String
        'devuelve internos y flexibles de una central
        Dim i, colbyrow As Integer
        Dim str, str2, lastline As String
        Dim reportstr As String = ""
        Dim interno As clsInterno
        str = ""
        i = 0
        colbyrow = 0
        Dim base, flex As String
        base = "" : flex = "" : Dim separador_puesto As Boolean = False
        str = "Esta tabla presenta la información, para " & clsPBX.getFullName(clsPBX.pbxID) & "," & vbNewLine & _
                   "en formato: base [flexible]." & vbNewLine & vbNewLine
        ' Columns per row: 6 for TKX_ID and CIO_PPT, 5 for CIO_160, and 4 otherwise. Example: with
        ' 4 columns, a line break follows the 4th, 8th, 12th... entry.
        Dim col_per_row As Integer = 4
        If clsPBX.pbxID = clsPBX.ID.TKX_ID Or clsPBX.pbxID = clsPBX.ID.CIO_PPT Then
            col_per_row = 6
        End If
        If clsPBX.pbxID = clsPBX.ID.CIO_160 Then
            col_per_row = 5
        End If
        If clsPBX.pbxID = clsPBX.ID.CIO_64 Then
            col_per_row = 4
        End If
        For Each interno In Central.Internos
            ' The base number is taken from Nombre after its first six characters. Integer.Parse
            ' below throws if that remainder is not numeric, and Substring throws if Nombre is
            ' shorter than six characters.
            base = Trim(interno.Nombre.Substring(6))
            ' The flexible number is looked up by zero-based key, hence Miclave_num - 1.
            flex = de_num_int_a_flex(CShort(interno.Miclave_num - 1))

            arrayBase(i) = Integer.Parse(base)
            arrayFlex(i) = Integer.Parse(flex)

            ' A flexible starting with "151515" is blanked only in the displayed text. arrayFlex
            ' has already received the parsed value.
            If flex.StartsWith("151515") Then
                flex = Space(6)
            End If


            str = str & base & " [" & flex & "]" & "      "
            i = i + 1
            ' i is incremented before this test, so the break comes after the entry that completes
            ' a row.
            If (i Mod col_per_row = 0) Then
                colbyrow = colbyrow + 1
                str = str & vbNewLine
            End If
            ' The extra blank line is added at most once (separador_puesto). Without IP functions the loop
            ' stops at the break point, so the listing and the count cover only the extensions
            ' before it.
            If insertSeparator(i, col_per_row) And Not separador_puesto Then
                str = str & vbNewLine
                separador_puesto = True
                If Not clsBehavior.s_enable.s_ip_functions Then Exit For
            End If
        Next

        ' arrayBaseMax is shared with getGroupInfo, which overwrites it with a group count.
        arrayBaseMax = i

        lastline = vbNewLine & vbNewLine & "Sistema PBX: " & arrayBaseMax.ToString & " internos." & vbNewLine
        str2 = "Al aceptar, esta información estará disponible en el clipboard."
        ' The clipboard gets the table and the count line but not the clipboard notice shown in
        ' the dialog.
        If show Then
            MessageBox.Show(str & lastline & str2, "Programador Telvora", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Clipboard.SetText(str & lastline)
        End If
        reportstr = str & lastline
        Return reportstr

    End Function

    ''' <summary>
    ''' Builds a "group [member, ..., member]" table for every hunt group and shows it when show is
    ''' True. It overwrites the shared arrayBaseMax with the group count.
    ''' </summary>
    Function getGroupInfo(ByVal show As Boolean) As String
        Dim Grupo As clsGrupoAt
        Dim str, str2, miembros As String
        Dim reportstr As String = ""
        str = ""
        str2 = ""
        Dim i As Integer
        Dim colbyrow As Integer = 0
        Dim miembro As Integer = 1
        Dim nameGrp, numStr As String
        Dim col_per_row As Integer = 4
        numStr = ""
        str = "Esta tabla presenta la información, para " & clsPBX.getFullName(clsPBX.pbxID) & "," & vbNewLine & _
                   "en formato: grupo de atención [base,...,base]." & vbNewLine & vbNewLine
        ' For these models the table is one group per line. Other models put four groups on a
        ' line.
        If clsPBX.pbxID = clsPBX.ID.CIO_160 Or clsPBX.pbxID = clsPBX.ID.TKX_ID Or clsPBX.pbxID = clsPBX.ID.CIO_64 Or clsPBX.pbxID = clsPBX.ID.SLX_824 Or clsPBX.pbxID = clsPBX.ID.CIO_PPT Then
            col_per_row = 1
        End If
        For Each Grupo In Central.Grupos_de_at
            nameGrp = Grupo.Nombre.Substring(6)
            ' MostrarPropiedades is called on the property list for each group before its members
            ' are read through calcular_propiedad.
            Grupo.MostrarPropiedades(ListaPropiedades)
            miembros = ""
            ' Members 1 to 12 are always listed. Unassigned slots are shown as "NA", and every
            ' member, including the last, is followed by ", ".
            For miembro = 1 To 12
                If (Grupo.calcular_propiedad(miembro).Equals("No asignada")) Then
                    numStr = "NA"
                Else
                    numStr = Grupo.calcular_propiedad(miembro)
                End If
                miembros = miembros & numStr & ", "
            Next
            str = str & nameGrp & " [" & miembros & "]"
            i = i + 1
            If (i Mod col_per_row = 0) Then
                colbyrow = colbyrow + 1
                str = str & vbNewLine
            End If
        Next

        arrayBaseMax = i
        str2 = vbNewLine & vbNewLine & "Sistema PBX: " & arrayBaseMax.ToString & " grupos."

        ' Called after the loop, once the property list has been used for every group.
        setSelectedNodeOnTree()

        If show Then
            MessageBox.Show(str & str2, "Programador Telvora", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        reportstr = str & str2
        Return reportstr
    End Function

    ''' <summary>
    ''' Acts as a click on the tree's "cent" node with no mouse button, then refreshes the flexible
    ''' view and the status display.
    ''' </summary>
    Public Sub Click_central()
        tvtreeview_NodeClick(Me.tvTreeView, New System.Windows.Forms.TreeNodeMouseClickEventArgs(Me.tvTreeView.Nodes("cent"), MouseButtons.None, 0, 0, 0))
        muestra_flexibles()
        Actualiza_estado()

    End Sub
    ''' <summary>
    ''' Handles every toolbar button, choosing the action from the button's Tag string rather than
    ''' from which control raised the event.
    ''' </summary>
    Private Sub tbToolBar_ButtonClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _tbToolBar_Button5.Click, _tbToolBar_Button4.Click, _tbToolBar_Button13.Click, _tbToolBar_Button12.Click, _tbToolBar_Button10.Click, _tbToolBar_Button6.Click, _tbToolBar_Button7.Click, _tbToolBar_Button8.Click, _tbToolBar_Button9.Click, _tbToolBar_Button11.Click, _tbToolBar_Button1.Click, _tbToolBar_Button2.Click, _tbToolBar_Button3.Click, _tbToolBar_Button14.Click
        Dim Button As System.Windows.Forms.ToolStripItem = eventSender
        Select Case Button.Tag
            Case "Abrir"
                mnuFileOpen_Click(mnuFileOpen, New System.EventArgs())
            Case "Guardar"
                mnuGuardarComo_Click(mnuGuardarComo, New System.EventArgs())
            Case "TraerProgramacion"
                Traer_Programacion_y_agenda()
            Case "EnviarProgramacion"
                Enviar_Programacion_y_agenda()
            Case "TraerAgendasInd"
                Trae_agendas_individuales()
            Case "EnviarAgendasInd"
                Enviar_agendas_individuales()
            Case "TraerEntSal"
                Traer_entradas_salidas()
            Case "EnviarEntSal"
                Enviar_entradas_salidas()
            Case "ConfPort"
            Case "Ver detalles"
            Case "leer_memoria"
            Case "guardar_memoria"
            Case "leer_descripcion_mem"
                ' Toggles the properties tab and sets the title label to the opposite state, so
                ' exactly one of them is visible after the toggle.
                tabPropiedades.Visible = Not tabPropiedades.Visible
                _lblTitle_1.Visible = Not tabPropiedades.Visible
        End Select
    End Sub

    Private Sub mnuWindowArrangeIcons_Click()
        MsgBox("Agregar código 'mnuWindowArrangeIcons_Click'.")

    End Sub
    Private Sub mnuWindowTileVertical_Click()
        MsgBox("Agregar código 'mnuWindowTileVertical_Click'.")

    End Sub
    Private Sub mnuWindowTileHorizontal_Click()
        MsgBox("Agregar código 'mnuWindowTileHorizontal_Click'.")

    End Sub
    Private Sub mnuWindowCascade_Click()
        MsgBox("Agregar código 'mnuWindowCascade_Click'.")

    End Sub

    Private Sub mnuWindowNewWindow_Click()
        MsgBox("Agregar código 'mnuWindowNewWindow_Click'.")

    End Sub

    Private Sub mnuToolsOptions_Click()
        ' Shows the options form modally with this form as owner.
        Microsoft.VisualBasic.Compatibility.VB6.ShowForm(frmOptions, VB6.FormShowConstants.Modal, Me)        ' Show options form
    End Sub


    Private Sub mnuViewWebBrowser_Click()
        MsgBox("Agregar código 'mnuViewWebBrowser_Click'.")

    End Sub
    Private Sub mnuViewOptions_Click()
        Microsoft.VisualBasic.Compatibility.VB6.ShowForm(frmOptions, VB6.FormShowConstants.Modal, Me)        ' Show options form

    End Sub

    Private Sub mnuViewRefresh_Click()
        MsgBox("Agregar código 'mnuViewRefresh_Click'.")

    End Sub

    Private Sub mnuVAIByDate_Click()


    End Sub

    Private Sub mnuVAIByName_Click()

    End Sub

    Private Sub mnuVAIBySize_Click()


    End Sub

    Private Sub mnuVAIByType_Click()


    End Sub

    ''' <summary>
    ''' The menu check mark drives the status bar's visibility. SizeControls then re-lays out the
    ''' panes, passing the splitter's position converted from pixels to twips.
    ''' </summary>
    Public Sub mnuViewStatusBar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuViewStatusBar.Click

        mnuViewStatusBar.Checked = Not mnuViewStatusBar.Checked
        sbStatusBar.Visible = mnuViewStatusBar.Checked
        SizeControls(CSng(Microsoft.VisualBasic.Compatibility.VB6.PixelsToTwipsX(imgSplitter.Left)))

    End Sub
    ''' <summary>
    ''' Same pattern as the status bar item, applied to the toolbar.
    ''' </summary>
    Public Sub mnuViewToolbar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuViewToolbar.Click

        mnuViewToolbar.Checked = Not mnuViewToolbar.Checked
        tbToolBar.Visible = mnuViewToolbar.Checked
        SizeControls(CSng(Microsoft.VisualBasic.Compatibility.VB6.PixelsToTwipsX(imgSplitter.Left)))

    End Sub
    Private Sub mnuEditInvertSelection_Click()
        MsgBox("Agregar código 'mnuEditInvertSelection_Click'.")

    End Sub

    Private Sub mnuEditSelectAll_Click()
        MsgBox("Agregar código 'mnuEditSelectAll_Click'.")

    End Sub

    Private Sub mnuEditPasteSpecial_Click()
        MsgBox("Agregar código 'mnuEditPasteSpecial_Click'.")

    End Sub

    Private Sub mnuEditPaste_Click()
        MsgBox("Agregar código 'mnuEditPaste_Click'.")

    End Sub

    Private Sub mnuEditCopy_Click()
        MsgBox("Agregar código 'mnuEditCopy_Click'.")

    End Sub
    Private Sub mnuEditCut_Click()
        MsgBox("Agregar código 'mnuEditCut_Click'.")

    End Sub

    Private Sub mnuEditUndo_Click()
        MsgBox("Agregar código 'mnuEditUndo_Click'.")


    End Sub
    ''' <summary>
    ''' Closing is delegated to close_frmMain.
    ''' </summary>
    Public Sub mnuFileClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileClose.Click
        close_frmMain()
    End Sub
    Private Sub mnuFileProperties_Click()
        MsgBox("Agregar código 'mnuFileProperties_Click'.")
    End Sub

    Private Sub mnuFileRename_Click()
        MsgBox("Agregar código 'mnuFileRename_Click'.")
    End Sub

    Private Sub mnuFileDelete_Click()
        MsgBox("Agregar código 'mnuFileDelete_Click'.")
    End Sub

    ''' <summary>
    ''' After confirmation, clears both data sets and turns off voicemail pre-attendance and the VM
    ''' ports flag before changePreat applies clsPreatMode. Only then are the state display, the
    ''' factory programming and the property list refreshed.
    ''' </summary>
    Public Sub mnuFileNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileNew.Click
        If confirmAction("Esta acción volverá a la programación de fábrica" & vbNewLine & _
                         "de la central seleccionada: " & vbNewLine & _
                         clsPBX.clsCentralName & vbNewLine & _
                         "y se perderá cualquier cambio no guardado." & vbNewLine & vbNewLine & _
                         "Esta seguro que desea continuar?") Then
            clsPBX.clearSTOdata()
            clsPBX.clearSMdata()

            Module1.PreatByVoiceMail = False
            Module1.gEnableVMPorts = False
            changePreat(clsPBX.clsPreatMode)

            Actualiza_estado()
            Programa_de_fabrica()
            Mostrar_propiedades("")
        End If
    End Sub

    ''' <summary>
    ''' Restores factory programming for the input/output board only, then clears the property list.
    ''' </summary>
    Sub pfPES_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pfPES.Click
        If confirmAction("Esta acción volverá a la programación de fábrica" & vbNewLine & _
                   "de la placa Entrada-Salida" & vbNewLine & _
                   "de la central " & clsPBX.clsCentralName & vbNewLine & _
                   "y perderá cualquier cambio no guardado." & vbNewLine & vbNewLine & _
                   "Esta seguro que desea continuar?") Then
            prog_fabrica_PES()
            Mostrar_propiedades("")
        End If
    End Sub

    Private Sub mnuFileSendTo_Click()

        MsgBox("Agregar código 'mnuFileSendTo_Click'.")

    End Sub

    ''' <summary>
    ''' Shows the "no data" frame for the exchange node and then opens exchange selection by calling
    ''' the menu handler directly with Nothing arguments.
    ''' </summary>
    Public Sub activatePBXSelection()
        showFrameNoDatos("cent")
        fraNoDatos.Visible = True

        Me.SeleccionarLaCentralInteligenteToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' True shows the AIO items, enables their toolbar buttons and disables both the license and
    ''' PREAT message managers. False hides them and sets the managers and
    ''' AdministradorDeProToolStripMenuItem by Num_PBX. That last item is set only in the False
    ''' branch.
    ''' </summary>
    Public Sub controlAIOMenuItems(ByVal enable As Boolean)
        'deshabilita o habilita las opciones AIO del menu para las centrales que 
        'dejan de soportarlas
        If enable Then
            mnucentralTAI.Visible = True
            mnucentralEAI.Visible = True
            mnucentralSep4.Visible = True
            mnuFileOpenSoloAgenda.Visible = True
            mnuFileBar1.Visible = True
            mnucentralTCMIO.Visible = True
            mnucentralECMIO.Visible = True
            mnucentralSep2.Visible = True
            pfPES.Visible = True
            _tbToolBar_Button9.Enabled = True
            _tbToolBar_Button10.Enabled = True
            _tbToolBar_Button12.Enabled = True
            _tbToolBar_Button13.Enabled = True
            AdministradorDeLicenciasToolStripMenuItem1.Enabled = False
            AdministradorDeMensajesPREATToolStripMenuItem.Enabled = False
        Else
            mnucentralTAI.Visible = False
            mnucentralEAI.Visible = False
            mnucentralSep4.Visible = False
            mnuFileOpenSoloAgenda.Visible = False
            mnuFileBar1.Visible = False
            mnucentralTCMIO.Visible = False
            mnucentralECMIO.Visible = False
            mnucentralSep2.Visible = False
            pfPES.Visible = False
            _tbToolBar_Button9.Enabled = False
            _tbToolBar_Button10.Enabled = False
            _tbToolBar_Button12.Enabled = False
            _tbToolBar_Button13.Enabled = False
            ' Later lines override the earlier one for the same model. Example: Num_PBX = 7 first
            ' takes s_tkx_lic_mgr and then ends with s_slx_lic_mgr, while 9 or 10 end with
            ' s_ppt_lic_mgr.
            If Num_PBX = 11 Or Num_PBX = 5 Or Num_PBX = 8 Or Num_PBX = 7 Or Num_PBX = 9 Or Num_PBX = 10 Then
                AdministradorDeLicenciasToolStripMenuItem1.Enabled = clsBehavior.s_enable.s_tkx_lic_mgr
                If Num_PBX = 7 Then AdministradorDeLicenciasToolStripMenuItem1.Enabled = clsBehavior.s_enable.s_slx_lic_mgr
                If Num_PBX = 9 Or Num_PBX = 10 Then AdministradorDeLicenciasToolStripMenuItem1.Enabled = clsBehavior.s_enable.s_ppt_lic_mgr
            Else
                AdministradorDeLicenciasToolStripMenuItem1.Enabled = True
            End If
            If Num_PBX = 4 Then
                AdministradorDeMensajesPREATToolStripMenuItem.Enabled = True
            Else
                AdministradorDeMensajesPREATToolStripMenuItem.Enabled = False
            End If
            If Num_PBX = 4 Or Num_PBX = 3 Or Num_PBX = 10 Or Num_PBX = 9 Then
                AdministradorDeProToolStripMenuItem.Enabled = False
            Else
                AdministradorDeProToolStripMenuItem.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' The exchange selection form is modal, so the tool strip and progress bar are hidden only
    ''' after it closes.
    ''' </summary>
    Private Sub nxSelectPBX()
        'Selecciona el tipo de central inteligente a manejar
        showProgressBar()
        showOnToolStrip("Seleccionar la central inteligente y el puerto de comunicación")
        Microsoft.VisualBasic.Compatibility.VB6.ShowForm(frmCentral, VB6.FormShowConstants.Modal, Me)
        hideToolStrip()
        hideProgressBar()
    End Sub
    Private Sub SeleccionarLaCentralInteligenteToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SeleccionarLaCentralInteligenteToolStripMenuItem.Click
        nxSelectPBX()
    End Sub

    ''' <summary>
    ''' VisibleChanged fires on both showing and hiding. With enable_pbx_config_onstartup set, the
    ''' exchange selection opens when the form is shown, not when it is hidden or closed.
    ''' </summary>
    Private Sub frmMain_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        ' Component relocation runs on every visibility change, including when the form is hidden.
        Call relocateComponents()
        If clsBehavior.enable_pbx_config_onstartup And Me.Visible Then activatePBXSelection()
    End Sub

    ''' <summary>
    ''' Opens the same modal selection form as nxSelectPBX, without the tool strip message.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        showProgressBar()
        Microsoft.VisualBasic.Compatibility.VB6.ShowForm(frmCentral, VB6.FormShowConstants.Modal, Me)
        hideProgressBar()
    End Sub

    ''' <summary>
    ''' On each paint the frame is moved and sized to the property list's bounds, so it covers the
    ''' list exactly. The coordinates pass through Short variables.
    ''' </summary>
    Private Sub fraNoDatos_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles fraNoDatos.Paint
        Dim mileft As Short
        Dim mitop As Short
        Dim miheight As Short
        Dim miwidth As Short
        mileft = ListaPropiedades.Location.X
        mitop = ListaPropiedades.Location.Y
        miheight = ListaPropiedades.Size.Height
        miwidth = ListaPropiedades.Size.Width
        fraNoDatos.Top = mitop
        fraNoDatos.Left = mileft
        fraNoDatos.Height = miheight
        fraNoDatos.Width = miwidth
    End Sub

    ''' <summary>
    ''' Same covering logic as fraNoDatos_Paint, applied to OverPanel.
    ''' </summary>
    Private Sub OverPanel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles OverPanel.Paint
        Dim mileft As Short
        Dim mitop As Short
        Dim miheight As Short
        Dim miwidth As Short
        mileft = ListaPropiedades.Location.X
        mitop = ListaPropiedades.Location.Y
        miheight = ListaPropiedades.Size.Height
        miwidth = ListaPropiedades.Size.Width
        OverPanel.Top = mitop
        OverPanel.Left = mileft
        OverPanel.Height = miheight
        OverPanel.Width = miwidth
    End Sub

    Private Sub ToolStripButton1_DisplayStyleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton1.DisplayStyleChanged

    End Sub

    Private Sub tvTreeView_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvTreeView.AfterSelect

    End Sub

    ''' <summary>
    ''' Shows the extension number of the selected node as the first extension plus the node index.
    ''' Example: clsPrimerInterno 100 and index "5" give " Int. 105". Convert.ToInt32 throws if the
    ''' index text is not numeric.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        Dim index As Short = 0
        Dim strIndex As String = getSelectedNodeIndex()
        Dim info As String = ""

        index = Convert.ToInt32(strIndex)
        info = " Int. " & (clsPBX.clsPrimerInterno + index).ToString

        ToolStripTextBox1.Text = info

    End Sub

    Private Sub hideToolStrip()
        ToolStrip1.Visible = False
    End Sub

    ''' <summary>
    ''' Informational message style: teal text on a WhiteSmoke strip.
    ''' </summary>
    Private Sub showOnToolStrip(ByVal info As String)
        ToolStripLabel1.Text = info
        ToolStripLabel1.ForeColor = Drawing.Color.Teal
        ToolStrip1.BackColor = Drawing.Color.WhiteSmoke
        ToolStrip1.Visible = True

    End Sub

    ''' <summary>
    ''' Error message style: red text on a light yellow strip (OLE color RGB 255, 255, 224).
    ''' hideToolStrip hides both styles the same way.
    ''' </summary>
    Private Sub showErrorOnToolStrip(ByVal info As String)
        ToolStripLabel1.Text = info
        ToolStripLabel1.ForeColor = Drawing.Color.Red
        ToolStrip1.BackColor = Drawing.ColorTranslator.FromOle(RGB(255, 255, 224))
        ToolStrip1.Visible = True

    End Sub

End Class
