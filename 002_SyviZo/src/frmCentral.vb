' Dialog where the user picks the switchboard model and the communication port (USB or a serial
' COM port). On load it fills ListBox1 with the models that the clsBehavior.s_enable flags allow.
' It preselects the entry that getIndexFromPBXid maps from clsPBX.pbxID, and sets the port
' controls from clsPBX.usbAllowed. When the selection changes, getCurrentPbxID turns the selected
' text back into an ID through clsPBX.getPBXindex, and USB and IP status are recomputed from it.
' OK first stores the port in clsPBX, Module1 and the INI file, then checks the selection against
' the highest position the enabled flags allow before asking frmMain to switch models.
Option Explicit On

Public Class frmCentral
    ''' <summary>
    ''' Filled by OK_Button_Click from the accepted entry: the item text, its ID from
    ''' clsPBX.getPBXindex, and its list position.
    ''' </summary>
    Public selectedPBXname As String = ""
    Public selectedPBXid As Integer = 0
    Public selectedPBXindex As Integer = 0
    ''' <summary>
    ''' List position shown when the dialog opened; OK puts the list back here when the chosen entry
    ''' is beyond the supported range.
    ''' </summary>
    Public currentSelectedIndex As Integer = 0
    ''' <summary>
    ''' True while frmCentral_Load fills and preselects the list, so ListBox1_SelectedIndexChanged
    ''' skips its port and IP updates during that time.
    ''' </summary>
    Public loadingStatus As Boolean = False

    ''' <summary>
    ''' Copied from clsPBX.clsIPints on load and whenever a model that allows IP is selected; set to
    ''' 0 for models that do not.
    ''' </summary>
    Public selectedIPints As Int16

    ''' <summary>
    ''' Pushes the current choice into clsPBX and Module1, then refreshes the title bar, the Puerto
    ''' key under Settings in the INI file, and the status bar; Str writes positive numbers with a
    ''' leading space.
    ''' </summary>
    Private Sub processPortInfo()
        'decidimos usarlo solo para el estado de la barra de msg
        Dim s As String = "COM"
        Dim usbMode As Boolean = getCurrentUSBmode()
        ' clsUSBmode must be set before getSerialPortSelected runs, because that function reads it
        ' and returns 0 in USB mode.
        clsPBX.clsUSBmode = usbMode
        ' Port numbers come from COM1..COM256 entries, so CShort cannot overflow here.
        Module1.Num_puerto = CShort(getSerialPortSelected())

        clsPBX.setPortParameters(Module1.Num_puerto)
        s = "COM" & Module1.Num_puerto.ToString
        frmMain.setInfoOnTitleBar(clsPBX.pbxStringName, clsPBX.clsPortName)
        Utiles.writeINI(Module1.sINIFile, "Settings", "Puerto", Str(Module1.Num_puerto))

        ' actualiza toda la info de la barra de estado
        frmMain.updateStatusBar()
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        ' idx is the highest list position this build accepts: it starts at 6 and each enabled
        ' flag below overrides it, the last true one winning, so a non-exclusive build always ends
        ' at 10; e.g. s_208 on, s_cpp and s_app off, exclusive on gives 7.
        Dim idx As Integer = 6
        ' Runs before the range check, so the port and INI settings are saved even when the model
        ' choice is then rejected.
        processPortInfo()
        If clsBehavior.s_enable.s_208 Then idx = 7
        If clsBehavior.s_enable.s_cpp Then idx = 8 'Config Plus
        If clsBehavior.s_enable.s_app Then idx = 9 'Pasaporte
        If Not clsBehavior.s_enable.s_exclusive Then idx = 10

        If ListBox1.SelectedIndex > idx Then 'El idx denota el ultimo soportado por esta aplicacion
            MessageBox.Show("La programación para la central: " & Chr(13) & Chr(10) & ListBox1.SelectedItem.ToString & Chr(13) & Chr(10) & "no está disponible en esta versión.", "Programador Callavia", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Moving the list back also fires ListBox1_SelectedIndexChanged, which restores the
            ' port and IP controls for that entry.
            ListBox1.SelectedIndex = currentSelectedIndex
        Else
            ' Both data sets held by clsPBX are cleared before the main form switches to the new
            ' model.
            clsPBX.clearSTOdata()
            clsPBX.clearSMdata()
            selectedPBXname = ListBox1.SelectedItem.ToString
            selectedPBXid = clsPBX.getPBXindex(selectedPBXname)
            selectedPBXindex = ListBox1.SelectedIndex
            Module1.Num_PBX = CShort(clsPBX.getPBXindex(selectedPBXname))
            Call frmMain.saveAndChangePBX(Module1.Num_PBX)
            Me.Close()
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Maps a model ID to its position in the order used when every optional model is listed, and
    ''' returns -1 for unknown IDs; e.g. ID 6 gives 3. ID 11 is at 0 in an exclusive build, where it
    ''' is the only entry, and at 10 otherwise.
    ''' </summary>
    Public Function getIndexFromPBXid(ByVal pbxID As Integer) As Integer
        Dim idx As Integer = -1
        Select Case pbxID
            Case 5 : idx = 0 'CIO-144 Quarzo
            Case 8 : idx = 1 'CIO-64 Ceramico
            Case 1 : idx = 2 'Tekna 12.96
            Case 6 : idx = 3 'Tekna 12.48
            Case 7 : idx = 4 'SLX
            Case 2 : idx = 5 'Selenia 8.24
            Case 3 : idx = 6 'Aviu 4.12
            Case 4 : idx = 7 'Aviu 2.08
            Case 9 : idx = 8
            Case 10 : idx = 9
            Case 11
                If clsBehavior.s_enable.s_exclusive Then
                    idx = 0
                Else
                    idx = 10
                End If
            Case Else : idx = -1
        End Select
        getIndexFromPBXid = idx
    End Function

    ''' <summary>
    ''' Probes COM1 through COM256 with Rs232.IsPortAvailable and lists only the available ones as
    ''' COMn text; getSerialPortSelected later parses the number back after the three-letter prefix.
    ''' </summary>
    Private Sub loadPortComboBox()
        Dim portAvailable As Boolean

        ComboBox1.Items.Clear()
        Dim j As Integer = 0
        For i As Integer = 1 To 256
            portAvailable = Rs232.IsPortAvailable(i)
            If portAvailable Then
                Dim s As String = "COM" & i.ToString
                ComboBox1.Items.Add(s)
            End If
        Next
        j = ComboBox1.Items.Count
    End Sub

    ''' <summary>
    ''' Selects the entry whose text is exactly COMn; if none matches, the selection is left as it
    ''' was, and getSerialPortSelected falls back to the first entry outside USB mode.
    ''' </summary>
    Private Sub setSelectedPortComboBox(ByVal idx As Integer)
        Dim s As String = "COM" & idx.ToString
        For i As Integer = 0 To ComboBox1.Items.Count - 1
            If (ComboBox1.Items.Item(i).Equals(s)) Then
                ComboBox1.SelectedText = s
                ComboBox1.SelectedIndex = i
            End If
        Next
    End Sub

    Private Sub frmCentral_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        loadingStatus = True
        Dim selStr As String
        ' USB availability here is judged for the model loaded before the dialog opened, not for
        ' the list selection.
        Dim usbAllow As Boolean = clsPBX.usbAllowed(clsPBX.pbxID)
        Dim ipEnabled As Boolean = False

        ' The IP group box is shown only when the build enables IP functions.
        GroupBox4.Visible = clsBehavior.s_enable.s_ip_functions
        selectedIPints = clsPBX.clsIPints

        ListBox1.Items.Clear()
        ' When the loaded model is ID 11, an exclusive build lists only that model, while other
        ' builds append it after the regular models; for any other loaded ID it is not listed.
        If clsPBX.pbxID = 11 Then 'Tenemos soporte para el modelo exclusivo...
            If clsBehavior.s_enable.s_exclusive Then '..es resto fuera del ejecutable Exclusivo.
                ListBox1.Items.Add(clsPBX.s_160)
            Else 'este tambien debe acompañar al soporte general...
                If clsBehavior.s_enable.s_tkx Then
                    ListBox1.Items.Add(clsPBX.s_tkx)
                    ListBox1.Items.Add(clsPBX.s_c64)
                End If
                ListBox1.Items.Add(clsPBX.s_tkn)
                ListBox1.Items.Add(clsPBX.s_t48)
                If clsBehavior.s_enable.s_slx Then
                    ListBox1.Items.Add(clsPBX.s_slx)
                End If
                ListBox1.Items.Add(clsPBX.s_824)
                If clsBehavior.s_enable.s_412 Then
                    ListBox1.Items.Add(clsPBX.s_412)
                End If
                If clsBehavior.s_enable.s_208 Then
                    ListBox1.Items.Add(clsPBX.s_208)
                End If
                If clsBehavior.s_enable.s_cpp Then
                    ListBox1.Items.Add(clsPBX.s_cpp)
                End If
                If clsBehavior.s_enable.s_app Then
                    ListBox1.Items.Add(clsPBX.s_app)
                End If

                ListBox1.Items.Add(clsPBX.s_160)
            End If
        Else
            If clsBehavior.s_enable.s_tkx Then
                ListBox1.Items.Add(clsPBX.s_tkx)
                ListBox1.Items.Add(clsPBX.s_c64)
            End If
            ListBox1.Items.Add(clsPBX.s_tkn)
            ListBox1.Items.Add(clsPBX.s_t48)
            If clsBehavior.s_enable.s_slx Then
                ListBox1.Items.Add(clsPBX.s_slx)
            End If
            ListBox1.Items.Add(clsPBX.s_824)
            If clsBehavior.s_enable.s_412 Then
                ListBox1.Items.Add(clsPBX.s_412)
            End If
            If clsBehavior.s_enable.s_208 Then
                ListBox1.Items.Add(clsPBX.s_208)
            End If
            If clsBehavior.s_enable.s_cpp Then
                ListBox1.Items.Add(clsPBX.s_cpp)
            End If
            If clsBehavior.s_enable.s_app Then
                ListBox1.Items.Add(clsPBX.s_app)
            End If
        End If

        ' A position of 7 or more is refused when s_208 is off and falls back to 0; e.g. ID 4 maps
        ' to 7, so without s_208 the error is shown and the first entry is selected.
        selectedPBXindex = getIndexFromPBXid(clsPBX.pbxID)
        If (selectedPBXindex >= 7) And Not (clsBehavior.s_enable.s_208) Then
            Dim s As String = "Archivo de configuración no válido o no soportado por esta versión"
            MessageBox.Show(s, "Error de configuración", MessageBoxButtons.OK, MessageBoxIcon.Error)
            selectedPBXindex = 0
        End If
        If selectedPBXindex = 0 Then
            ListBox1.SelectedIndex = 0
        Else
            ListBox1.SelectedIndex = selectedPBXindex
        End If

        ' Remembered so OK_Button_Click can revert a rejected choice.
        currentSelectedIndex = selectedPBXindex

        ' Runs while loadingStatus is still True; the selection handler fired above did nothing,
        ' so the IP label and port controls are set here instead.
        ipEnabled = updateIPStatus()
        updatePortOptions(usbAllow)
        loadingStatus = False
    End Sub

    ''' <summary>
    ''' Sets the label from clsPBX.ipAllowed for the model selected in the list and returns the same
    ''' flag.
    ''' </summary>
    Private Function updateIPStatus() As Boolean
        Dim ipEnabled As Boolean = False
        ipEnabled = clsPBX.ipAllowed(getCurrentPbxID())
        If ipEnabled Then
            Label3.Text = "Internos IP habilitados"
        Else
            Label3.Text = "Internos IP deshabilitados"
        End If
        updateIPStatus = ipEnabled
    End Function

    ''' <summary>
    ''' USB and serial are exclusive. When USB is allowed, the serial radio, combo box and btnTestLB
    ''' are disabled; otherwise the combo box is refilled from a fresh port scan and set to
    ''' clsPBX.clsPortID.
    ''' </summary>
    Private Sub updatePortOptions(ByVal usbAllow As Boolean)
        If usbAllow Then
            'usb allowed.
            rbUSBport.Enabled = True
            rbUSBport.Checked = True
            rbSERIALport.Enabled = False
            rbSERIALport.Checked = False
            ComboBox1.Enabled = False
            btnTestUSB.Enabled = True
            btnTestLB.Enabled = False
        Else
            rbUSBport.Enabled = False
            rbUSBport.Checked = False
            rbSERIALport.Enabled = True
            rbSERIALport.Checked = True
            ComboBox1.Enabled = True
            loadPortComboBox()
            setSelectedPortComboBox(clsPBX.clsPortID)
            btnTestUSB.Enabled = False
            btnTestLB.Enabled = True
        End If 'fin pbx permite uso de usb.
    End Sub

    ''' <summary>
    ''' The first group of models is refused while clsPBX.clsUSBmode is on, and the second while it
    ''' is off. On a match it records the attempted model with setTryPbxID, reports the missing port
    ''' support, cancels and closes the dialog, and calls activatePortSelection(False) when
    ''' enable_port_selection_onpbxchange is set.
    ''' </summary>
    Private Sub invokePortSelection(ByVal s_pbx As String)
        'naveguemos en el listado
        If (s_pbx.Equals(clsPBX.s_tkn) Or s_pbx.Equals(clsPBX.s_t48) Or s_pbx.Equals(clsPBX.s_824)) And clsPBX.clsUSBmode Then
            clsPBX.setTryPbxID(s_pbx)
            MessageBox.Show("La central: " & s_pbx & Chr(13) & Chr(10) & "no implementa la comunicación" & Chr(13) & Chr(10) & "con el puerto seleccionado." & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
            & "Debe seleccionar otro puerto" & Chr(13) & Chr(10) & "para comunicarse con esta central." & Chr(13) & Chr(10) _
            & "[modo USB no soportado]", "Programador Callavia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
            If clsBehavior.enable_port_selection_onpbxchange Then Module1.fMainForm.activatePortSelection(False)
        End If
        If (s_pbx.Equals(clsPBX.s_412) Or s_pbx.Equals(clsPBX.s_208) Or s_pbx.Equals(clsPBX.s_tkx) Or s_pbx.Equals(clsPBX.s_c64) Or s_pbx.Equals(clsPBX.s_cpp) Or s_pbx.Equals(clsPBX.s_slx) Or s_pbx.Equals(clsPBX.s_app)) And Not (clsPBX.clsUSBmode) Then
            clsPBX.setTryPbxID(s_pbx)
            MessageBox.Show("La central: " & s_pbx & Chr(13) & Chr(10) & "no implementa la comunicación" & Chr(13) & Chr(10) & "con el puerto seleccionado." & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
            & "Debe seleccionar otro puerto" & Chr(13) & Chr(10) & "para comunicarse con esta central." & Chr(13) & Chr(10) _
            & "[modo RS232 no soportado]", "Programador Callavia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
            If clsBehavior.enable_port_selection_onpbxchange Then Module1.fMainForm.activatePortSelection(False)
        End If
    End Sub

    ''' <summary>
    ''' Works from the item text, so it needs an item selected in ListBox1 and depends on the list
    ''' strings matching the names clsPBX.getPBXindex knows.
    ''' </summary>
    Public Function getCurrentPbxID() As Integer
        'Retorna el PBX ID correspond. al seleccionado en el listbox para 
        'poder chequear si es usb o serie.
        getCurrentPbxID = -1

        Dim s_pbx As String = ""
        Dim pbx_idx As Integer = -1

        s_pbx = Me.ListBox1.SelectedItem.ToString
        pbx_idx = clsPBX.getPBXindex(s_pbx)

        getCurrentPbxID = pbx_idx
    End Function

    ''' <summary>
    ''' Depends only on the list selection, so it can run before clsPBX.pbxID holds the new model.
    ''' </summary>
    Public Function getCurrentUSBmode() As Boolean
        'esta funcion es usada *antes* de tener un pbxID inicializado
        getCurrentUSBmode = False
        Dim pbx_id As Integer = getCurrentPbxID()
        Dim usbOk As Boolean = False
        usbOk = clsPBX.usbAllowed(pbx_id)
        getCurrentUSBmode = usbOk
    End Function
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        Dim idx As Integer = getCurrentPbxID()
        'usamos loadingStatus porque luego del primer click da por seleccionado el que está inicializado en 0.
        'y el 'Handles' hace lo indesable despues de haber invocado al activate o una vez activo...
        If loadingStatus Then
        Else
            ' Port controls follow the newly selected model: USB when it allows USB, otherwise
            ' serial with a fresh port list.
            Dim useUSB As Boolean = getCurrentUSBmode()
            updatePortOptions(useUSB)
            ' The IP count is kept only for models that allow IP.
            If clsPBX.ipAllowed(idx) Then
                selectedIPints = clsPBX.clsIPints
            Else
                selectedIPints = 0
            End If

            updateIPStatus()
        End If
    End Sub

    Private Sub GroupBox2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox2.Enter

    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click

    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Temporarily sets clsPBX.pbxID to the selected model so invokeUSBModule(-1) tests with it,
    ''' then restores the previous ID.
    ''' </summary>
    Private Sub btnTestUSB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTestUSB.Click
        Dim pbxID_save As Integer = clsPBX.pbxID

        clsPBX.pbxID = getCurrentPbxID()
        frmMain.invokeUSBModule(-1) 'Activemos el modo usb.

        clsPBX.pbxID = pbxID_save
    End Sub

    ''' <summary>
    ''' Parses the number after COM in the selected entry, e.g. COM12 gives 12. With nothing
    ''' selected outside USB mode it selects and uses the first listed port. An empty list gives 0,
    ''' and USB mode always returns 0.
    ''' </summary>
    Private Function getSerialPortSelected() As Integer
        'Function call by exe: Module1.Num_puerto
        'naveguemos en el listado
        Dim j_port As Integer = 0
        Dim s As String = ""

        If ComboBox1.SelectedItem <> Nothing Then
            s = ComboBox1.SelectedItem.ToString
            j_port = Int32.Parse(s.Substring(3))
        Else
            If Not clsPBX.clsUSBmode And ComboBox1.Items.Count > 0 Then
                ComboBox1.SelectedItem = ComboBox1.Items.Item(0)
                s = ComboBox1.SelectedItem.ToString
                j_port = Int32.Parse(s.Substring(3))
            End If
        End If

        If clsPBX.clsUSBmode Then j_port = 0
        getSerialPortSelected = j_port

    End Function
    ''' <summary>
    ''' Outside USB mode, this may also select the first port when none was chosen before the test
    ''' runs.
    ''' </summary>
    Private Sub btnTestLB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTestLB.Click
        frmMain.serialPortTest(getSerialPortSelected())
    End Sub
End Class
