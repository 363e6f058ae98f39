' Moves data between the main form and a telephone exchange, and keeps the form's status bar, tree
' and title in step with the results. The transfer routines disable the form and show the progress
' bar. They then work in one of two ways: in USB mode (clsPBX.clsUSBmode) they run an external
' Java jar through Shell, which exchanges rxdata/txdata/rxinfo/txinfo files stored beside the
' executable; otherwise they delegate to the Comm824 form over the serial port. Afterwards they
' refresh the properties and Actualiza_estado, hide the progress bar and re-enable the form.
' Shared state passes through clsPBX, Module1.Estado and the Shared isHID flag, which openInfo
' sets and invokeUSBP reads. Changing the exchange type reloads the factory program and rebuilds
' the tree through the default frmMain instance.
#Region "Imports"

Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Threading
Imports AxMSCommLib
Imports Microsoft.VisualBasic.Compatibility

Imports System.ComponentModel
#End Region

Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form

	'Guarda los mensajes de error

	Public WithEvents ImageList2 As System.Windows.Forms.ImageList
	Public WithEvents sbStatusBar As System.Windows.Forms.StatusStrip
	Public WithEvents tvTreeView As System.Windows.Forms.TreeView
	Public WithEvents imgSplitter As System.Windows.Forms.PictureBox

	'Test wheather the comm port is present or not
    Public Shared allowPortTest As Boolean = False
    ''' <summary>
    ''' Set by openInfo when byte 34 of the rxinfo file holds 161. It is Shared, so one value serves
    ''' the whole application. invokeUSBP reads it to pick the HID jar and the "HID" progress label.
    ''' </summary>
    Public Shared isHID As Boolean = False
    Public Shared enableVOIPservice As Boolean = False

    Private Sub SetupSubclassTreeView()
	End Sub
	
	''' <summary>
	''' Shows the text as "action (mode) " on status panel 2 and on the overlay panel. For example,
	''' ("Enviando datos...", "USB") gives "Enviando datos... (USB) ".
	''' </summary>
	Private Sub updateUSBInfoOnProgress(ByVal action As String, ByVal mode As String)
		updateInfoOnTxPanel(action & " (" & mode & ") ")
	End Sub
    ''' <summary>
    ''' Starts cmd hidden with cmdParams and blocks until it exits, with no time-out. A non-empty
    ''' pwd changes the process-wide current directory, and that change remains after the call, so
    ''' later relative paths resolve against it.
    ''' </summary>
    Public Function openWithStartInfo(ByVal cmd As String, ByVal cmdParams As String, ByVal pwd As String) As Boolean
        Try
            Dim newProcess As Diagnostics.Process
            Dim startInfo As New Diagnostics.ProcessStartInfo(cmd)

            ' An empty pwd leaves the current directory as it is.
            If Not pwd.Equals("") Then
                Environment.CurrentDirectory = pwd
            End If
            startInfo.UseShellExecute = False
            startInfo.RedirectStandardOutput = False
            startInfo.WindowStyle = ProcessWindowStyle.Hidden
            startInfo.Arguments = cmdParams
            newProcess = Diagnostics.Process.Start(startInfo)
            newProcess.WaitForExit()

        Catch ex As Exception
            clsBehavior.caught(4, 4, ex, 1)
        End Try
    End Function
    ''' <summary>
    ''' Shows the wiring instructions for a loopback check (pins 2 and 3 joined at the cable end)
    ''' before the Comm824 form runs the test on port_num.
    ''' </summary>
    Public Function serialPortTest(ByVal port_num As Integer) As Boolean
        Dim msg_str As String
        msg_str = "Para realizar este test:" & vbCrLf & _
                  "- Desconectar la central del cable serie." & vbCrLf & _
                  "- Conectar el pin 2 con el 3, en ese extremo del cable," & vbCrLf & _
                  "   para verificar la conexión y el puerto serie." & vbCrLf & vbCrLf
        Windows.Forms.MessageBox.Show(msg_str, "Test LoopBack (Puerto Serie)", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        My.Forms.Comm824.testLBOnSerialPort(port_num)
    End Function
    ''' <summary>
    ''' Runs the plugin executable and waits up to 30000 ms for it. The relative path resolves
    ''' against the current directory, which invokeUSBModule, invokeUSBP and openWithStartInfo can
    ''' change.
    ''' </summary>
    Public Function invokePlugin() As Boolean
        Try
            invokePlugin = False
            Dim texto As String
            Dim constWinStyle As Short
            Dim milisegundos As Integer = 30000 '30 segundos
            Dim constWaitStyle As Boolean = True
            constWinStyle = 1

            texto = ".\\plugins\\testlibusb-win.exe"
            ' AppWinStyle value 1 is NormalFocus. With Wait set to True, Shell blocks the UI
            ' thread until the process ends or the time-out expires.
            Shell(texto, CType(constWinStyle, AppWinStyle), constWaitStyle, milisegundos)
        Catch ex As Exception
            clsBehavior.caught(ErrClasses.Local, ErrCodes.DEFAULT, ex, 1)
        End Try
    End Function
    ''' <summary>
    ''' Builds a command line from the jar chosen for the current exchange, plus a file name and
    ''' operation code, then runs it and waits up to 30 s. Operation 0 receives data, 1 sends data,
    ''' 2 receives info, 3 sends info and 4 opens the license manager. For example, SLX_824 with
    ''' operation 0 runs "javaw -jar SyviZoUSB4.jar rxdata.slx 0". Operation -1 only sets the
    ''' progress text and runs the jar with no arguments. Any other value runs the jar bare and
    ''' leaves the progress text unchanged.
    ''' </summary>
    Public Function invokeUSBModule(ByVal operation As Integer) As Boolean
        Try
            invokeUSBModule = False
            Dim idPBX, jarName As String
            Dim idProceso As Integer
            Dim constWinStyle As Short
            Dim milisegundos As Integer = 30000 '30 segundos
            Dim constWaitStyle As Boolean = True
            constWinStyle = 1
            idProceso = 0
            jarName = "javaw -jar SyviZoUSB.jar"
            idPBX = "412"

            ' PBX ids not listed here keep the Aviu 4.12 jar and the "412" suffix set above.
            Select Case clsPBX.pbxID
                Case clsPBX.ID.AVIU_412
                    jarName = "javaw -jar SyviZoUSB.jar"
                    idPBX = "412"
                Case clsPBX.ID.TKX_ID, clsPBX.ID.CIO_64, clsPBX.ID.CIO_160
                    jarName = "javaw -jar SyviZoUSB3.jar"
                    idPBX = "cio"
                Case clsPBX.ID.SLX_824
                    jarName = "javaw -jar SyviZoUSB4.jar"
                    idPBX = "slx"
                Case clsPBX.ID.CIO_PPT
                    jarName = "javaw -jar SyviZoUSB7.jar"
                    idPBX = "cpp"
                Case clsPBX.ID.AVIU_208
                    jarName = "javaw -jar SyviZoUSB6.jar"
                    idPBX = "208"
                Case clsPBX.ID.AVIU_PPT
                    jarName = "javaw -jar SyviZoUSB8.jar"
                    idPBX = "app"
            End Select

            ' These checks are mutually exclusive, so at most one suffix is appended to the
            ' command line.
            If operation = -1 Then
                updateUSBInfoOnProgress("Testing...", "USB")
            End If
            If operation = 0 Then
                jarName = jarName & " rxdata." & idPBX & " 0"
                updateUSBInfoOnProgress("Recibiendo datos...", "USB")
            End If
            If operation = 1 Then
                jarName = jarName & " txdata." & idPBX & " 1"
                updateUSBInfoOnProgress("Enviando datos...", "USB")
            End If
            If operation = 2 Then
                jarName = jarName & " rxinfo." & idPBX & " 2"
                updateUSBInfoOnProgress("Recibiendo info...", "USB")
            End If
            If operation = 3 Then
                jarName = jarName & " txinfo." & idPBX & " 3"
                updateUSBInfoOnProgress("Enviando info...", "USB")
            End If
            If operation = 4 Then
                jarName = jarName & " licensemanager"
                updateUSBInfoOnProgress("Administrador de licencias...", "USB")
            End If
            ' Lets the progress text repaint before Shell blocks the UI thread for up to 30
            ' seconds.
            My.Application.DoEvents()
            ' The jar name is relative, so the working directory must be the application folder
            ' for javaw to find it.
            System.Environment.CurrentDirectory = clsBehavior.appPath
            idProceso = Shell(jarName, CType(constWinStyle, AppWinStyle), constWaitStyle, milisegundos)
            ' The send is marked as successful once the jar has ended within the time-out (Shell
            ' then returns 0, and the process id when the time ran out). The Catch below marks it
            ' as failed.
            If operation = 1 Then
                ' Only the send-data operation updates Estado.Central. updatePBXPanelOnStatusBar
                ' reads this flag to show "Datos transmitidos".
                Module1.Estado.Central = (idProceso = 0) 'success writing to the PBX
            End If
        Catch ex As Exception
            clsBehavior.caught(ErrClasses.Local, ErrCodes.DEFAULT, ex, 1)
            Module1.Estado.Central = False 'failure writing to the PBX
        End Try
    End Function
    ''' <summary>
    ''' Starts ProcessPath with Args and waits up to 10 s. A process that is still running gets a
    ''' close request if it responds, and is killed if it does not. WaitForInputIdle throws for a
    ''' process without a message loop, and that exception lands in the same Catch as a failed
    ''' start.
    ''' </summary>
    Public Sub ShellAndWait(ByVal ProcessPath As String, ByVal Args As String)
        Try
            Dim p As Process
            Dim startInfo As ProcessStartInfo
            Dim timeout As Integer = 10000
            startInfo = New ProcessStartInfo()
            startInfo.FileName = ProcessPath
            startInfo.Arguments = Args
            startInfo.WindowStyle = ProcessWindowStyle.Normal
            p = Process.Start(startInfo)
            p.WaitForInputIdle()
            p.WaitForExit(timeout)

            If Not p.HasExited Then
                If p.Responding Then
                    p.CloseMainWindow()
                Else
                    p.Kill()
                End If
            End If

            MessageBox.Show("Code continuing...")
        Catch
            MessageBox.Show("Could not start process:|" & ProcessPath & "|", "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Runs the message-manager jar and waits up to 30 s, then refreshes the status bar and
    ''' re-enables the form. Passing c = 99 appends "licensemanager" to the command line.
    ''' </summary>
    Public Function invokeUSBP(ByVal c As Short, ByVal p As Short, ByVal m As Short) As Boolean
        Try
            invokeUSBP = False
            Dim texto As String
            Dim constWinStyle As Short
            Dim milisegundos As Integer = 30000 '30 segundos
            Dim constWaitStyle As Boolean = True
            constWinStyle = 1

            texto = ""
            texto = "javaw -jar CallaviaMSG.jar"
            ' Only Aviu 2.8 passes the aviu28 argument, and only Aviu 2.8 switches to the HID
            ' jar when openInfo found a HID device.
            If clsPBX.getPbxID() = clsPBX.ID.AVIU_208 Then
                texto = "javaw -jar CallaviaMSG.jar aviu28"
                ' isHID comes from the last openInfo run, so a stale value remains until the info
                ' file is read again.
                If isHID Then
                    texto = "javaw -jar CallaviaMSGH.jar aviu28"
                End If
            End If

            ' The panel label follows isHID for every exchange type, even though only AVIU_208
            ' switches the jar.
            If isHID Then
                updateUSBInfoOnProgress("Administrador de mensajes", "HID")
            Else
                updateUSBInfoOnProgress("Administrador de mensajes", "USB")
            End If

            If c = 99 Then
                texto = texto & " licensemanager"
                updateUSBInfoOnProgress("Administrador de licencias...", "USB")
            End If

            My.Application.DoEvents()
            Environment.CurrentDirectory = clsBehavior.appPath
            Shell(texto, CType(constWinStyle, AppWinStyle), constWaitStyle, milisegundos)

            ' Runs after the external process has returned or timed out, so the status bar
            ' reflects whatever state the jar left behind.
            Actualiza_estado()
            hideProgressBar()
            Me.Enabled = True
            Me.Show()
        Catch ex As Exception
            clsBehavior.caught(ErrClasses.Local, ErrCodes.DEFAULT, ex, 1)
        End Try
    End Function
    ''' <summary>
    ''' Deletes rxdata (isrx True) or txdata, using the exchange's file extension, so that a later
    ''' read cannot pick up a file left by an earlier transfer. File.Delete does not throw when the
    ''' file is missing, so a missing file still returns True.
    ''' </summary>
    Public Function cleanDataFile(ByVal isrx As Boolean) As Boolean
        Dim miArchivo As String = ""
        cleanDataFile = False
        Try
            If isrx Then
                miArchivo = My.Application.Info.DirectoryPath & "\rxdata" & clsPBX.clsFileExtension
            Else
                miArchivo = My.Application.Info.DirectoryPath & "\txdata" & clsPBX.clsFileExtension
            End If
            File.Delete(miArchivo)
            cleanDataFile = True
        Catch ex As Exception
            ' Reaching the Catch means Delete threw before the flag was set, so the
            ' write-permission message is shown with the file path.
            If Not cleanDataFile Then 'error de escritura
                Dim msgProp As String = "ERROR: El usuario no tiene permiso de escritura. "
                msgProp = msgProp & "Archivo: " & miArchivo
                showErrorOnToolStrip(msgProp)
            End If
            clsBehavior.caught(ErrClasses.Local, ErrCodes.DEFAULT, ex, 3)
        End Try
    End Function
    ''' <summary>
    ''' Same as cleanDataFile but for the rxinfo/txinfo files that the info operations (2 and 3)
    ''' exchange.
    ''' </summary>
    Public Function cleanInfoFile(ByVal isrx As Boolean) As Boolean
        Dim miArchivo As String = ""
        cleanInfoFile = False
        Try
            If isrx Then
                miArchivo = My.Application.Info.DirectoryPath & "\rxinfo" & clsPBX.clsFileExtension
            Else
                miArchivo = My.Application.Info.DirectoryPath & "\txinfo" & clsPBX.clsFileExtension
            End If
            File.Delete(miArchivo)
            cleanInfoFile = True
        Catch ex As Exception
            If Not cleanInfoFile Then
                Dim msgProp As String = "ERROR: El usuario no tiene permiso de escritura. "
                msgProp = msgProp & "Archivo: " & miArchivo
                showErrorOnToolStrip(msgProp)
            End If
            clsBehavior.caught(ErrClasses.Local, ErrCodes.DEFAULT, ex, 3)
        End Try
    End Function
    ''' <summary>
    ''' Reads the program and directory from the exchange. In USB mode it deletes rxdata, runs the
    ''' jar in receive mode, optionally validates the AVIU_208 device, and then loads rxdata with
    ''' Abrir_archivo. Over serial, the Comm824 form performs the transfer and is then closed.
    ''' </summary>
    Private Sub Traer_Programacion_y_agenda()
        Dim isValidDevice As Boolean = False
        showProgressBar()
        Me.Enabled = False
        If clsPBX.clsUSBmode Then
            ' The form is re-enabled before the early exit below, so a failed delete does not
            ' leave it disabled. Actualiza_estado then hides the progress bar.
            Me.Enabled = True
            If Not cleanDataFile(True) Then Actualiza_estado() : Exit Sub
            invokeUSBModule(0) 'modo recepcion de datos
            Me.Show()
            ' Only AVIU_208 fetches the info file. Its result sets pbxSMDeviceLicenseValid, which
            ' updatePreatPanelOnStatusBar turns into "No detectado" when the result is False.
            If clsPBX.getPbxID() = clsPBX.ID.AVIU_208 Then
                clsPBX.pbxSMFactoryReset = False
                isValidDevice = validateDeviceLicense(True)
                clsPBX.pbxSMDeviceLicenseValid = isValidDevice
            End If
            Abrir_archivo(0, False)
        Else 'uso del puerto RS232
            My.Forms.Comm824.Traer_programa_y_agenda()
            My.Forms.Comm824.Close()
        End If
        Mostrar_propiedades(Clave_nodo_visible)
        Actualiza_estado()
        hideProgressBar()
        Me.Enabled = True
        Me.Show()
        muestra_flexibles()
    End Sub
    ''' <summary>
    ''' Deletes any old rxinfo, has the jar fetch a new one (operation 2), and parses it. The order
    ''' matters: without the delete, openInfo could validate a file from an earlier run.
    ''' </summary>
    Private Function validateDeviceLicense(ByVal update_preat_info As Boolean) As Boolean
        cleanInfoFile(True) 'remover archivo si existia
        invokeUSBModule(2) 'traer archivo con info de licencia
        validateDeviceLicense = openInfo(update_preat_info) 'abrie el archivo en memoria y ve si es licencia valida
    End Function
    ''' <summary>
    ''' Reads the whole rxinfo file and returns True only when it holds at least 64 bytes, bytes 31
    ''' to 33 match the marker, and byte 34 equals MAX_INTERNOS or 161. Any exception, including a
    ''' missing file, is swallowed and gives False.
    ''' </summary>
    Private Function openInfo(ByVal update_preat_info As Boolean) As Boolean
        Dim bytesRead As Integer
        Dim tmp, tmp2 As Double
        Dim arch As String
        Dim BytesToRead, min1, min2 As Integer
        openInfo = False
        BytesToRead = 64
        min1 = 0
        min2 = 0
        tmp = 0
        tmp2 = 0

        arch = My.Application.Info.DirectoryPath & "\rxinfo" & clsPBX.clsFileExtension
        Try
            Dim DataBuffer() As Byte
            'Abre el archivo
            Dim fs1 As FileStream = New FileStream(arch, FileMode.Open)
            'Redimenciona la variable DATA
            ReDim DataBuffer(CInt(fs1.Length - 1))
            bytesRead = fs1.Read(DataBuffer, 0, CInt(fs1.Length))
            fs1.Close()
            ' An empty file gives a zero-length buffer and a read count of 0, so it exits here
            ' before any index is touched.
            If bytesRead < BytesToRead Then 'file does not have enough info
                openInfo = False
                Exit Function
            End If
            'validate only magic init numbers 170, 85, 42 to verify the file
            If DataBuffer(31) = 170 And DataBuffer(32) = 85 And DataBuffer(33) = 42 And _
                (DataBuffer(34) = MAX_INTERNOS Or DataBuffer(34) = 161) Then
                openInfo = True
                ' isHID is changed only inside the marker check, so a file without the marker
                ' leaves the previous value.
                If DataBuffer(34) = 161 Then
                    isHID = True
                Else
                    isHID = False
                End If
            End If
            ' This step runs whether or not the marker matched, so message times are taken from
            ' any file of 64 bytes or more.
            If update_preat_info Then
                'Read Mensaje 1
                min1 = DataBuffer(35) * 256 + DataBuffer(36)
                min2 = DataBuffer(37) * 256 + DataBuffer(38)
                tmp = min1 / 10.0
                tmp2 = min2 / 10.0
                clsPBX.pbxSMMsg1Time = Str(tmp).TrimStart()
                clsPBX.pbxSMMsg2Time = Str(tmp2).TrimStart()
            Else
                clsPBX.pbxSMMsg1Time = ""
                clsPBX.pbxSMMsg2Time = ""
            End If
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Individual directories can be read only over the serial port. USB mode shows a warning, but
    ''' the form still goes through the same disable, refresh and re-enable steps.
    ''' </summary>
    Private Sub Trae_agendas_individuales()
        showProgressBar()
        Me.Enabled = False
        If clsPBX.clsUSBmode Then
            System.Windows.Forms.MessageBox.Show("Operación no disponible" & vbCrLf & "con el puerto de comunicación" & vbCrLf & "seleccionado.", "Programador Callavia", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else 'uso del puerto RS232
            My.Forms.Comm824.Trae_agendas_individuales()
            My.Forms.Comm824.Close()
        End If
        Mostrar_propiedades(Clave_nodo_visible)
        hideProgressBar()
        Me.Enabled = True
        Me.Show()
    End Sub
    ''' <summary>
    ''' Reads the input-output board program over serial only. Unlike the directory routine, it also
    ''' refreshes the status bar and the flexible numbers afterwards.
    ''' </summary>
    Private Sub Traer_entradas_salidas()
        showProgressBar()
        Me.Enabled = False
        If clsPBX.clsUSBmode Then
            System.Windows.Forms.MessageBox.Show("Operación no disponible" & vbCrLf & "con el puerto de comunicación" & vbCrLf & "seleccionado.", "Programador Callavia", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else 'uso del puerto RS232
            My.Forms.Comm824.Traer_entradas_salidas()
            My.Forms.Comm824.Close()
        End If
        Mostrar_propiedades(Clave_nodo_visible)
        Actualiza_estado()
        hideProgressBar()
        Me.Enabled = True
        Me.Show()
        muestra_flexibles()
    End Sub
    ''' <summary>
    ''' Returns True only when the user clicks Yes. The default button is No, so pressing Enter
    ''' cancels.
    ''' </summary>
    Public Function confirmAction(ByVal text As String) As Boolean
        confirmAction = False
        If MessageBox.Show(text, "Programador Callavia", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
            confirmAction = True
        End If
    End Function
    ''' <summary>
    ''' Sends the program and directory after confirmation. In USB mode it deletes the old txdata,
    ''' writes a new one with Guardar_archivo, and runs the jar in send mode. A failed delete skips
    ''' both steps, so the jar never sends a stale file.
    ''' </summary>
    Private Sub Enviar_Programacion_y_agenda()
        Dim hayErrores As Boolean = False

        If Not confirmAction("Esta acción sobre-escribirá la programación" & vbCrLf & "actual de la central inteligente." & vbCrLf & vbCrLf & "Está seguro que desea continuar?") Then Exit Sub
        
        showProgressBar()
        Me.Enabled = False
        If clsPBX.clsUSBmode Then
            If Not cleanDataFile(False) Then hayErrores = True
            ' Set before Guardar_archivo, which runs right after it, so that call sees the flag
            ' set.
            saveAsMap = True
            If Not hayErrores Then
                Guardar_archivo(False)
                invokeUSBModule(1) 'modo transmision de datos
            End If
            Me.Show()
        Else 'uso del puerto RS232
            My.Forms.Comm824.Enviar_programa_y_agenda()
            My.Forms.Comm824.Close()
        End If
        Actualiza_estado()
        Mostrar_propiedades(Clave_nodo_visible)
        ' Runs after the transfer so the tree is rebuilt for the current pre-attendant mode.
        ' changePreat forces mode 2 for the Aviu models.
        changePreat(clsPBX.clsPreatMode)
        hideProgressBar()
        Me.Enabled = True
        Me.Show()
    End Sub
    ''' <summary>
    ''' Like the directory read, this send works only over the serial port.
    ''' </summary>
    Private Sub Enviar_agendas_individuales()
        showProgressBar()
        Me.Enabled = False
        If clsPBX.clsUSBmode Then
            System.Windows.Forms.MessageBox.Show("Operación no disponible" & vbCrLf & "con el puerto de comunicación" & vbCrLf & "seleccionado.", "Programador Callavia", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else 'uso del puerto RS232
            My.Forms.Comm824.Enviar_agendas_individuales()
            My.Forms.Comm824.Close()
        End If
        Mostrar_propiedades(Clave_nodo_visible)
        hideProgressBar()
        Me.Enabled = True
        Me.Show()
    End Sub
    ''' <summary>
    ''' Sends the input-output board program after confirmation, and only over the serial port.
    ''' </summary>
    Private Sub Enviar_entradas_salidas()
        If Not confirmAction("Esta acción sobre-escribirá la programación" & vbCrLf & "actual de la placa entrada-salida en la" & vbCrLf & "central inteligente" & vbCrLf & vbCrLf & "Está seguro que desea continuar?") Then Exit Sub
        
        showProgressBar()
        Me.Enabled = False
        If clsPBX.clsUSBmode Then
            System.Windows.Forms.MessageBox.Show("Operación no disponible" & vbCrLf & "con el puerto de comunicación" & vbCrLf & "seleccionado.", "Programador Callavia", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else 'uso del puerto RS232
            My.Forms.Comm824.Enviar_entradas_salidas()
            My.Forms.Comm824.Close()
        End If
        Mostrar_propiedades(Clave_nodo_visible)
        hideProgressBar()
        Me.Enabled = True
        Me.Show()
    End Sub
    ''' <summary>
    ''' Takes the PC clock, confirms with the user, stores the date and time in clsPBX, and sends
    ''' them. USB mode writes txinfo and runs the jar with operation 3; serial mode uses Comm824.
    ''' </summary>
    Private Sub Enviar_fecha_y_hora()
        Dim date_time As String
        Dim date2, time2 As String
        ' The invariant culture always gives a fixed 19-character layout with "/" and ":"
        ' separators. The date is characters 0 to 9, position 10 is a space, and the time is
        ' characters 11 to 18.
        date_time = Now.ToString("dd/MM/yyyy HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
        date2 = date_time.Substring(0, 10)
        time2 = date_time.Substring(11, 8)
        If Not confirmAction("Enviar hora y fecha a la central:" & vbCrLf & date_time & vbCrLf & vbCrLf & "Esta acción sincronizará la hora y fecha" & vbCrLf & "de la central con la que tiene su PC" & vbCrLf & "actualmente." & vbCrLf & vbCrLf & "Está seguro que desea continuar?") Then Exit Sub
        ' The values are stored before the send so that write_txinfo can include them in the info
        ' file.
        clsPBX.stoDateSent = date2
        clsPBX.stoTimeSent = time2
        showProgressBar()
        Me.Enabled = False
        If clsPBX.clsUSBmode Then
            write_txinfo()
            invokeUSBModule(3) 'escritura con el modulo USB
            Me.Show()
        Else 'uso del puerto RS232
            My.Forms.Comm824.Enviar_fecha_y_hora_de_la_PC()
            My.Forms.Comm824.Close()
        End If
        hideProgressBar()
        Me.Enabled = True
        Me.Show()
        Mostrar_propiedades("")
        Me.Refresh()
        updateTreePanel()
    End Sub
    ''' <summary>
    ''' Returns the new Visible value, which is True immediately after it is set.
    ''' </summary>
    Public Function showProgressBar() As Boolean
        ToolStripProgressBar1.Visible = True
        showProgressBar = ToolStripProgressBar1.Visible
    End Function
    ''' <summary>
    ''' Also hides the overlay panel that updateInfoOnOverPanel shows, so progress text does not
    ''' stay on screen after a transfer.
    ''' </summary>
    Public Function hideProgressBar() As Boolean
        ToolStripProgressBar1.Visible = False
        hideProgressBar = ToolStripProgressBar1.Visible
        If OverPanel.Visible Then
            OverPanel.Visible = False
        End If
    End Function
    Public Sub updateInfoOnTxPanel(ByVal text As String)
        ' Panel 2 is shared with the exchange status, so the next Actualiza_estado call overwrites
        ' this progress text.
        sbStatusBar.Items(2).Enabled = True
        sbStatusBar.Items(2).Text = text
        updateInfoOnOverPanel(text)
    End Sub
    Public Sub updateInfoOnOverPanel(ByVal text As String)
        OverPanel.Visible = True
        ' The blank lines before and after pad the text vertically inside the label.
        Label3.Text = vbCrLf & " " & text & vbCrLf & " "
    End Sub
    Public Sub updateInfoOnPbxPanel(ByVal text As String)
    End Sub
    ''' <summary>
    ''' Shows "Datos transmitidos" once a USB send has set Estado.Central. Otherwise it shows the
    ''' exchange name.
    ''' </summary>
    Public Sub updatePBXPanelOnStatusBar()
        If Module1.Estado.Central Then
            sbStatusBar.Items(2).Text = "PBX: Datos transmitidos"
        Else
            sbStatusBar.Items(2).Text = "PBX: " & clsPBX.clsCentralName
        End If
    End Sub
    ''' <summary>
    ''' Later checks overwrite earlier ones, so the order sets the precedence. Normal or MultiEmp
    ''' comes first, then "No detectado" for an unlicensed AVIU_208, then VoiceMail, and finally "No
    ''' disponible" for the two PPT models, which wins over all others.
    ''' </summary>
    Public Sub updatePreatPanelOnStatusBar()
        If Module1.ModoPreatencion Then
            sbStatusBar.Items(3).Text = "M.Preat: Normal"
            sbStatusBar.Items(3).Image = ImageList2.Images(0)
            sbStatusBar.Items(3).ToolTipText = "En modo Normal sólo se programa el preatendedor 1"
        Else
            sbStatusBar.Items(3).Text = "M.Preat: MultiEmp."
            sbStatusBar.Items(3).Image = ImageList2.Images(1)
            sbStatusBar.Items(3).ToolTipText = "En modo MultiEmpresa los preatendedores se programan independientemente"
        End If

        ' VB's And does not short-circuit, so both operands are evaluated. The result matches
        ' AndAlso here only because both are plain Boolean reads.
        If clsPBX.getPbxID() = clsPBX.ID.AVIU_208 And Not clsPBX.pbxSMDeviceLicenseValid Then 'no se detectó el equipo cuando debe funcionar VoiceMail
            sbStatusBar.Items(3).Text = "M.Preat: No detectado"
            sbStatusBar.Items(3).Image = ImageList2.Images(3)
            sbStatusBar.Items(3).ToolTipText = "No detectado, se realiza programación off-line"
        End If

        If Module1.PreatByVoiceMail Then
            sbStatusBar.Items(3).Text = "M.Preat: VoiceMail"
            sbStatusBar.Items(3).Image = ImageList2.Images(2)
            sbStatusBar.Items(3).ToolTipText = "En modo VoiceMail la preatención se programa en ese equipo externo"
        End If

        If clsPBX.getPbxID() = clsPBX.ID.AVIU_PPT Or clsPBX.getPbxID() = clsPBX.ID.CIO_PPT Then
            sbStatusBar.Items(3).Text = "M.Preat: No disponible"
            sbStatusBar.Items(3).Image = ImageList2.Images(3)
            sbStatusBar.Items(3).ToolTipText = "No disponible en este equipo"
        End If
    End Sub
    ''' <summary>
    ''' Joins panels 0 to 3 into one tooltip, so the tooltip must be set after the panels have been
    ''' updated.
    ''' </summary>
    Private Sub setToolTipOnStatusBar()
        Dim tip As String

        tip = sbStatusBar.Items(0).Text & vbCrLf
        tip = tip & sbStatusBar.Items(1).Text & vbCrLf
        tip = tip & sbStatusBar.Items(2).Text & vbCrLf
        tip = tip & sbStatusBar.Items(3).Text
        Me.ToolTip1.SetToolTip(sbStatusBar, tip)
    End Sub
    Public Sub updateStatusBar()
        Actualiza_estado()
    End Sub
    ''' <summary>
    ''' Rebuilds the status bar from the shared state: program origin, file name and modified flag,
    ''' exchange panel, pre-attendant panel, then tooltip. It also hides the progress bar, so every
    ''' caller ends with the overlay cleared.
    ''' </summary>
    Private Sub Actualiza_estado()
        overridePreat()
        ' Any other origin value leaves the previous program-origin text unchanged.
        Select Case Module1.Estado.Programa
            Case ORIGEN_PROGRAMA.OP_FABRICA
                sbStatusBar.Items(idxPanelProgSB).Text = "PROG: de fábrica"
            
            Case ORIGEN_PROGRAMA.OP_ARCHIVO
                sbStatusBar.Items(idxPanelProgSB).Text = "PROG: de archivo"
            
            Case ORIGEN_PROGRAMA.OP_CENTRAL
                sbStatusBar.Items(idxPanelProgSB).Text = "PROG: de central"
        End Select

        sbStatusBar.Items(1).Text = "ARCHIVO"
        ' For example, a modified file "a.dat" shows "ARCHIVO (MOD.): a.dat", and no open file
        ' shows "ARCHIVO: ".
        If Not Module1.Estado.Archivo = "" Then 'un archivo ha sido abierto
            If Module1.Estado.Modificada Then
                sbStatusBar.Items(1).Text = sbStatusBar.Items(1).Text & " (MOD.): " & Module1.Estado.Archivo
            Else
                sbStatusBar.Items(1).Text = sbStatusBar.Items(1).Text & " (NO MOD.): " & Module1.Estado.Archivo
            End If
        Else
            sbStatusBar.Items(1).Text = sbStatusBar.Items(1).Text & ": "
        End If

        updatePBXPanelOnStatusBar()
        updatePreatPanelOnStatusBar()
        setToolTipOnStatusBar()
        hideProgressBar()
        
        clsPBX.updateProgrammerVersion(clsPBX.stoProgrammerVersion) 'update info with no controls disabling
    End Sub
    ''' <summary>
    ''' Always returns True. It uses the default frmMain instance, so it can be called from shared
    ''' code.
    ''' </summary>
    Public Shared Function setInfoOnTitleBar(ByVal pbx As String, ByVal port As String) As Boolean
        setInfoOnTitleBar = True
        My.Forms.frmMain.Text = My.Application.Info.Title & " - [PBX: " & pbx & " | Port: " & port & "]"
        My.Forms.frmMain.Refresh()
    End Function
    ''' <summary>
    ''' Sets the new exchange id, saves it and the IPints value to the INI file, then reloads
    ''' everything for the new exchange. Str puts a leading space before non-negative numbers, so 3
    ''' is written as " 3".
    ''' </summary>
    Public Shared Function saveAndChangePBX(ByVal Num_PBX As Integer) As Boolean
        clsPBX.setPbxID(Num_PBX)
        Utiles.writeINI(Module1.sINIFile, "Settings", "PBX", Str(Num_PBX))
        Utiles.writeINI(Module1.sINIFile, "Settings", "IPints", Str(clsPBX.clsIPints))
        changePBX()
        ' The menu items depend on the exchange chosen above, so this check must come after
        ' changePBX.
        If clsPBX.clsMenuAIO Then 'explicit direction agenda
            My.Forms.frmMain.controlAIOMenuItems(True)
        Else
            My.Forms.frmMain.controlAIOMenuItems(False)
        End If
    End Function
    ''' <summary>
    ''' Clears the stored STO and SM data and loads the factory program, leaving the exchange id as
    ''' it was on entry.
    ''' </summary>
    Public Shared Function beforeChangePBX() As Boolean
        ' Este procedimiento carga los datos de los flexibles
        ' y los deja como se dejan cuando se crea la instancia
        Dim old_pbxid As Integer = 0

        ' The data is cleared before the factory program loads, so nothing from the previous
        ' exchange survives the switch.
        clsPBX.clearSTOdata()
        clsPBX.clearSMdata()
        old_pbxid = clsPBX.getPbxID()
        ' For Aviu 2.8 the id is switched to Aviu 4.12 only while the factory program loads, then set
        ' back. Skipping the restore would leave the whole application treating the exchange as
        ' Aviu 4.12.
        If old_pbxid = clsPBX.ID.AVIU_208 Then
            clsPBX.setPbxID(clsPBX.ID.AVIU_412)
        End If
        Module1.Programa_de_fabrica() '"flexibles"
        If old_pbxid = clsPBX.ID.AVIU_208 Then
            clsPBX.setPbxID(clsPBX.ID.AVIU_208)
        End If
    End Function
    ''' <summary>
    ''' Resets data for the current exchange id, rebuilds the tree, turns off the voice-mail
    ''' pre-attendant flags, applies the pre-attendant mode, and loads the factory program again.
    ''' The second Programa_de_fabrica call runs with the voice-mail flags already False.
    ''' </summary>
    Public Shared Function changePBX() As Boolean
        ' si es otro pbx carga el programa de fabrica
        ' y actualiza el arbol en su conjunto
        '=======================================================
        'this invokes the clsPBX class to set: prefixes, cola estática,
        'ocupada automatica, discado directo
        changePBX = True

        beforeChangePBX()

        My.Forms.frmMain.tvTreeView.Nodes.Clear() ' Nuevo arbol
        My.Forms.frmMain.CrearArbol() ' =>arbol para el pbx actual
        My.Forms.frmMain.Click_central()
        
        Module1.PreatByVoiceMail = False 'restore VoiceMail disabled preatencion
        Module1.gEnableVMPorts = False 'disable voice mail ports

        changePreat(clsPBX.clsPreatMode)
        Module1.Programa_de_fabrica()
    End Function
    ''' <summary>
    ''' Mode 0 turns on clsPreatVM but keeps the stored clsPreatMode, while any other mode is stored
    ''' with clsPreatVM off. The three Aviu ids always override this with clsPreatVM off, mode 2 and
    ''' ModoPreatencion True. The tree is then rebuilt so it reflects the mode.
    ''' </summary>
    Public Shared Function changePreat(ByVal mode As Short) As Boolean
        changePreat = True

        If mode = 0 Then
            clsPBX.clsPreatVM = True
        Else 'multi-empresa
            clsPBX.clsPreatVM = False
            clsPBX.clsPreatMode = mode
        End If
        If clsPBX.pbxID = clsPBX.ID.AVIU_412 Or clsPBX.pbxID = clsPBX.ID.AVIU_PPT Or clsPBX.pbxID = clsPBX.ID.AVIU_208 Then
            clsPBX.clsPreatVM = False
            clsPBX.clsPreatMode = 2
            Module1.ModoPreatencion = True
        End If
        My.Forms.frmMain.tvTreeView.Nodes.Clear() ' Nuevo arbol
        My.Forms.frmMain.CrearArbol() ' =>arbol para el pbx actual
        My.Forms.frmMain.Click_central()
    End Function
    ''' <summary>
    ''' Always returns True. It rebuilds the tree on the default frmMain instance and reselects the
    ''' exchange node.
    ''' </summary>
    Public Shared Function updateTreePanel() As Boolean
        updateTreePanel = True
        My.Forms.frmMain.tvTreeView.Nodes.Clear() ' Nuevo arbol
        My.Forms.frmMain.CrearArbol() ' =>arbol para el pbx actual
        My.Forms.frmMain.Click_central()
    End Function
	
    Private Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' InitProgram runs before the application path and tree are set up. Utiles.errorW, checked
        ' at the end of this handler, can report a write error from this step.
        Utiles.InitProgram()

        clsBehavior.appPath = System.Windows.Forms.Application.StartupPath 
        ' The tree is built only when empty, so a tree created earlier is kept.
        If Me.tvTreeView.Nodes.Count = 0 Then CrearArbol()

        sale_con_escape = False
        Module1.ModoPreatencion = True
        Module1.PreatByVoiceMail = False
        Module1.gEnableVMPorts = False

        'Notas
        msg_de_error(1) = "El valor ingresado no es válido"
        msg_de_error(2) = "El número flexible no es válido."
        msg_de_error(3) = "No se puede hacer desvíos a internos que ya esten desviados."
        msg_de_error(4) = "El número flexible ingresado no corresponde a ningún interno."
        msg_de_error(5) = "El horario ingresado no es válido"
        msg_de_error(6) = "El número base ingresado no es válido"
        msg_de_error(7) = "No se puede desviar al mismo interno desviado"
        msg_de_error(8) = "Debe ingresar 6 dígitos para esta clave (teleprogramación)"
        msg_de_error(9) = "Debe ingresar al menos 4 dígitos para este valor"
        msg_de_error(10) = "Debe ingresar una dirección IP" & vbCrLf & _
                            "de la forma: aaa.bbb.ccc.ddd" & vbCrLf & _
                            "sin los puntos." & vbCrLf & vbCrLf & _
                            "Por ejemplo: 192.168.1.231" & vbCrLf & _
                            "equivalente a: 192.168.001.231" & vbCrLf & _
                            "debe ingresarse como: 192168001231" & vbCrLf & _
                            "(siempre 12 dígitos sin punto)." & vbCrLf & vbCrLf & _
                            "Ningún campo puede ser mayor que 255," & vbCrLf & _
                            "el máximo valor permitido es 255.255.255.255"

        ' Called directly to apply the minimum width and splitter layout. It also runs
        ' Actualiza_estado.
        frmMain_Resize(Me, New System.EventArgs())

        Module1.activateMainFrame()
        Click_central()

        hideProgressBar()
        relocateComponents()

        My.Forms.SplashScreen.Show()
        My.Forms.SplashScreen.Refresh() ' pinta ya: el hilo queda ocupado hasta cerrarla

        If Me.WindowState <> System.Windows.Forms.FormWindowState.Maximized Then
            Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        End If
        ' Passing the current id runs the full change path (INI write, factory program, tree,
        ' menus) once at startup.
        saveAndChangePBX(clsPBX.getPbxID()) 'do an initialization on first run
        ' Keeps the splash screen on screen briefly. The thread is blocked during the pause, so
        ' the splash cannot repaint, which is why it was refreshed earlier.
        System.Threading.Thread.Sleep(800)
        Me.Show()
        
        My.Forms.SplashScreen.Close()

        If (Utiles.errorW) Then 'mostrar error en barra de estado
            Dim msgProp As String = "ERROR: El usuario no tiene permiso de escritura. " & Utiles.errorWdesc
            showErrorOnToolStrip(msgProp)
        End If

    End Sub
    ''' <summary>
    ''' Tells the user which exchange will be selected next time, then runs the same unsaved-changes
    ''' check as a normal close.
    ''' </summary>
    Public Sub close_frmMain()
        Dim closingArgs As New System.Windows.Forms.FormClosingEventArgs(System.Windows.Forms.CloseReason.UserClosing, True)

        MessageBox.Show("Cuando ingrese nuevamente" & vbCrLf & "a este programador estará" & vbCrLf & "seleccionada, por defecto," & vbCrLf & "la central: " & clsPBX.clsCentralName & vbCrLf, "Programador Callavia", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        frmMain_FormClosing(Me, closingArgs)
    End Sub

    ''' <summary>
    ''' End terminates the application at once, either when there are no unsaved changes or when the
    ''' user confirms leaving. Only a refused confirmation reaches the lines below.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason

        If Module1.Estado.Modificada Then
            If confirmAction("Se realizaron modificaciones" & vbCrLf & "que no fueron guardadas." & vbCrLf & vbCrLf & "Está seguro que desea salir?" & vbCrLf) Then End
        Else
            End
        End If

        ' Setting Cancel keeps the form open when the user declines to discard changes.
        Cancel = True

        eventArgs.Cancel = Cancel

    End Sub
    Private Sub frmMain_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        ' Layout is skipped while the form is hidden.
        If Not Me.Visible Then Exit Sub

        If Me.WindowState <> System.Windows.Forms.FormWindowState.Minimized Then

            ' Keeps the form at least 3000 twips wide, which is 200 pixels at 15 twips per pixel.
            ' The splitter position is converted to twips before the controls are sized.
            If VB6.PixelsToTwipsX(Me.Width) < 3000 Then
                Me.Width = CInt(VB6.TwipsToPixelsX(3000))
            End If

            SizeControls(CType(VB6.PixelsToTwipsX(imgSplitter.Left), Single))

        End If
        ' Runs even when the form is minimized, so every resize also refreshes the status bar and
        ' hides the progress bar.
        Actualiza_estado()
    End Sub
End Class
