Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Linq

' Archivos de programación, programas de fábrica y herramientas de internos (trabajos 6 a 14),
' por los menús del propio programa (frmMain de My.Forms en el hilo de EnUI, ver Dialogos.vb).
' Los cuadros que abren se contestan en orden; EnUI devuelve "título: texto" de cada uno.
<Collection("mem")>
Public Class ArchivosTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own empty folder under the
    ''' temp path, and the GUID hex keeps runs from sharing files.
    ''' </summary>
    Private ReadOnly carpeta As String = Path.Combine(Path.GetTempPath(), "syvizo_" & Guid.NewGuid().ToString("N"))

    ''' <summary>
    ''' The folder is created before the test body runs because the first Save As test checks that
    ''' it is empty and then saves into it.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(carpeta)
    End Sub

    ''' <summary>
    ''' The delete is recursive, so the .tkn and .cio files the program wrote are removed with the
    ''' folder after each test.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(carpeta, True)
    End Sub

    ' Corre la prueba en el hilo de la interfaz con la Tekna 12.96 y su programa de fábrica
    Private Shared Function Probar(ByVal prueba As Action, ByVal ParamArray respuestas() As Object) As List(Of String)
        ' Every test body runs through EnUI, which hands the answers to the dialogs in the order
        ' they open and returns one "title: text" entry per dialog.
        Return EnUI(Sub()
                        ' Preattention mode is shared state that the header-format test turns on,
                        ' so it is turned off before each test.
                        ModoPreatencion = False
                        ' Model 1 is selected before each body so a test that switched to model 5
                        ' cannot leave that model behind. Assertions such as word 5 reading &HFFFF
                        ' depend on model 1's factory program.
                        CambiarCentral(1)
                        prueba()
                    End Sub, respuestas)
    End Function

    ' Respuesta para el diálogo de archivo de Mono: escribe la ruta y acepta (Nothing: cancela)
    Private Shared Function Archivo(ByVal ruta As String) As Action(Of Form)
        ' Returns a responder for one file dialog, and Archivo(Nothing) presses Cancel instead.
        Return Sub(f)
                   ' In a single-line If, every statement after Then belongs to it, so Return
                   ' skips the typing only when cancelling.
                   If ruta Is Nothing Then CType(f.CancelButton, Button).PerformClick() : Return
                   ' The path goes into the ComboBox that has focus. First throws if no ComboBox
                   ' is focused, and that fails the test.
                   f.Controls.OfType(Of ComboBox)().First(Function(c) c.Focused).Text = ruta
                   CType(f.AcceptButton, Button).PerformClick()
               End Sub
    End Function

    ''' <summary>
    ''' The three answers are used in order: the first Save As is cancelled, the second saves to
    ''' ruta, and the open reads ruta.tkn back.
    ''' </summary>
    <Fact>
    Public Sub Guardar_y_abrir_devuelve_la_misma_memoria_y_cancelar_no_guarda()
        Dim ruta = Path.Combine(carpeta, "prueba")
        Dim vistos = Probar(Sub()
                                fMainForm.mnuGuardarComo.PerformClick()
                                Assert.Empty(Directory.GetFiles(carpeta))
                                For i = 0 To 255                    ' todos los valores de byte, también &H80-&H9F
                                    ' With Option Strict Off the Integer i becomes a Byte
                                    ' implicitly, and every value from 0 to 255 fits.
                                    mem(&H2000 + i) = i
                                Next
                                ' Clone returns Object, which Option Strict Off lets go straight
                                ' into a Byte array. This snapshot is what the reopened file must
                                ' reproduce.
                                Dim antes() As Byte = mem.Clone()
                                fMainForm.mnuGuardarComo.PerformClick()
                                Assert.Equal(ruta & ".tkn", Estado.Archivo)   ' el diálogo agrega la extensión
                                ' Reloading the factory program overwrites the test bytes, so the
                                ' equality below can only pass if opening the file restored them.
                                Programa_de_fabrica()
                                ' The file stays open for reading with FileShare.Read during the
                                ' open. The program's open succeeds only if it opens the file
                                ' read-only and lets other readers share it.
                                Using otro As New FileStream(ruta & ".tkn", FileMode.Open, FileAccess.Read, FileShare.Read)
                                    fMainForm.mnuFileOpen.PerformClick()        ' otro programa lo lee a la vez
                                End Using
                                ' All of mem is compared, not just &H2000 to &H20FF, so the load
                                ' must restore every saved byte.
                                Assert.Equal(antes, mem)
                                Assert.Equal(ORIGEN_PROGRAMA.OP_ARCHIVO, Estado.Programa)
                                Assert.False(PreatByVoiceMail)     ' el byte de modo de la fábrica no pide VoiceMail
                            End Sub, Archivo(Nothing), Archivo(ruta), Archivo(ruta & ".tkn"))
        ' Each dialog has an empty text, which is why every entry ends in ": ".
        Assert.Equal({"Guardar programación de la central: ", "Guardar programación de la central: ", "Abrir: "}, vistos)
    End Sub

    <Fact>
    Public Sub Archivo_de_otra_central_o_corto_se_rechaza_y_queda_la_fabrica()
        ' The .cio file starts with a foreign 16-character header followed by 70000 zero bytes.
        ' The .tkn file is only 17 bytes long.
        Dim cio = Path.Combine(carpeta, "otra.cio"), corto = Path.Combine(carpeta, "corto.tkn")
        File.WriteAllBytes(cio, Text.Encoding.ASCII.GetBytes("NXPROG CIO020800").Concat(Enumerable.Repeat(CByte(0), 70000)).ToArray())
        File.WriteAllBytes(corto, Text.Encoding.ASCII.GetBytes("Programador Tekna"))   ' menos de 21 bytes
        Dim vistos = Probar(Sub()
                                ' Word 5 is marked with &H1234. Reading &HFFFF afterwards shows
                                ' that the rejected opens put the factory program back instead of
                                ' leaving memory as it was.
                                Poner(5, &H1234)
                                fMainForm.mnuFileOpen.PerformClick()
                                fMainForm.mnuFileOpen.PerformClick()
                                Assert.Equal(&HFFFF, Palabra(5))
                                Assert.Equal(ORIGEN_PROGRAMA.OP_FABRICA, Estado.Programa)
                                Assert.Equal("", Estado.Archivo)
                            End Sub, Archivo(cio), DialogResult.OK, DialogResult.OK, Archivo(corto), DialogResult.OK)
        Assert.Equal(5, vistos.Count)
        Assert.Contains("El archivo no contiene datos compatibles", vistos(1))
        Assert.Contains("El archivo no contiene datos válidos.", vistos(4))
    End Sub

    ''' <summary>
    ''' Bytes at &amp;HFFF, &amp;H1000 and &amp;H3000 are saved, overwritten with 9, then reloaded
    ''' with the agenda-only open. Only the byte below &amp;H1000 keeps its 9, so that open replaces
    ''' memory from &amp;H1000 upward, at least as far as &amp;H3000.
    ''' </summary>
    <Fact>
    Public Sub Abrir_solo_agenda_reemplaza_desde_1000()
        Dim ruta = Path.Combine(carpeta, "agenda.tkn")
        Probar(Sub()
                   mem(&HFFF) = 1 : mem(&H1000) = 2 : mem(&H3000) = 3
                   fMainForm.mnuGuardarComo.PerformClick()
                   mem(&HFFF) = 9 : mem(&H1000) = 9 : mem(&H3000) = 9
                   fMainForm.mnuFileOpenSoloAgenda.PerformClick()
                   Assert.Equal(New Byte() {9, 2, 3}, {mem(&HFFF), mem(&H1000), mem(&H3000)})
               End Sub, Archivo(ruta), Archivo(ruta))
    End Sub

    ''' <summary>
    ''' Model 5 saves a 64-byte header followed by the data bytes 0 through clsFileLength. Reading
    ''' the same layout back copies the data verbatim.
    ''' </summary>
    <Fact>
    Public Sub Formato_encabezado_de_64_bytes_y_datos_byte_a_byte()
        Dim ruta = Path.Combine(carpeta, "cio.cio")
        Dim vistos = Probar(Sub()
                                CambiarCentral(5)
                                ' Preattention is switched on, yet the saved mode word below reads
                                ' &HFFFF, so the file records Normal mode whatever this flag
                                ' holds.
                                ModoPreatencion = True
                                mem(0) = &H80 : mem(1) = &H9D
                                fMainForm.mnuGuardarComo.PerformClick()
                                Dim b() As Byte = File.ReadAllBytes(ruta)
                                ' Indices 0 through clsFileLength are all written, so the data has
                                ' clsFileLength + 1 bytes. With clsFileLength = 100, for example,
                                ' the file would be 165 bytes.
                                Assert.Equal(64 + clsPBX.clsFileLength + 1, b.Length)
                                Assert.Matches("^NXPROG!CIO\d{6}$", Text.Encoding.ASCII.GetString(b, 0, 16))   ' nombre y versión
                                Assert.Equal(16, CInt(b(16)))                      ' clsIPints
                                ' Bytes 17 through 63, which are 47 bytes, fill the rest of the
                                ' header with 255.
                                Assert.All(b.Skip(17).Take(47), Sub(x) Assert.Equal(255, CInt(x)))
                                Assert.Equal(New Byte() {&H80, &H9D}, b.Skip(64).Take(2))
                                ' Memory is addressed in 16-bit words, so word clsMODO_PREATENCION
                                ' sits at data offset 2 * clsMODO_PREATENCION, which is 64 bytes
                                ' further into the file.
                                Assert.Equal(New Byte() {&HFF, &HFF}, b.Skip(64 + 2 * clsPBX.clsMODO_PREATENCION).Take(2))  ' modo Normal
                                ' Un archivo hecho a mano con esas reglas (modo multiempresa) se lee byte a byte
                                b(64) = &H9F : b(64 + 2 * clsPBX.clsMODO_PREATENCION) = &HAA : b(65 + 2 * clsPBX.clsMODO_PREATENCION) = &H55
                                File.WriteAllBytes(ruta, b)
                                fMainForm.mnuFileOpen.PerformClick()
                                ' mem must match the data region byte for byte, including &H9F and
                                ' the &HAA55 mode word, so reading applies no mapping to these
                                ' values.
                                Assert.Equal(b.Skip(64), mem.Take(b.Length - 64))
                            End Sub, Archivo(ruta), Archivo(ruta), DialogResult.OK)
        ' The third dialog comes after the save and open dialogs. It warns about the missing
        ' serial number and is closed with OK.
        Assert.StartsWith("Programador Callavia: Este archivo no contiene el número de serie", vistos(2))
    End Sub

    ''' <summary>
    ''' The first New is answered No and must change nothing, which is why extension 5 still reads
    ''' "999". The second New is answered Yes and reloads the whole factory program.
    ''' </summary>
    <Fact>
    Public Sub Prog_de_fabrica_completa_solo_tras_confirmar()
        Dim vistos = Probar(Sub()
                                ' &HF999 in extension 5's flexible word reads as "999", just as
                                ' the factory &HF100 reads as "100".
                                Poner(clsPBX.clsNUM_FLEXIBLE + 5, &HF999)
                                ' A file name is set here so the test can check that the reload
                                ' clears it.
                                Estado.Archivo = "x.tkn"
                                fMainForm.mnuFileNew.PerformClick()
                                Assert.Equal("999", de_num_int_a_flex(5))
                                fMainForm.mnuFileNew.PerformClick()
                                ' After the reload each flexible number is 100 plus the extension
                                ' index, so 0 gives 100, 5 gives 105 and 95 gives 195.
                                Assert.Equal({"100", "105", "195"}, {de_num_int_a_flex(0), de_num_int_a_flex(5), de_num_int_a_flex(95)})
                                Assert.Equal(ORIGEN_PROGRAMA.OP_FABRICA, Estado.Programa)
                                Assert.Equal("", Estado.Archivo)
                                Assert.False(Estado.Modificada)
                                Assert.Equal("PROG: de fábrica", fMainForm.sbStatusBar.Items(0).Text)
                            End Sub, DialogResult.No, DialogResult.Yes)
        ' Exactly two dialogs appear, one confirmation for each New.
        Assert.Equal(2, vistos.Count)
    End Sub

    <Fact>
    Public Sub Prog_de_fabrica_PES_solo_vuelve_la_placa_de_entradas_salidas()
        Probar(Sub()
                   ' fin is the first word past the relay entries, so the range that is reset runs
                   ' from clsPLACA_ENTSAL to fin - 1.
                   Dim fin = clsPBX.clsINICIO_ENT_NUMERO + clsPBX.clsNUMRELES * clsPBX.clsLREN
                   ' The probes are the word before the range, both of its ends,
                   ' clsINICIO_ENT_RELE inside it, and fin after it. Only the two outer words must
                   ' keep &H1234.
                   Dim p() As Integer = {clsPBX.clsPLACA_ENTSAL - 1, clsPBX.clsPLACA_ENTSAL, clsPBX.clsINICIO_ENT_RELE, fin - 1, fin}
                   Array.ForEach(p, Sub(x) Poner(x, &H1234))
                   fMainForm.pfPES.PerformClick()
                   Assert.Equal({&H1234, &HFFFF, &HFFFF, &HFFFF, &H1234}, p.Select(Function(x) Palabra(x)))
                   Assert.True(Estado.Modificada)
               End Sub, DialogResult.Yes)
    End Sub

    <Fact>
    Public Sub Cargar_config_fabrica_toca_solo_los_registros_de_ese_interno()
        Dim vistos = Probar(Sub()
                                ' Every register of extensions 5 and 6 is marked, and extension 5
                                ' also gets a non-factory flexible number. This shows the reset
                                ' stays within extension 5's registers and leaves its number
                                ' alone.
                                For Each p In registros_interno(5).Concat(registros_interno(6))
                                    Poner(p, &H1234)
                                Next
                                Poner(clsPBX.clsNUM_FLEXIBLE + 5, &HF999)
                                ' Choosing "intn 5" sets which extension the menu item acts on.
                                fMainForm.updateInfoOnListView("intn 5")         ' el interno elegido en el árbol
                                fMainForm.CargarConfigFábricaToolStripMenuItem.PerformClick()
                                Assert.Equal(&HFC7F, Palabra(clsPBX.clsPROG_DESVIOS + 5))     ' sin desvío
                                ' Every register of extension 5 except the forwarding one returns
                                ' to &HFFFF.
                                Assert.All(registros_interno(5).Where(Function(p) p <> clsPBX.clsPROG_DESVIOS + 5), Sub(p) Assert.Equal(&HFFFF, Palabra(p)))
                                Assert.All(registros_interno(6), Sub(p) Assert.Equal(&H1234, Palabra(p)))
                                Assert.Equal("999", de_num_int_a_flex(5))
                            End Sub, DialogResult.OK, DialogResult.OK)
        ' The confirmation names extension 105 even though extension 5's flexible number still
        ' reads 999.
        Assert.Contains("al interno 105.", vistos(1))
    End Sub

    <Fact>
    Public Sub Copiar_configuracion_a_los_internos_marcados_sin_sus_numeros()
        Dim vistos = Probar(Sub()
                                Dim r5 = registros_interno(5)
                                For i = 0 To UBound(r5)
                                    ' Each register gets its own value, &H1000 plus its position,
                                    ' so a copy into the wrong register or shifted by one would
                                    ' show.
                                    Poner(r5(i), &H1000 + i)
                                Next
                                fMainForm.updateInfoOnListView("intn 5")
                                fMainForm.CopiarConfiguraciónToolStripMenuItem.PerformClick()
                                For Each k In {7, 8}
                                    ' Extensions 7 and 8 end up with extension 5's register values
                                    ' but keep 107 and 108 as their numbers, so the copy skips
                                    ' numbering.
                                    Assert.Equal(r5.Select(Function(p) Palabra(p)), registros_interno(k).Select(Function(p) Palabra(p)))
                                    Assert.Equal(CStr(100 + k), de_num_int_a_flex(k))
                                Next
                                ' Extension 9 was not checked, so it keeps its factory forwarding
                                ' word.
                                Assert.Equal(&HFC7F, Palabra(clsPBX.clsPROG_DESVIOS + 9))
                            End Sub, Con(Of frmContextInterno)(Sub(d)
                                                                   d.OK_Button.PerformClick()          ' nada marcado: aviso
                                                                   ' List entries read "base [flexible]", the same
                                                                   ' layout the extension table shows as "105 [100]".
                                                                   d.CheckedListBox1.SetItemChecked(d.CheckedListBox1.Items.IndexOf("107 [107]"), True)
                                                                   d.CheckedListBox1.SetItemChecked(d.CheckedListBox1.Items.IndexOf("108 [108]"), True)
                                                                   d.OK_Button.PerformClick()
                                                               End Sub), DialogResult.OK, DialogResult.OK)
        Assert.Equal("Copiar configuración: ", vistos(0))
        Assert.Contains("Marque los internos", vistos(1))
        Assert.Contains("copiada a 2 internos", vistos(2))
    End Sub

    <Fact>
    Public Sub Tabla_de_internos_y_validacion_informan_un_flexible_repetido()
        Dim vistos = Probar(Sub()
                                ' Extension 5 gets 100, which is also extension 0's factory
                                ' number, so both extensions report the duplicate and base 105 is
                                ' listed first.
                                Poner(clsPBX.clsNUM_FLEXIBLE + 5, &HF100)
                                Poner(clsPBX.clsINI_VM_PORTS, 5)                  ' VoiceMail en el 105: entrantes "0" de día, "1" de noche
                                ' The assertions below show that the '1' byte produces the night
                                ' warning, while the '0' byte produces no day warning.
                                mem(41) = Asc("0") : mem(43) = Asc("1")
                                fMainForm.TablaDeInternosbaseflexibleToolStripMenuItem.PerformClick()
                                Assert.Contains("105 [100]", Clipboard.GetText())     ' la tabla queda en el portapapeles
                                fMainForm.ValidarConfiguraciónToolStripMenuItem.PerformClick()
                            End Sub, DialogResult.OK, DialogResult.OK)
        Assert.StartsWith("Validación de configuración: FLEXIBLE 100 repetido en BASE 105" & vbNewLine & "FLEXIBLE 100 repetido en BASE 100", vistos(1))
        Assert.Contains("Sistema PBX: 96 internos.", vistos(1))
        Assert.Contains("El puerto de VoiceMail 105 tiene configurada llamadas entrantes en nocturno.", vistos(1))
        Assert.DoesNotContain("en diurno", vistos(1))
    End Sub

    <Fact>
    Public Sub Informacion_sobre_grupos_en_frmInfo_o_aviso_si_la_central_no_tiene()
        Dim texto As String = ""
        ' With model 1 the menu shows the not-available box. After switching to model 5 the report
        ' opens in frmInfo, whose text is copied before Close because the assertions run after
        ' EnUI returns.
        Dim vistos = Probar(Sub()
                                fMainForm.InformaciónSobreGruposToolStripMenuItem.PerformClick()    ' Tekna
                                CambiarCentral(5)
                                Poner(clsPBX.clsGRUPOS_ATENCION, 3)                ' grupo 1, posición 1: interno 103
                                fMainForm.InformaciónSobreGruposToolStripMenuItem.PerformClick()
                            End Sub, DialogResult.OK, DialogResult.OK, Con(Of frmInfo)(Sub(f)
                                                                                           texto = f.TextBox1.Text
                                                                                           f.Close()
                                                                                       End Sub))
        Assert.Equal("Programador Callavia: Opción no disponible para esta central", vistos(0))
        Assert.StartsWith("Información sobre grupos: ", vistos(2))
        ' The value 3 in the first group slot shows as extension 103, and an empty slot shows as
        ' NA.
        Assert.Contains("1 [103, NA, ", texto)
        Assert.Contains("Sistema PBX: 25 grupos.", texto)
    End Sub

    <Fact>
    Public Sub Herramienta_flexible_cambia_con_las_reglas_de_la_grilla()
        Dim aviso As String = ""
        ' The tool rejects "1x" with an error box, but accepts "100" even though extension 0
        ' already uses it. The duplicate only appears as a warning on the label.
        Dim vistos = Probar(Sub()
                                fMainForm.HerramientaParaNumeraciónFlexibleToolStripMenuItem.PerformClick()
                                ' Extension 5 now reads "100" and memory is marked modified, so
                                ' the accepted change was written.
                                Assert.Equal("100", de_num_int_a_flex(5))
                                Assert.True(Estado.Modificada)
                            End Sub, Con(Of frmFlexTool)(Sub(h)
                                                             h.ListView1.Items(5).Selected = True
                                                             h.TextBox1.Text = "1x"
                                                             h.Cambiar_Button.PerformClick()     ' no es un número flexible
                                                             h.TextBox1.Text = "100"
                                                             h.Cambiar_Button.PerformClick()
                                                             aviso = h.lblAviso.Text
                                                             h.Cerrar_Button.PerformClick()
                                                         End Sub), DialogResult.OK)
        Assert.StartsWith("Error de Edición: ", vistos(1))
        Assert.Contains("FLEXIBLE 100 repetido en BASE 105", aviso)
    End Sub

End Class
