' Saves the programming image held in mem to a file, switches the property list between option
' names and numeric values, and answers the help menu entries. Guardar_archivo builds a header
' from the programmer name and the application version, appends the mem bytes with two preatención
' bytes patched in, and writes both through one StreamWriter. The form is disabled while it writes
' and is enabled again on success and on exception. Two further private routines write and read a
' range-based layout, in which Rangos holds four hex start and four hex end characters per range
' and each range is stored as those eight characters followed by its bytes.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form
	
    Public WithEvents mnuVerNum As System.Windows.Forms.ToolStripMenuItem

#Region "Funciones de apoyo archivos"

    ''' <summary>
    ''' With dialog True the path comes from a save dialog; with False it is txdata plus
    ''' clsPBX.clsFileExtension in the application directory. An existing file is deleted without
    ''' asking.
    ''' </summary>
    Public Sub Guardar_archivo(ByVal dialog As Boolean)

        Dim filepath As String
        Dim realDataString As String = ""

        Dim diag As New SaveFileDialog
        Dim pbxDefName As String
        pbxDefName = My.Application.Info.DirectoryPath & "\txdata" & clsPBX.clsFileExtension
        Dim tryagain As Boolean
        Dim resfilebin As String
        Dim pos As Integer
        Dim j, i, count As Integer
        Dim newText As String

        Dim tmp1 As String
        Dim versionstring As String = ""
        Dim archivo As IO.StreamWriter = Nothing

        pos = 0
        j = 0

        Dim pbxProgID As String

        Try
            'crea dialogo de archivo
            If dialog Then
                With diag
                    .Title = "Guardar programación de la central"
                    .Filter = clsPBX.getFilter
                    .ShowDialog()
                    ' Cancelling the dialog leaves FileName empty, so nothing is deleted or
                    ' written.
                    If Len(.FileName) = 0 Then
                        Exit Sub
                    End If
                    filepath = .FileName
                End With
            Else
                filepath = pbxDefName
            End If

            ' The extension is appended unless the fourth character from the end is a dot, so
            ' "prog.824" is kept and "prog" becomes "prog" plus clsFileExtension.
            If VB.Mid(filepath, Len(filepath) - 3, 1) <> "." Then filepath = filepath & clsPBX.clsFileExtension


            tryagain = False
            ' Both branches set tryagain, so once a path exists the write always goes ahead.
            If Dir(filepath) = "" Then
                tryagain = True
            Else
                Kill(filepath)
                Application.DoEvents()
                tryagain = True
            End If
            If tryagain Then

                showProgressBar()
                Me.Refresh()

                Me.Enabled = False
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

                ' Uses the culture's ANSI code page, the same one VB.Chr works with, so on
                ' single-byte code pages each character built from a byte value is written back as
                ' that byte.
                archivo = New IO.StreamWriter(filepath, False, System.Text.Encoding.GetEncoding(Globalization.CultureInfo.CurrentCulture.TextInfo.ANSICodePage))

                pbxProgID = clsPBX.getProgrammerName

                ' The three AVIU models keep the programmer name unchanged. For the other models
                ' in ModoPreatencion, spaces in the name become "!".
                If clsPBX.pbxID = clsPBX.ID.AVIU_412 Or clsPBX.pbxID = clsPBX.ID.AVIU_PPT Or clsPBX.pbxID = clsPBX.ID.AVIU_208 Then
                ElseIf ModoPreatencion Then
                    pbxProgID = Replace(pbxProgID, " ", "!")
                End If


                'Elimino el espacio
                tmp1 = Trim(Str((My.Application.Info.Version.Major)))
                ' Str puts a leading space before positive numbers, so Trim comes first. PadLeft
                ' pads to two digits: Major 3 gives "03". A part of 100 or more keeps its three.
                pbxProgID = pbxProgID & tmp1.PadLeft(2, "0"c)
                ' Each version part adds two digits to the header and a dotted part to
                ' versionstring. For example, version 3.1.12 gives "03.01.12" and appends "030112"
                ' to the name.
                versionstring = versionstring & tmp1.PadLeft(2, "0"c) & "."

                'punto
                tmp1 = Trim(Str((My.Application.Info.Version.Minor)))
                pbxProgID = pbxProgID & tmp1.PadLeft(2, "0"c)
                versionstring = versionstring & tmp1.PadLeft(2, "0"c) & "."

                'punto
                tmp1 = Trim(Str((My.Application.Info.Version.Build)))
                pbxProgID = pbxProgID & tmp1.PadLeft(2, "0"c)
                versionstring = versionstring & tmp1.PadLeft(2, "0"c)

                clsPBX.stoProgrammerVersion = versionstring

                ' For these models the header is a fixed 64-character block filled with Chr(255).
                ' The name and version go at the start, and character 17 is replaced by
                ' Chr(clsIPints). For example, "ABC030112" fills positions 1 to 9, and positions
                ' 10 to 16 and 18 to 64 stay Chr(255). Because the Mid$ statement keeps the length
                ' at 64, a longer name is cut off there. Other models get the bare name and
                ' version with no padding.
                If clsPBX.pbxID = clsPBX.ID.AVIU_412 Or clsPBX.pbxID = clsPBX.ID.AVIU_PPT Or clsPBX.pbxID = clsPBX.ID.AVIU_208 Or clsPBX.pbxID = clsPBX.ID.CIO_160 Or clsPBX.pbxID = clsPBX.ID.TKX_ID Or clsPBX.pbxID = clsPBX.ID.CIO_64 Or clsPBX.pbxID = clsPBX.ID.SLX_824 Or clsPBX.pbxID = clsPBX.ID.CIO_PPT Then

                    resfilebin = pbxProgID
                    pbxProgID = Space(64)
                    pbxProgID = Replace(pbxProgID, " ", VB.Chr(255))

                    Mid$(pbxProgID, 1) = resfilebin
                    pos = 17
                    j = clsPBX.clsIPints
                    Mid$(pbxProgID, pos, 1) = VB.Chr(j)

                    archivo.Write(pbxProgID)

                Else
                    archivo.Write(pbxProgID)
                End If

                ' The bound is inclusive, so clsFileLength + 1 bytes are taken, starting at
                ' mem(0). DoEvents keeps the window painting while the form stays disabled; every
                ' 1024 bytes only, as each call can wait some milliseconds (Mono).
                For i = 0 To clsPBX.clsFileLength
                    realDataString = realDataString & VB.Chr(mem(i))
                    If i Mod 1024 = 0 Then System.Windows.Forms.Application.DoEvents()
                Next

                If clsPBX.pbxID = clsPBX.ID.AVIU_412 Or clsPBX.pbxID = clsPBX.ID.AVIU_412 Or clsPBX.pbxID = clsPBX.ID.AVIU_208 Then

                    newText = "V E R S I O N _ 0 1 . 0 "
                    newText = Replace(newText, " ", Chr(0))
                    newText = Replace(newText, "_", " ")
                    If ModoPreatencion Then
                    End If

                End If


                ' clsMODO_PREATENCION counts two-byte words, and count is the 1-based string
                ' position of that word's first byte. For example, 10 gives position 21, which
                ' holds mem(20) and mem(21).
                count = (clsPBX.clsMODO_PREATENCION * 2) + 1

                'Reemplazo el interruptor de modo preatención
                If realDataString.Length > count + 2 Then
                    ' Both bytes are written: Chr(255) twice in ModoPreatencion, otherwise
                    ' Chr(170) followed by "U".
                    If ModoPreatencion Then
                        Mid$(realDataString, count, 1) = VB.Chr(255)
                        Mid$(realDataString, count + 1, 1) = VB.Chr(255)
                    Else
                        Mid$(realDataString, count, 1) = VB.Chr(170)
                        Mid$(realDataString, count + 1, 1) = "U"
                    End If
                End If

                If clsPBX.pbxID = clsPBX.ID.AVIU_412 Or clsPBX.pbxID = clsPBX.ID.AVIU_PPT Or clsPBX.pbxID = clsPBX.ID.AVIU_208 Then
                    ' saveAsMap applies to a single save. It is cleared here, so the next save
                    ' writes the whole image. While it is set, the last 192 characters are left
                    ' out.
                    If saveAsMap Then
                        saveAsMap = False
                        archivo.Write(VB.Mid(realDataString, 1, realDataString.Length - 192))
                    Else
                        archivo.Write(realDataString)
                    End If
                ElseIf clsPBX.pbxID = clsPBX.ID.CIO_PPT Or clsPBX.pbxID = clsPBX.ID.CIO_64 Or clsPBX.pbxID = clsPBX.ID.CIO_160 Or clsPBX.pbxID = clsPBX.ID.TKX_ID Then
                    If saveAsMap Then
                        saveAsMap = False
                        archivo.Write(VB.Mid(realDataString, 1, realDataString.Length - 192))
                    Else
                        archivo.Write(realDataString)
                    End If
                Else
                    archivo.Write(realDataString)
                End If

                archivo.Close()

                Me.Enabled = True
                Me.Cursor = System.Windows.Forms.Cursors.Default

                ' Reached only after a successful write, so a failed save leaves Estado.Modificada
                ' and Estado.Archivo as they were.
                Estado.Modificada = False
                Estado.Archivo = filepath

                Actualiza_estado()

            End If

        Catch ex As Exception
            ' A write that fails after the file was created still releases it.
            If archivo IsNot Nothing Then archivo.Close()
            Me.Enabled = True
            clsBehavior.caught(ErrClasses.Local, ErrCodes.DEFAULT, ex, 4)
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    Public Sub mnuGuardarComo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuGuardarComo.Click
        Guardar_archivo(True)
    End Sub

    ''' <summary>
    ''' Checked, MostrarPropNum and the menu text change together. The text names the view that the
    ''' next click switches to.
    ''' </summary>
    Public Sub mnuVerNum_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuVerNum.Click
        mnuVerNum.Checked = Not mnuVerNum.Checked
        MostrarPropNum = mnuVerNum.Checked
		If MostrarPropNum Then
			mnuVerNum.Text = "Mostrar opciones de configuración"
		Else
			mnuVerNum.Text = "Mostrar valores numéricos"
		End If
        Call Mostrar_propiedades("")
    End Sub

#End Region

    ''' <summary>
    ''' Moves the grid to cell (0,0) before the properties are shown again.
    ''' </summary>
    Private Sub tabPropiedades_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tabPropiedades.ClickEvent
        ListaPropiedades.Col = 0
        ListaPropiedades.Row = 0
        Call Mostrar_propiedades("")
    End Sub

    Public Sub mnuHelpAbout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuHelpAbout.Click
        VB6.ShowForm(frmAbout, VB6.FormShowConstants.Modal, Me)
    End Sub
    ''' <summary>
    ''' Has no Handles clause. AppHelpFile is only checked for being empty; the file opened is
    ''' SyviZoHelp_.chm in the application directory with the "&gt;Main" window suffix. Under On
    ''' Error Resume Next, a failing htmlhelp call ends in a message showing Err.Description.
    ''' </summary>
    Private Sub mnuHelpSearchForHelpOn_Click()
        Dim nRet As Integer
        If Len(AppHelpFile) = 0 Then
            MsgBox("No se puede mostrar el contenido de la Ayuda. No hay Ayuda asociada a esta aplicación.", MsgBoxStyle.Information, Me.Text)
            Exit Sub
        End If
        On Error Resume Next
        nRet = htmlhelp(Me.Handle.ToInt32, My.Application.Info.DirectoryPath & "\SyviZoHelp_.chm>Main", HH_DISPLAY_SEARCH, 1000)
        If Err.Number Then
            MsgBox(Err.Description)
        End If
    End Sub
    ''' <summary>
    ''' Process.Start opens the web address with the system's default handler.
    ''' </summary>
    Public Sub mnuHelpContents_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuHelpContents.Click
        Process.Start("http://www.pbx-support.example/soporte/soft/helpsite")
    End Sub


