Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility


''' <summary>
''' Dialog that picks the port used to talk to the exchange in clsPBX.tryPbxID. Only OK writes the
''' choice to the settings file; Cancel and the window close leave the stored port as it was.
''' </summary>
Friend Class Configurar
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Leaves clsUSBmode, the port and the settings file unchanged; it only refreshes the status
    ''' bar panel before closing.
    ''' </summary>
    Private Sub CancelButton_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelButton_Renamed.Click
        frmMain.updatePBXPanelOnStatusBar()
        Me.Close()
    End Sub
	
	''' <summary>
	''' Lists only the ports that Rs232.IsPortAvailable accepts, from COM1 to COM256 in ascending
	''' order, so item 0 is the lowest free port. If no port is free, the list stays empty.
	''' </summary>
	Private Sub loadPortComboBox()
        ComboBox1.Items.Clear()
        Dim yetAnotherPortAvailable As Boolean
        Dim strPort As String
        Dim port, count As Integer
        count = 0
        For port = 1 To 256
            yetAnotherPortAvailable = Rs232.IsPortAvailable(port)
            If yetAnotherPortAvailable Then
                strPort = "COM" & port.ToString
                addItemToComboBox(strPort)
            End If
        Next port
        count = ComboBox1.Items.Count
    End Sub

    Private Sub addItemToComboBox(ByVal item As String)
        ComboBox1.Items.Add(item)
    End Sub

    ''' <summary>
    ''' Selects the item whose text equals "COM" &amp; idx; for example, idx 3 selects "COM3". If
    ''' the stored port is not in the list because it is busy or missing, the selection stays as it
    ''' was.
    ''' </summary>
    Private Sub setSelectedPortComboBox(ByVal idx As Integer)
        Dim aux As String
        aux = "COM" & idx.ToString()
        Dim i As Integer = 0
        For i = 0 To ComboBox1.Items.Count - 1
            If ComboBox1.Items(i).Equals(aux) Then
                ComboBox1.SelectedText = aux
                ComboBox1.SelectedIndex = i
            End If
        Next i
    End Sub

	Private Sub Configurar_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Ajusta el estado inicial de esta ventana
        ' paramtrizando el puerto seleccionado de la central activa
        ' en el momento de invocación.
        '
        ' Se toma como parámetro de entrada el "número" de central a la que
        ' hay que enviar los comandos, que queda reflejado en la variable global pbxID.

        clsPBX.tryPbxID = clsPBX.pbxID  ' Sacamos este parametro solo para manejarlo con mas claridad.
        ' Protección para cuando pbxID no esté correctamente inicializada.
        If clsPBX.tryPbxID = 0 Then
            clsPBX.tryPbxID = clsPBX.pbxID
        End If
        ' USB and serial controls are exclusive: exactly one of the two groups is enabled,
        ' depending on what the exchange allows.
        Dim b As Boolean = clsPBX.usbAllowed(clsPBX.tryPbxID)
        enableUSBOptions(b)
        enableSerialOptions(Not b)   ' Es estrictamente lo contrario que la otra 

        ' This flag decides whether the USB option and its test button are shown at all,
        ' independent of the Enabled state set above.
        If clsBehavior.s_enable.s_412 Then
            _OptPuerto_4.Visible = True
            Button1.Visible = True
        Else
            _OptPuerto_4.Visible = False
            Button1.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' When enabling, this forces the serial option on, rebuilds the list and reselects the stored
    ''' clsPortID. When disabling, it leaves the list and the check state untouched.
    ''' </summary>
    Private Sub enableSerialOptions(ByVal en As Boolean)
        _OptPuerto_0.Enabled = en
        ComboBox1.Enabled = en
        If en And Not _OptPuerto_0.Checked Then
            _OptPuerto_0.Checked = True
        End If
        If en Then
            loadPortComboBox()
            setSelectedPortComboBox(clsPBX.clsPortID)
            enableSerialPortTestButton(en)
        End If
    End Sub
	
	Private Sub enableUSBOptions(ByVal en As Boolean)
		_OptPuerto_4.Enabled = en
        enableUSBTestButton(en)
        enableSerialPortTestButton(Not en)
        If en Then
            _OptPuerto_0.Checked = False
            _OptPuerto_4.Checked = True
        End If
	End Sub
	
	''' <summary>
	''' Returns the number after "COM" in the selected item; for example, "COM12" gives 12. It
	''' returns 0 in USB mode, or when nothing is selected and the list is empty.
	''' </summary>
	Private Function getSerialPortSelected() As Integer
        
        ' Devuelve el último puerto serie seleccionado

        Dim j As Integer = 0
        Dim p As String = ""

        ' seleccionamos al menos el primer elemento del combobox
        ' salvo que en lo que nos toca no se pueda seleccionar ningún
        ' puerto serie. ya que no existe ninguno físico,
        ' o todos los disponibles están ocupados por otros dispositivos
        If ComboBox1.SelectedItem <> Nothing Then
            p = ComboBox1.SelectedItem.ToString()
            ' Every item is built as "COM" & n, so Substring(3) always leaves a parseable number.
            j = Int32.Parse(p.Substring(3))
        Else
            'Preseleccion del componente
            If Not clsPBX.clsUSBmode And ComboBox1.Items.Count > 0 Then
                ' This changes the visible selection too, so later calls return the same port.
                ComboBox1.SelectedItem = ComboBox1.Items(0)
                p = ComboBox1.SelectedItem.ToString()
                j = Int32.Parse(p.Substring(3))
            End If
        End If
        ' USB mode overrides any list selection.
        If clsPBX.clsUSBmode Then
            j = 0
        End If
        getSerialPortSelected = j
    End Function

	''' <summary>
	''' clsUSBmode must be set before getSerialPortSelected is called below, because in USB mode
	''' that function returns 0.
	''' </summary>
	Private Sub processPortSelection()
        ' Devuelve el número del puerto DTE utilizado para comunicar
        ' con la central activa en el momento de haber abierto esta
        ' ventana de selección de puerto.

        If OptPuerto(4).Checked = True Then
            ' En la central B no se permite el uso de puertos USB.
            If clsPBX.usbAllowed(clsPBX.tryPbxID) Then
                clsPBX.clsUSBmode = True
                frmMain.saveAndChangePBX(clsPBX.tryPbxID)
            Else
                MessageBox.Show("Alerta de configuración:" + vbCrLf + vbCrLf + _
                      "El puerto de comunicación seleccionado" + vbCrLf + _
                      "no está soportado por la central:" + vbCrLf + _
                      clsPBX.clsCentralName + vbCrLf + _
                      "actualmente configurada en este Programador." + vbCrLf + vbCrLf + _
                      "Para obtener una configuración válida" + vbCrLf + _
                      "debe seleccionar otra central." + vbCrLf + vbCrLf + _
                      "Consulte la documentación de la central" + vbCrLf + _
                      "para obtener información más detallada" + vbCrLf + _
                      "sobre los puertos de comunicación" + vbCrLf + _
                      "disponibles y su conexionado.", "Programador Callavia (Alerta)", _
                      MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Else
            clsPBX.clsUSBmode = False
            ' Si quisiera ejecutarse por narices el puerto serie, inhibimos la ejecución
            ' tras la alerta correspondiente.
            If clsPBX.usbAllowed(clsPBX.tryPbxID) Then
                MessageBox.Show("Alerta de configuración:" + vbCrLf + vbCrLf + _
                      "El puerto de comunicación seleccionado" + vbCrLf + _
                      "no está soportado por la central:" + vbCrLf + _
                      clsPBX.clsCentralName + vbCrLf + _
                      "actualmente configurada en este Programador." + vbCrLf + vbCrLf + _
                      "Para obtener una configuración válida" + vbCrLf + _
                      "debe seleccionar otra central." + vbCrLf + vbCrLf + _
                      "Consulte la documentación de la central" + vbCrLf + _
                      "para obtener información más detallada" + vbCrLf + _
                      "sobre los puertos de comunicación" + vbCrLf + _
                      "disponibles y su conexionado.", "Programador Callavia (Alerta)", _
                      MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                Dim i As Integer
                i = getSerialPortSelected()
                Dim strPort As String = "COM" & i.ToString()
                frmMain.saveAndChangePBX(clsPBX.tryPbxID)
            End If
            ' Recogemos solo una cadena que no se va a utilizar
        End If

        ' Gestión de la apertura del puerto-clsPBX.tryPbxID (TeknaB, Callavia ... )

        Num_puerto = CShort(getSerialPortSelected())
        clsPBX.setPortParameters(Num_puerto)

        frmMain.setInfoOnTitleBar(clsPBX.pbxStringName, clsPBX.clsPortName)

        ' Str keeps a leading space for non-negative numbers, so port 3 is stored as " 3".
        Utiles.writeINI(sINIFile, "Settings", "Puerto", Str(Num_puerto))

        frmMain.updateStatusBar()
        Me.Close()

    End Sub

    Private Sub _OptPuerto_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _OptPuerto_4.CheckedChanged

    End Sub

    ''' <summary>
    ''' The button is enabled only when both en and frmMain.allowPortTest are true.
    ''' </summary>
    Private Sub enableUSBTestButton(ByVal en As Boolean)
        If frmMain.allowPortTest Then
            Button1.Enabled = en
        Else
            Button1.Enabled = False
        End If
    End Sub
    Private Sub enableSerialPortTestButton(ByVal en As Boolean)
        Button2.Enabled = en
    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        frmMain.invokeUSBModule(-1)

    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

    End Sub


    ''' <summary>
    ''' Tests the port that OK would store. It may preselect the first list item, and it passes 0 in
    ''' USB mode or when the list is empty.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        frmMain.serialPortTest(getSerialPortSelected())

    End Sub

    Private Sub OKButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OKButton.Click
        processPortSelection()
    End Sub
End Class
