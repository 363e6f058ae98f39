Option Strict Off
Option Explicit On

Imports System.Diagnostics
Imports System.IO
Imports System.Linq
Imports System.Threading

' Comunicación con la central (trabajos 15 a 21): por el puerto serie, Comm824 contra el stand-in
' de la central (stubs/exchange/exchange.py) en un pseudo-terminal enlazado como COM9 en la carpeta
' de las pruebas; por el módulo USB, el stand-in stubs/bin/javaw con la memoria de la prueba. Los
' menús se eligen con sus manejadores y los cuadros se contestan con EnUI (Dialogos.vb).
<Collection("mem")>
Public Class ComunicacionTests
    Implements IDisposable

    ''' <summary>
    ''' The stubs folder is five levels above carpeta and holds bin and exchange.
    ''' </summary>
    Private Shared ReadOnly stubs As String = Path.GetFullPath(Path.Combine(carpeta, "../../../../../stubs"))
    ''' <summary>
    ''' The python program puts a symlink to its pseudo-terminal here, and the program opens port 9
    ''' through it.
    ''' </summary>
    Private Shared ReadOnly enlace As String = Path.Combine(carpeta, "COM9")
    Private Shared ReadOnly llamadas_log As String = Path.Combine(carpeta, "stubs-calls.log")
    ''' <summary>
    ''' Each test instance gets its own exchange memory file, which Dispose deletes.
    ''' </summary>
    Private ReadOnly memoria As String = Path.Combine(Path.GetTempPath(), "syvizo_" & Guid.NewGuid().ToString("N") & ".mem")
    ''' <summary>
    ''' Standard error is read on a background thread, so every access to this list takes the lock.
    ''' </summary>
    Private ReadOnly lineas As New List(Of String)          ' lo que anota el stand-in de la central
    Private proceso As Process

    ' Un par guionado para las reglas del protocolo: "eco" responde mal el primer eco; "nak" hace
    ' eco del comando de escritura y su ACK, y contesta NAK a la página (256 bytes y su suma);
    ' "suma" manda tras el ACK del comando de lectura una página con una suma equivocada; "hora"
    ' hace eco de todo y contesta NAK a cada décimo byte (la suma de la fecha y hora).
    Private Const GUION_PAR As String =
        "import os, sys, tty" & vbLf &
        "m, s = os.openpty(); tty.setraw(s)" & vbLf &
        "os.symlink(os.ttyname(s), sys.argv[1])" & vbLf &
        "n = 0" & vbLf &
        "while True:" & vbLf &
        "    for b in os.read(m, 512):" & vbLf &
        "        n += 1" & vbLf &
        "        if sys.argv[2] == 'eco': os.write(m, b'x')" & vbLf &
        "        elif sys.argv[2] == 'hora': os.write(m, bytes([b]) if n % 10 else b'\x15')" & vbLf &
        "        elif n <= 6: os.write(m, bytes([b]) + (b'\x06' + b'\x01' * 257 * (sys.argv[2] == 'suma')) * (n == 6))" & vbLf &
        "        elif n == 263: os.write(m, b'\x15')" & vbLf

    ''' <summary>
    ''' This runs once per class and puts stubs/bin first in PATH, so javaw resolves there.
    ''' </summary>
    Shared Sub New()
        Environment.SetEnvironmentVariable("PATH", stubs & "/bin:" & Environment.GetEnvironmentVariable("PATH"))
    End Sub

    ''' <summary>
    ''' The variable points the javaw program at this test's memory file. The old log and link are
    ''' removed so Conectar waits for a fresh link and Llamadas sees only this test's calls.
    ''' </summary>
    Public Sub New()
        Environment.SetEnvironmentVariable("SYVIZO_EXCHANGE_MEMORY", memoria)
        File.Delete(llamadas_log)
        File.Delete(enlace)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The process is killed and awaited so its pseudo-terminal and link are gone before the
        ' next test connects.
        If proceso IsNot Nothing AndAlso Not proceso.HasExited Then
            proceso.Kill()
            proceso.WaitForExit()
        End If
        File.Delete(enlace)
        File.Delete(memoria)
        Environment.SetEnvironmentVariable("SYVIZO_EXCHANGE_MEMORY", Nothing)
    End Sub

    ' Arranca un programa de python que enlaza COM9 y espera el enlace
    Private Sub Conectar(ByVal ParamArray args() As String)
        ' The arguments are joined with spaces, and standard error is redirected because the
        ' exchange logs there.
        proceso = Process.Start(New ProcessStartInfo("python3", String.Join(" ", args)) With {.UseShellExecute = False, .RedirectStandardError = True})
        AddHandler proceso.ErrorDataReceived, Sub(s, e)
                                                  SyncLock lineas
                                                      If e.Data IsNot Nothing Then lineas.Add(e.Data)
                                                  End SyncLock
                                              End Sub
        ' The handler is attached before reading starts, so no line is missed.
        proceso.BeginErrorReadLine()
        ' The link is awaited up to 100 times at 50 ms, about five seconds. If it never appears
        ' the method returns, and the test fails at its first transfer.
        For i = 1 To 100
            If File.Exists(enlace) Then Exit Sub
            Thread.Sleep(50)
        Next
    End Sub

    Private Sub Intercambio(ByVal ParamArray opciones() As String)
        ' Options such as --loopback or --idle are appended after the fixed port and memory
        ' arguments.
        Conectar({stubs & "/exchange/exchange.py", "--dir", carpeta, "--port", "9", "--memory", memoria}.Concat(opciones).ToArray())
    End Sub

    Private Sub Par(ByVal modo As String)
        ' The script is rewritten to one fixed temp path on each call.
        Dim guion = Path.Combine(Path.GetTempPath(), "syvizo_par.py")
        File.WriteAllText(guion, GUION_PAR)
        ' The script reads the link path as sys.argv[1] and the mode as sys.argv[2].
        Conectar(guion, enlace, modo)
    End Sub

    ''' <summary>
    ''' The exchange may log after the transfer returns, so the lines are checked 40 times at 50 ms,
    ''' about two seconds.
    ''' </summary>
    Private Function Anotado(ByVal texto As String) As Boolean
        For i = 1 To 40
            SyncLock lineas
                If lineas.Exists(Function(l) l.Contains(texto)) Then Return True
            End SyncLock
            Thread.Sleep(50)
        Next
        Return False
    End Function

    ' El Comm824 de My.Forms, el que usan los menús
    Private Shared Function Comm() As Comm824
        Return Global.SyviZo.My.MyProject.Forms.Comm824
    End Function

    ' Los programas java que abrió el programa, en orden
    Private Shared Function Llamadas() As String()
        ' Only lines that start with "javaw -jar" after the 20-character prefix are kept, in the
        ' order they were logged.
        Return File.ReadAllLines(llamadas_log).Select(Function(l) l.Substring(20)).Where(Function(l) l.StartsWith("javaw -jar")).ToArray()
    End Function

    ' frmMain abierto con la central del modelo en el puerto (0 = USB), como la deja frmCentral;
    ' la carpeta del programa, como en frmMain_Load al arrancar desde ella
    Private Shared Function Modelo(ByVal id As Short, ByVal puerto As Short) As frmMain
        ' The globals are set in this order: model id, layout, menu items, port number, port
        ' parameters. appPath is carpeta, so files like txdata.412 and txinfo.412 are written and
        ' read there.
        activateMainFrame()
        Principal()
        Num_PBX = id
        CambiarCentral(id)
        fMainForm.controlAIOMenuItems(clsPBX.clsMenuAIO)
        Num_puerto = puerto
        clsPBX.setPortParameters(puerto)
        clsBehavior.appPath = carpeta
        Return fMainForm
    End Function

    ' Llena mem(desde..hasta) con un patrón y devuelve una copia de mem
    Private Shared Function Patron(ByVal desde As Integer, ByVal hasta As Integer) As Byte()
        For i = desde To hasta
            ' i * 7 alone repeats every 256 bytes, so adding i \ 256 shifts each page. For example
            ' i = 0 gives 0, i = 256 gives 1793 And 255 = 1, and i = 257 gives 1800 And 255 = 8.
            mem(i) = (i * 7 + i \ 256) And &HFF
        Next
        ' The clone copies the whole array, including bytes outside the filled range.
        Return mem.Clone()
    End Function

    Private Shared Sub Igual(ByVal esperado() As Byte, ByVal desde As Integer, ByVal hasta As Integer, ByVal real() As Byte)
        ' The range from desde to hasta is inclusive in both arrays.
        Assert.Equal(esperado.Skip(desde).Take(hasta - desde + 1), real.Skip(desde).Take(hasta - desde + 1))
    End Sub

    <Fact>
    Public Sub Serie_programa_completo_enviado_vuelve_igual_al_traerlo()
        Intercambio()
        Dim enviado() As Byte = Nothing
        Dim vistos = EnUI(Sub()
                              Dim f = Modelo(2, 9)
                              ' &H3BFF is the last byte of page &H3B, the highest page checked.
                              enviado = Patron(0, &H3BFF)
                              f.mnucentralEP_Click(Nothing, Nothing)
                              ' mem is cleared between sending and receiving, so the comparison
                              ' proves the bytes came back from the exchange.
                              Array.Clear(mem, 0, mem.Length)
                              f.mnucentralTP_Click(Nothing, Nothing)
                          End Sub, DialogResult.Yes)
        Assert.Single(vistos)                               ' sólo la confirmación
        Dim equipo = File.ReadAllBytes(memoria)
        For Each p In Enumerable.Range(0, 16).Except({14}).Concat({&H10, &H11, &H3A, &H3B})   ' programa, agenda, preatendedor
            Igual(enviado, p * 256, p * 256 + 255, equipo)
            Igual(enviado, p * 256, p * 256 + 255, mem)
        Next
        Assert.Equal(ORIGEN_PROGRAMA.OP_CENTRAL, Estado.Programa)
        Assert.True(Anotado("le0000 date/time"))
    End Sub

    ' Páginas de preatendedor de cada Tekna elegida tras la Selenia 8.24 (que las tiene en 39-3E):
    ' se envían desde A8 y se traen desde A7 (duración de mensajes, palabra &H5380)
    <Theory>
    <InlineData(1, &HACFF)>
    <InlineData(6, &HA9FF)>
    Public Sub Serie_Tekna_elegida_tras_Selenia_envia_y_trae_sus_paginas_de_preatendedor(ByVal id As Short, ByVal hasta As Integer)
        Intercambio()
        Dim enviado() As Byte = Nothing
        EnUI(Sub()
                 ' Model 2 is selected first, so the test checks that after switching, the chosen
                 ' model's pages start at &HA800.
                 Modelo(2, 9)
                 Dim f = Modelo(id, 9)
                 enviado = Patron(&HA800, hasta)
                 f.mnucentralEP_Click(Nothing, Nothing)
                 ' Only the sent range is cleared, so the bytes around it keep their earlier
                 ' values.
                 Array.Clear(mem, &HA800, hasta - &HA800 + 1)
                 f.mnucentralTP_Click(Nothing, Nothing)
             End Sub, DialogResult.Yes)
        ' Id 1 covers &HA800 to &HACFF, which is five pages, and id 6 covers &HA800 to &HA9FF,
        ' which is two.
        Igual(enviado, &HA800, hasta, File.ReadAllBytes(memoria))
        Igual(enviado, &HA800, hasta, mem)
    End Sub

    <Fact>
    Public Sub USB_programa_completo_enviado_vuelve_igual_al_traerlo()
        Dim enviado() As Byte = Nothing
        Dim vistos = EnUI(Sub()
                              ' Port 0 sends through javaw. The log shows txdata.412 with 1 for
                              ' sending and rxdata.412 with 0 for receiving.
                              Dim f = Modelo(3, 0)
                              enviado = Patron(0, clsPBX.clsFileLength)
                              f.mnucentralEP_Click(Nothing, Nothing)
                              Array.Clear(mem, 0, mem.Length)
                              f.mnucentralTP_Click(Nothing, Nothing)
                          End Sub, DialogResult.Yes)
        Assert.Single(vistos)
        ' The last byte compared is 8127 - 192 = 7935.
        Igual(enviado, 0, 8127 - 192, File.ReadAllBytes(memoria))   ' el mapa deja fuera los últimos 192
        Igual(enviado, 0, 8127 - 192, mem)
        Assert.Equal({"javaw -jar SyviZoUSB.jar txdata.412 1", "javaw -jar SyviZoUSB.jar rxdata.412 0"}, Llamadas())
    End Sub

    <Fact>
    Public Sub Agendas_individuales_van_y_vuelven_por_serie_y_con_USB_no_estan_disponibles()
        Intercambio()
        Dim enviado() As Byte = Nothing, ini, fin As Integer
        Dim vistos = EnUI(Sub()
                              Dim f = Modelo(2, 9)
                              ' Twice the word index gives the byte offset. fin spans
                              ' clsNUM_PAGINAS_AGENDA_IND pages of 256 bytes each.
                              ini = 2 * clsPBX.clsINICIO_AGENDA_IND
                              fin = ini + 256 * clsPBX.clsNUM_PAGINAS_AGENDA_IND - 1
                              enviado = Patron(ini, fin)
                              f.mnucentralEAI_Click(Nothing, Nothing)
                              Array.Clear(mem, 0, mem.Length)
                              f.mnucentralTAI_Click(Nothing, Nothing)
                              Igual(enviado, ini, fin, mem)
                              ' Only the port parameters change to USB, and Num_puerto is left as
                              ' it was. The receive is then refused with the box below, and mem
                              ' stays all zero.
                              clsPBX.setPortParameters(0)
                              Array.Clear(mem, 0, mem.Length)
                              f.mnucentralTAI_Click(Nothing, Nothing)
                          End Sub, DialogResult.OK)
        Igual(enviado, ini, fin, File.ReadAllBytes(memoria))
        Assert.Equal({"Programador Callavia: Operación no disponible" & vbCrLf & "con el puerto de comunicación" & vbCrLf & "seleccionado."}, vistos)
        Assert.True(mem.All(Function(b) b = 0))
    End Sub

    <Fact>
    Public Sub Modulo_de_entradas_y_salidas_va_y_vuelve_por_serie()
        Intercambio()
        Dim enviado() As Byte = Nothing, ini As Integer
        Dim vistos = EnUI(Sub()
                              Dim f = Modelo(6, 9)
                              ' A page holds 128 words, so the word index divided by 128 gives the
                              ' page and 256 times that gives its byte offset. CInt rounds if the
                              ' index is not a multiple of 128, and the range covers 2560 bytes,
                              ' or ten pages.
                              ini = 256 * CInt(clsPBX.clsINICIO_RELE_FECHA / 128)
                              enviado = Patron(ini, ini + 2559)
                              f.mnucentralECMIO_Click(Nothing, Nothing)
                              Array.Clear(mem, 0, mem.Length)
                              f.mnucentralTCMIO_Click(Nothing, Nothing)
                              ' Calling the receive directly afterwards succeeds and leaves its
                              ' port closed.
                              Assert.True(Comm().Traer_entradas_salidas())
                              Assert.False(Comm().MSComm1.PortOpen)     ' cierra su puerto
                          End Sub, DialogResult.Yes)
        Assert.Single(vistos)
        Igual(enviado, ini, ini + 2559, File.ReadAllBytes(memoria))
        Igual(enviado, ini, ini + 2559, mem)
        Assert.True(Anotado("le0001 update"))              ' la central actualiza su RAM
    End Sub

    <Fact>
    Public Sub Hora_de_la_PC_llega_a_la_central_por_serie_y_por_USB()
        Intercambio()
        ' The file is deleted so the one read below comes from this run.
        File.Delete(Path.Combine(carpeta, "txinfo.412"))
        Dim ahora = Now
        Dim vistos = EnUI(Sub()
                              Modelo(1, 9).mnucentralEHPC_Click(Nothing, Nothing)
                              ' The day travels as BCD, so day 25 becomes &H25 and Hex gives "25",
                              ' which is what f_h(3) holds.
                              Assert.Equal(Hex(conv_num_a_BCD(ahora.Day)), f_h(3))
                              Modelo(3, 0).mnucentralEHPC_Click(Nothing, Nothing)
                          End Sub, DialogResult.Yes, DialogResult.Yes)
        Assert.Equal(2, vistos.Count)                       ' las dos confirmaciones, ningún error
        Assert.True(Anotado("eh clock set to " & ahora.ToString("dd/MM/yy")))
        ' Over USB, txinfo.412 starts with the weekday, day, month and two-digit year as plain
        ' binary.
        Assert.Equal({CByte(ahora.DayOfWeek), CByte(ahora.Day), CByte(ahora.Month), CByte(ahora.Year Mod 100)},
                     File.ReadAllBytes(Path.Combine(carpeta, "txinfo.412")).Take(4))
        Assert.Equal({"javaw -jar SyviZoUSB.jar txinfo.412 3"}, Llamadas())
    End Sub

    <Fact>
    Public Sub Test_LB_informa_la_conexion_de_retorno_y_Test_USB_llama_al_modulo()
        ' --loopback makes the exchange answer the line test.
        Intercambio("--loopback")
        Dim vistos = EnUI(Sub() Modelo(2, 9).SeleccionarLaCentralInteligenteToolStripMenuItem.PerformClick(),
                          Con(Of frmCentral)(Sub(c)
                                                  c.btnTestLB.PerformClick()
                                                  c.ListBox1.SelectedItem = "Aviu 4.12"
                                                  c.btnTestUSB.PerformClick()
                                                  c.Cancel_Button.PerformClick()
                                              End Sub), DialogResult.OK, DialogResult.OK)
        ' Three dialogs appear, frmCentral and two OK boxes, and the third holds the COM9 result.
        Assert.Equal(3, vistos.Count)
        Assert.Contains("COM9 responde correctamente.", vistos(2))
        ' Test USB starts the jar with no arguments.
        Assert.Equal({"javaw -jar SyviZoUSB.jar"}, Llamadas())
    End Sub

    <Fact>
    Public Sub Administrador_de_mensajes_PREAT_queda_tras_la_licencia_rechazada()
        Dim vistos = EnUI(Sub() Modelo(4, 0).AdministradorDeMensajesPREATToolStripMenuItem.PerformClick())
        Assert.Single(vistos)
        Assert.StartsWith("Sistema de preatención: El sistema de preatención está deshabilitado.", vistos(0))
        ' The license read is the only java call, and no other tool starts after the rejection.
        Assert.Equal({"javaw -jar SyviZoUSB6.jar rxinfo.208 2"}, Llamadas())      ' CallaviaMSG no se abre
        Assert.False(clsPBX.pbxSMDeviceLicenseValid)
    End Sub

    <Fact>
    Public Sub Licencias_contenido_y_programacion_remota_abren_su_herramienta_Java()
        Assert.Empty(EnUI(Sub()
                              Dim f = Modelo(4, 0)
                              f.AdministradorDeLicenciasToolStripMenuItem1.PerformClick()
                              f.TraerContenidoToolStripMenuItem.PerformClick()
                              ' With model 5, the remote programming tool starts with the argument
                              ' 1.
                              Modelo(5, 0).AdministradorDeProToolStripMenuItem.PerformClick()
                          End Sub))
        Assert.Equal({"javaw -jar SyviZoUSB6.jar licensemanager", "javaw -jar CallaviaMSG.jar aviu28", "javaw -jar BelmeRix.jar 1"}, Llamadas())
    End Sub

    <Fact>
    Public Sub Sin_central_en_el_puerto_avisa_y_el_programa_no_cambia()
        ' No exchange is started, so COM9 does not exist. The receive stops with the port error
        ' box and leaves the factory program in place.
        Dim vistos = EnUI(Sub() Modelo(1, 9).mnucentralTP_Click(Nothing, Nothing))
        Assert.Equal({"Error en el puerto serie: El puerto ya esta abierto. Probablemente esté siendo usado por otra aplicación"}, vistos)
        Assert.Equal(ORIGEN_PROGRAMA.OP_FABRICA, Estado.Programa)
    End Sub

    ' Reglas del protocolo: cada una corta la transferencia con el aviso de error de comunicación

    <Fact>
    Public Sub Sin_respuesta_vence_el_tiempo()
        ' With --idle the exchange never answers, so the receive waits until it times out.
        Intercambio("--idle")
        Dim vistos = EnUI(Sub() Modelo(1, 9).mnucentralTP_Click(Nothing, Nothing))
        Assert.Single(vistos)
        Assert.StartsWith("Programador Callavia (Error): Error de comunicación:" & vbCrLf & "No se pudo recibir la programación" & vbCrLf & "de la central.", vistos(0))
        Assert.Equal(ORIGEN_PROGRAMA.OP_FABRICA, Estado.Programa)
    End Sub

    ' Un eco equivocado, o una página cuya suma no es la de sus bytes
    <Theory>
    <InlineData("eco")>
    <InlineData("suma")>
    Public Sub Eco_o_suma_equivocados_cortan_la_lectura_sin_esperar_ni_cargarla(ByVal modo As String)
        ' The mode picks which protocol rule the script breaks.
        Par(modo)
        Dim antes() As Byte = Nothing, reloj As Stopwatch = Nothing
        Dim vistos = EnUI(Sub()
                              Dim f = Modelo(6, 9)
                              antes = mem.Clone()
                              reloj = Stopwatch.StartNew()
                              f.mnucentralTCMIO_Click(Nothing, Nothing)
                              reloj.Stop()
                              Assert.False(Comm().Traer_entradas_salidas())    ' el que llama ve el fallo
                          End Sub)
        ' Finishing under 1000 ms, below the 1200 ms timeout, shows the failure was detected from
        ' the reply itself.
        Assert.InRange(reloj.ElapsedMilliseconds, 0, 1000)   ' no es el vencimiento (1200 ms)
        ' Two dialogs appear, and the first is the menu transfer's error.
        Assert.Equal(2, vistos.Count)
        Assert.StartsWith("Programador Callavia (Error): Error de comunicación:" & vbCrLf & "No se pudo recibir la programación" & vbCrLf & "de la placa entrada-salida.", vistos(0))
        ' mem is unchanged, so nothing from the rejected exchange was loaded.
        Assert.Equal(antes, mem)
    End Sub

    <Fact>
    Public Sub NAK_a_la_pagina_corta_la_escritura_sin_esperar()
        Par("nak")
        Dim reloj As Stopwatch = Nothing
        Dim vistos = EnUI(Sub()
                              Dim f = Modelo(6, 9)
                              reloj = Stopwatch.StartNew()
                              f.mnucentralECMIO_Click(Nothing, Nothing)
                              reloj.Stop()
                              ' The status bar reports that the I/O board was not updated.
                              Assert.Equal("CENTRAL: IO no actualizada", fMainForm.sbStatusBar.Items(2).Text)
                              Assert.False(Comm().Enviar_entradas_salidas())   ' el que llama ve el fallo
                          End Sub, DialogResult.Yes)
        ' Finishing under 1800 ms, below the 2000 ms timeout, shows the NAK ended the send at
        ' once.
        Assert.InRange(reloj.ElapsedMilliseconds, 0, 1800)   ' no es el vencimiento (2000 ms)
        ' The Yes confirms the send, and the error box follows as the second dialog.
        Assert.Equal(3, vistos.Count)
        Assert.StartsWith("Programador Callavia (Error): Error de comunicación:" & vbCrLf & "No se pudo enviar la programación" & vbCrLf & "de la placa entrada-salida.", vistos(1))
    End Sub

    <Fact>
    Public Sub NAK_a_la_suma_de_fecha_y_hora_avisa_el_error()
        Par("hora")
        ' Every tenth byte gets a NAK, and the tenth byte is the date and time checksum.
        Dim vistos = EnUI(Sub() Modelo(1, 9).mnucentralEHPC_Click(Nothing, Nothing), DialogResult.Yes)
        Assert.Equal(2, vistos.Count)
        Assert.StartsWith("Programador Callavia (Error): Error de comunicación:" & vbCrLf & "No se pudo enviar la programación" & vbCrLf & "de la fecha y hora a la central.", vistos(1))
    End Sub
End Class