#Region "Archivos"

    ''' <summary>
    ''' Writes a range file: first one character whose code is num_rangos, then, for each range, its
    ''' eight hex characters followed by its bytes from mem. It asks before overwriting, and on any
    ''' error it jumps to loc1, which only re-enables the form.
    ''' </summary>
    Private Sub mnuGuardar_Click_VERSION_VIEJA()
        On Error GoTo loc1

        'Primera Validaci¢n de datos
        If Rangos = "" Then
            MsgBox("No hay datos")
            Exit Sub
        End If

        Dim i As Short
        Dim j As Integer
        Dim diag As New SaveFileDialog
        Dim filepath As String
        Dim tryagain As Boolean
        Dim realDataString As String
        Dim pi, pf As String
        Dim pi2, size As Integer
        Dim filenum As Short

        'crea dialogo de archivo
        With diag
            .Title = "Guardar programación de la central"
            .Filter = "Archivos de la central 824 (*.824)|*.824|Todos los archivos(*.*)|*.*"
            .ShowDialog()
            If Len(.FileName) = 0 Then
                Exit Sub
            End If
            filepath = .FileName
        End With

        If VB.Mid(filepath, Len(filepath) - 3, 1) <> "." Then filepath = filepath & ".824"

        filenum = FreeFile

        tryagain = False
        If Dir(filepath) = "" Then
            tryagain = True
        Else
            If MsgBox("El archivo ya existe, desea sobrescribirlo?", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
                Kill(filepath)
                tryagain = True
            End If
        End If


        If tryagain Then
			Me.Enabled = False
			Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
			FileOpen(filenum, filepath, OpenMode.Output)
            Print(filenum, VB.Chr(num_rangos))
            For i = 0 To num_rangos - 1
                pi = VB.Mid(Rangos, (i * 8) + 1, 4)
                pf = VB.Mid(Rangos, (i * 8) + 5, 4)
                ' Addresses are two-byte words. For start "0010" and end "001F", pi2 = 32 and size
                ' = 2*(31+1) - 32 = 32, so mem(32) to mem(63) are written.
                pi2 = CInt(2 * (CDbl("&H" & pi) + 0))
                size = CInt(2 * (CDbl("&H" & pf) + 1) - pi2)
                realDataString = pi & pf
                For j = 0 To size - 1
                    realDataString = realDataString & VB.Chr(mem(pi2 + j))
                Next
                ' Print writes no line terminator, so ranges follow each other with no separator.
                ' That is the layout the reader below expects.
                Print(filenum, realDataString)
                realDataString = ""
            Next
            FileClose(filenum)
            
			Me.Enabled = True
			Me.Cursor = System.Windows.Forms.Cursors.Default
        End If

        Exit Sub

loc1:
        Me.Enabled = True
    End Sub

    ''' <summary>
    ''' Reads the layout written by mnuGuardar_Click_VERSION_VIEJA into mem at the same word
    ''' addresses, sets num_rangos from the leading count character, and then refreshes both views.
    ''' </summary>
    Private Sub mnuFileOpen_Click_VERSION_VIEJA()
        Dim tmp, resfilebin As String
        Dim i, j, l As Short
        Dim filenum As Short
        Dim filepath, resfile As String
        Dim pi2, size As Integer
        Dim archivo As New OpenFileDialog()

        With archivo
            .Title = "Abrir"
            .Filter = "Archivos de la central 824 (*.824)|*.824|Todos los archivos (*.*)|*.*"
            .ShowReadOnly = False
            .ShowDialog()
            If Len(.FileName) = 0 Then
                Exit Sub
            End If
            filepath = .FileName
        End With

		Me.Enabled = False
		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

		filenum = FreeFile

        FileOpen(filenum, filepath, OpenMode.Binary)
        ' The first character's code is the range count, from 0 to 255, matching the single Chr
        ' written on save.
        l = Asc(InputString(filenum, 1))

        For i = 1 To l
            System.Windows.Forms.Application.DoEvents()
            resfilebin = InputString(filenum, 4)
            tmp = InputString(filenum, 4)
            pi2 = CInt(2 * (CDbl("&H" & resfilebin) + 0))
            ' size is derived the same way as on save, so InputString reads exactly that range's
            ' bytes before the next eight hex characters.
            size = CInt(2 * (CDbl("&H" & tmp) + 1) - pi2)
            resfile = InputString(filenum, size)
            For j = 0 To size - 1
                System.Windows.Forms.Application.DoEvents()
                mem(pi2 + j) = Asc(VB.Mid(resfile, j + 1, 1))
            Next

            resfile = ""

        Next

        FileClose(filenum)

        num_rangos = l


		Me.Enabled = True
		Me.Cursor = System.Windows.Forms.Cursors.Arrow
        Mostrar_propiedades("")
        muestra_flexibles()
    End Sub

#End Region
End Class
