' Handles the main form's splitter drag and pane layout, the central menu commands, and loading a
' saved programming file into the mem array. Dragging imgSplitter moves only the picSplitter
' feedback bar. On mouse up, SizeControls lays out the tree, grid, tabs, labels and no-data frame
' from the chosen width in twips. Abrir_archivo reads the whole file as bytes and checks its
' header against the model selected in clsPBX. It then extracts serial, firmware and preattention
' data, copies the payload into mem from a start offset, records the file as the program's origin
' in Estado and refreshes the views.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

   Public WithEvents fraNoDatos As System.Windows.Forms.Panel
   Public WithEvents picSplitter As System.Windows.Forms.PictureBox
   Public WithEvents tbToolBar As System.Windows.Forms.ToolStrip
   ''' <summary>
   ''' The tab strip and the grid below are ActiveX controls hosted through Ax wrappers;
   ''' SizeControls places both relative to the splitter position.
   ''' </summary>
   Public WithEvents tabPropiedades As AxMSComctlLib.AxTabStrip
   Public WithEvents _lblTitle_1 As System.Windows.Forms.Label
   Public WithEvents _lblTitle_0 As System.Windows.Forms.Label
   Public WithEvents picTitles As System.Windows.Forms.Panel
   Public WithEvents ListaPropiedades As AxMSFlexGridLib.AxMSFlexGrid

   Private Sub imgSplitter_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles imgSplitter.MouseDown
      ' Converts .NET flags to VB6-style codes: MouseButtons.Left is &H100000, so it becomes 1,
      ' and Right becomes 2. Shift (&H10000), Control and Alt map to 1, 2 and 4 on the next line.
      ' X and Y become twips.
      Dim Button As Short = eventArgs.Button \ &H100000
      Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
      Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
      Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
      'create a picture that looks like the splitter
      With imgSplitter
         ' The feedback bar starts on the splitter, half its width and 20 twips shorter, so the
         ' real layout stays put until the mouse is released.
         picSplitter.SetBounds(.Left, .Top, VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(.Width) \ 2), VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(.Height) - 20))
      End With
      picSplitter.Visible = True ' display it
      mbMoving = True 'indicate that we are moving the splitter
   End Sub

   Private Sub imgSplitter_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles imgSplitter.MouseMove
      Dim Button As Short = eventArgs.Button \ &H100000
      Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
      Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
      Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
      Dim fTempX As Single

      If mbMoving Then 'if we are moving the splitter
         ' X is relative to imgSplitter, so adding the splitter's Left gives a position across the
         ' form, in twips.
         fTempX = X + VB6.PixelsToTwipsX(imgSplitter.Left) 'get the location of the splitter
         ' Clamps the bar to stay sglSplitLimit twips from either form edge. For example, with
         ' sglSplitLimit at 1000 and a form 9000 twips wide, 500 snaps to 1000 and 8500 snaps to
         ' 8000.
         If fTempX < sglSplitLimit Then 'dont let it get to small
            picSplitter.Left = VB6.TwipsToPixelsX(sglSplitLimit)
         ElseIf fTempX > VB6.PixelsToTwipsX(Width) - sglSplitLimit Then 'dont let it get to large
            picSplitter.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(Width) - sglSplitLimit)
         Else
            picSplitter.Left = VB6.TwipsToPixelsX((fTempX))
         End If
      End If
   End Sub

   Private Sub imgSplitter_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles imgSplitter.MouseUp
      Dim Button As Short = eventArgs.Button \ &H100000
      Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
      Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
      Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
      ' The layout is recomputed once, here, from where the feedback bar ended; SizeControls
      ' applies its own 3500-twip minimum on top of the drag limits.
      Me.SizeControls(VB6.PixelsToTwipsX((picSplitter.Left))) 'call the SizeControls function to move the splitter
      picSplitter.Visible = False 'hide the picture used for feedback
      mbMoving = False 'we are no longer moving the splitter
   End Sub

    Public Sub relocateComponents()
        ' Zero is raised to the 3500-twip minimum inside SizeControls, so this resets the tree
        ' pane to its narrowest width.
        SizeControls(0)
    End Sub

   Private Sub TreeView1_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef x As Single, ByRef y As Single)
      If Source.Equals(imgSplitter.Image) Then
         SizeControls(x)
      End If
   End Sub


   ''' <summary>
   ''' x is in twips and passed ByRef, so when a caller passes a variable, the minimum clamp writes
   ''' 3500 back into it. On Error Resume Next lets each later placement run even if one control
   ''' fails to resize.
   ''' </summary>
   Public Sub SizeControls(ByRef x As Single) ' picture box used as the splitter
      On Error Resume Next
      ' Set the minimum width for the tree and listview
      If x < 3500 Then x = 3500
      ' 3500 twips is about 233 pixels at 15 twips per pixel (96 DPI).
      tvTreeView.Width = VB6.TwipsToPixelsX(x)
      ' Move the splitter to the right location
      imgSplitter.Left = VB6.TwipsToPixelsX(x)
      ' Size the listview to fill the rest of the form
      ' First set the left
      ListaPropiedades.Left = VB6.TwipsToPixelsX((x) + 40)
      ' Then set the width taking into account the new left
      'and the width of the form
      ListaPropiedades.Width = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(Width) - (VB6.PixelsToTwipsX(tvTreeView.Width) + 200))
      'Move lblProperties
      _lblTitle_0.Width = tvTreeView.Width
      'Move tab strip (properties tabs)
      tabPropiedades.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(ListaPropiedades.Left) + 20)
      ' The tab strip sits 20 twips inside the grid's left edge and is 40 twips narrower, leaving
      ' 20 twips on each side; its height is the title label's plus 40.
      tabPropiedades.Width = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(ListaPropiedades.Width) - 40)
      tabPropiedades.Height = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(_lblTitle_1.Height) + 40)
      tabPropiedades.Top = _lblTitle_1.Top
      'Move lblProperties
      _lblTitle_1.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(ListaPropiedades.Left) + 20)
      _lblTitle_1.Width = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(ListaPropiedades.Width) - 40)
      'Move TreeView
      If tbToolBar.Visible Then
            ' With the toolbar shown, the panes start below toolbar plus titles; otherwise they
            ' start right under picTitles.
            tvTreeView.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(tbToolBar.Height) + VB6.PixelsToTwipsY(picTitles.Height))
        Else
            tvTreeView.Top = picTitles.Top + picTitles.Height ' la barra de herramientas va abajo (Dock Bottom)
        End If

        ListaPropiedades.Top = tvTreeView.Top
        fraNoDatos.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(ListaPropiedades.Top) + 200)
        ' Centres the no-data frame over the grid, 200 twips below its top. For example, a
        ' 7800-twip grid at 4040 with a 3000-twip frame gives a left of 4040 + 2400 = 6440.
        fraNoDatos.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(ListaPropiedades.Left) + (VB6.PixelsToTwipsX(ListaPropiedades.Width) - VB6.PixelsToTwipsX(fraNoDatos.Width)) / 2)
        ' Unlike the twip values above, this and the 4 below are subtracted directly from pixel
        ' heights.
        Dim hScrollHeight As Integer = 20

        ' Size the Height of the treeview, listview and splitter
        If Me.sbStatusBar.Visible Then
            ' The available height is the client area below the titles bar, less the status bar
            ' when it is visible.
            tvTreeView.Height = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(Me.ClientRectangle.Height) - (VB6.PixelsToTwipsY(picTitles.Top) + VB6.PixelsToTwipsY(picTitles.Height) + VB6.PixelsToTwipsY(sbStatusBar.Height)))
        Else
            tvTreeView.Height = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(Me.ClientRectangle.Height) - (VB6.PixelsToTwipsY(picTitles.Top) + VB6.PixelsToTwipsY(picTitles.Height)))
        End If

      tvTreeView.Height = tvTreeView.Height - hScrollHeight - 4
      ' The grid stays 4 pixels shorter than the tree, and the splitter matches the tree exactly
      ' so it can be grabbed along the full pane.
      ListaPropiedades.Height = tvTreeView.Height - 4
      imgSplitter.Top = tvTreeView.Top
      imgSplitter.Height = tvTreeView.Height
      ' Scrollbar checks and the property refresh run after all sizes are final, since both depend
      ' on the new grid dimensions.
      Me.hay_scrollbars_verticales()
      Me.Mostrar_propiedades("")
      ' Focus is set only on a visible form, because a hidden form cannot take input focus.
      If Me.Visible Then
         ListaPropiedades.Focus()
      End If
   End Sub


    Public Sub activatePortSelection(ByVal allowTest As Boolean)
        ' Order matters: puertoComunicacion_Click assigns allowPortTest itself, so the caller's
        ' value is applied afterwards to have the final say.
        puertoComunicacion_Click()
        allowPortTest = allowTest
    End Sub


    Private Sub puertoComunicacion_Click()
        Dim tmp As Object = Nothing
        If Object.ReferenceEquals(tmp, Nothing) Then
            allowPortTest = False
        Else
            allowPortTest = True
        End If
    End Sub


    ''' <summary>
    ''' The send-date-and-time, fetch-program and send-program handlers also call Actualiza_estado
    ''' after the transfer; the agenda and input/output handlers do not.
    ''' </summary>
    Public Sub mnucentralEAI_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnucentralEAI.Click
        Enviar_agendas_individuales()
    End Sub
    Public Sub mnucentralEHPC_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnucentralEHPC.Click
        Enviar_fecha_y_hora()
        Actualiza_estado()
    End Sub
    Public Sub mnucentralTAI_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnucentralTAI.Click
        Trae_agendas_individuales()
    End Sub
    Public Sub mnucentralTP_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnucentralTP.Click
        Traer_Programacion_y_agenda()
        Actualiza_estado()
    End Sub
    Public Sub mnucentralEP_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnucentralEP.Click
        Enviar_Programacion_y_agenda()
        Actualiza_estado()
    End Sub
    Public Sub mnucentralTCMIO_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnucentralTCMIO.Click
        Traer_entradas_salidas()
    End Sub
    Public Sub mnucentralECMIO_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnucentralECMIO.Click
        Enviar_entradas_salidas()
    End Sub

    ''' <summary>
    ''' Sets the preattention defaults (preattention on, no voice-mail preattention) that a full
    ''' file open starts from; a file may override them later.
    ''' </summary>
    Public Sub setPreatByDefault()
        ModoPreatencion = True
        PreatByVoiceMail = False
    End Sub
    Public Sub mnuFileOpen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileOpen.Click
        ' Full open order: preattention defaults, then Programa_de_fabrica, then a load of the
        ' whole image from offset 0, then a status refresh.
        setPreatByDefault()
        Programa_de_fabrica()
        Abrir_archivo(0, True)
        Actualiza_estado()
    End Sub
    Public Sub mnuFileOpenSoloAgenda_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileOpenSoloAgenda.Click
        ' Copying starts at byte &H1000, so mem entries below that keep their current values; the
        ' default and factory steps of a full open are skipped.
        Abrir_archivo(&H1000, True)
    End Sub

    Public Sub debugPrintData(ByVal j As Integer, ByVal data As Integer, ByVal min As Integer, ByVal max As Integer)

        If j >= min And j <= max Then
        End If
    End Sub

    ''' <summary>
    ''' Keeps exactly five characters: "123" becomes "00123", "1234567" becomes "34567", and a
    ''' five-character input is returned as is.
    ''' </summary>
    Private Function convertSN(ByVal sn As String) As String

        Dim ret As String = "00000"
        Dim l As Integer
        Dim s As String = "00000"
        l = sn.Length

        If l < 5 Then
            ret = s.Substring(0, 5 - l) & sn
        ElseIf l > 5 Then
            ret = sn.Substring(l - 5, 5)
        Else
            ret = sn
        End If
        Return ret
    End Function
    ''' <summary>
    ''' Left-pads a hex string to two characters: "A" becomes "0A"; two or more characters are
    ''' returned unchanged.
    ''' </summary>
    Private Function fillupBCD(ByVal bcd As String) As String
        Dim l As Integer
        Dim ret As String = "00"
        Dim s As String = "00"
        l = bcd.Length

        If l < 2 Then
            ret = s.Substring(0, 2 - l) & bcd
        Else
            ret = bcd
        End If
        Return ret
    End Function
    ''' <summary>
    ''' inicio is the first mem index filled, and dialog chooses between asking the user for a file
    ''' and reading rxdata from the application folder. On success, Estado records the file as the
    ''' source; any exception, including a rejected file, ends in the Catch block.
    ''' </summary>
    Private Sub Abrir_archivo(ByRef inicio As Integer, ByVal dialog As Boolean)
        Dim txt As String

        Dim DlgAbrir As New OpenFileDialog
        Dim str As String = ""
        Dim nombre_archivo As String = My.Application.Info.DirectoryPath & "\rxdata" & clsPBX.clsFileExtension

        Dim fuente As String = ""
        Dim max As Short
        Dim r As Integer
        Dim j As Integer
        Dim k As Integer

        Dim versionofprogramer As String = ""
        Dim encontrado As String = ""


        Dim counter As Integer
        Dim header As Integer
        Dim filename As String

        Dim versionProgFile As String = ""
        Dim tmpstr As String = ""
        Dim numeric As Boolean = False


        header = 0
        j = 0


        Try
            r = 0


            'Si se ha sido invocada la funcion  desdes menus entonces
            'usar commondialogbox para obtener el nombre del archivo
            If dialog Then

                With DlgAbrir
                    .Title = "Abrir"
                    .Filter = clsPBX.getFilter()
                    .ShowReadOnly = False
                    DlgAbrir.ShowDialog()
                    ' A cancelled dialog leaves FileName empty and returns before the form is
                    ' disabled, so nothing needs restoring.
                    If Len(.FileName) = 0 Then
                        Exit Sub
                    Else
                        filename = .FileName
                    End If
                End With
                'Si no se llamó a traves de commondialog usar archivo por defecto.
            Else
                filename = nombre_archivo
            End If

            Me.Enabled = False
            showProgressBar()
            Me.Cursor = Cursors.WaitCursor


            ' FileMode.Open throws if the file is missing. The Catch block then re-enables the
            ' form and restores the cursor. Read access alone, so a read-only file opens too.
            Dim fs As New IO.FileStream(filename, IO.FileMode.Open, IO.FileAccess.Read)
            Dim b(fs.Length - 1) As Byte
            Dim rInt As Integer = fs.Read(b, 0, CInt(fs.Length))
            fs.Close()

            clsBehavior.trace("read_from_file", rInt.ToString)


            ' Files under 21 bytes are rejected before any header offset is read; the byte at
            ' zero-based index 16 needs at least 17.
            If rInt < 21 Then
                Dim ex As New Exception("El archivo no contiene datos válidos.")
                clsBehavior.caught(ErrClasses.Remotes, ErrCodes.IMPROPER_FILE_CONTENT, ex, 2)
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            ' Decoded with the ANSI code page that Chr and Asc use (on Mono Encoding.Default is
            ' UTF-8), so each byte is one character and Asc returns the original byte value.
            txt = System.Text.Encoding.GetEncoding(Globalization.CultureInfo.CurrentCulture.TextInfo.ANSICodePage).GetString(b)

            Select Case clsPBX.pbxID


                Case clsPBX.ID.AVIU_412, clsPBX.ID.AVIU_208

            End Select

            ' An exclamation mark at the flag offset selects preattention mode 2. It is
            ' overwritten with a space so the marker does not carry into the data copied to mem.
            If (Mid(txt, clsPBX.clsPreatFlagOffset, 1) = "!") Then
                ModoPreatencion = True
                clsPBX.clsPreatMode = &H2S
                Mid(txt, clsPBX.clsPreatFlagOffset, 1) = " "
            Else
                ModoPreatencion = False
                clsPBX.clsPreatMode = &H1S
            End If

            ' These three models always use mode 2, whatever the flag said.
            If (clsPBX.pbxID = clsPBX.ID.AVIU_412) Or (clsPBX.pbxID = clsPBX.ID.AVIU_PPT) Or (clsPBX.pbxID = clsPBX.ID.AVIU_208) Then
                ModoPreatencion = True
                clsPBX.clsPreatMode = &H2S
            End If

            versionofprogramer = clsPBX.getProgrammerName()

            'verificar si encontrado es igual a versionprogramador
            encontrado = Strings.Left(txt, Len(versionofprogramer))
            clsPBX.clearSTOdata()
            If clsPBX.isValidProgrammerName(encontrado) Then
                ' Six characters at pbxOffsetVersion become a dotted version; for example,
                ' "010203" gives "01.02.03".
                versionProgFile = Mid$(txt, clsPBX.pbxOffsetVersion, 2) & "." _
                & Mid$(txt, clsPBX.pbxOffsetVersion + 2, 2) & "." _
                & Mid$(txt, clsPBX.pbxOffsetVersion + 4, 2)
                clsPBX.stoProgrammerVersion = versionProgFile
            End If

            header = 16
            ' A value of 255 at zero-based index 16 is treated as 0.
            j = Asc(txt.Substring(header, 1))
            If j = 255 Then
                j = 0
            End If
            str = vbNewLine & "Parámetros de referencia leídos:" & vbNewLine _
                & "_stoProgName:|" & encontrado & "|" & vbNewLine _
                & "_stoProgVersion:|" & versionProgFile & "|" & vbNewLine _
                & "_pbxProgID:|" & clsPBX.pbxID.ToString() & "|" & vbNewLine
            clsPBX.clearSMdata()
            counter = clsPBX.pbxSMCodeNameOffset
            ' The code name is stored with each pair of bytes swapped. Mid is 1-based, so file
            ' characters "BADC" starting at counter give "ABCD".
            clsPBX.pbxSMCodeName = Mid$(txt, counter + 1, 1) _
                & Mid$(txt, counter, 1) _
                & Mid$(txt, counter + 3, 1) _
                & Mid$(txt, counter + 2, 1)
            If (clsPBX.isValidSMCodeName()) Then

                counter = clsPBX.pbxSMSerialNumberOffset
                ' Three bytes, taken in the order counter, counter+3, counter+2, are turned into
                ' two hex digits each. For example, 01, 23 and 45 give "012345", which convertSN
                ' cuts to "12345".
                clsPBX.pbxSMSerialNumber = convertSN(fillupBCD(Hex(Asc(Mid$(txt, counter, 1)))) _
                    & fillupBCD(Hex(Asc(Mid$(txt, counter + 3, 1)))) _
                    & fillupBCD(Hex(Asc(Mid$(txt, counter + 2, 1)))))


                counter = clsPBX.pbxSMFirmwareVersionOffset
                ' The firmware text is stored in every second byte. The first five are always
                ' taken; the next five only when not zero, so version strings can have five to ten
                ' characters.
                tmpstr = Mid$(txt, counter + 0, 1) _
                    & Mid$(txt, counter + 2, 1) _
                    & Mid$(txt, counter + 4, 1) _
                    & Mid$(txt, counter + 6, 1) _
                    & Mid$(txt, counter + 8, 1)
                If (Asc(Mid$(txt, counter + 10, 1)) <> 0) Then tmpstr &= Mid$(txt, counter + 10, 1)
                If (Asc(Mid$(txt, counter + 12, 1)) <> 0) Then tmpstr &= Mid$(txt, counter + 12, 1)
                If (Asc(Mid$(txt, counter + 14, 1)) <> 0) Then tmpstr &= Mid$(txt, counter + 14, 1)
                If (Asc(Mid$(txt, counter + 16, 1)) <> 0) Then tmpstr &= Mid$(txt, counter + 16, 1)
                If (Asc(Mid$(txt, counter + 18, 1)) <> 0) Then tmpstr &= Mid$(txt, counter + 18, 1)
                clsPBX.pbxSMFirmwareVersion = String.Format("{0}", tmpstr)
                ' If the first character is not a digit, the version is reported as unidentifiable
                ' instead of showing the raw bytes.
                numeric = VB.IsNumeric(clsPBX.pbxSMFirmwareVersion.Substring(0, 1))

                If (numeric = False) Then
                    clsPBX.pbxSMFirmwareVersion = "No identificable"
                End If

            Else
                clsPBX.pbxSMSerialNumber = ""
                clsPBX.pbxSMFirmwareVersion = ""
            End If

            fuente = "_pbxSMCodeName:|" & clsPBX.pbxSMCodeName & "|" _
                                                 & clsPBX.isValidSMCodeName().ToString() & "|"
            fuente = "_pbxSMSerialNumber:|" & clsPBX.pbxSMSerialNumber & "|" _
                                                     & clsPBX.pbxSMFirmwareVersion & "|"

            ' A missing or all-zero serial only warns for these five models; loading continues.
            If ((clsPBX.pbxSMSerialNumber.Length = 0) _
                Or clsPBX.pbxSMSerialNumber.Equals("00000")) _
                AndAlso ((clsPBX.pbxID = clsPBX.ID.CIO_160) Or (clsPBX.pbxID = clsPBX.ID.TKX_ID) Or (clsPBX.pbxID = clsPBX.ID.CIO_64) _
                    Or (clsPBX.pbxID = clsPBX.ID.SLX_824) Or (clsPBX.pbxID = clsPBX.ID.CIO_PPT)) Then
                MessageBox.Show("Este archivo no contiene el número de serie" & vbNewLine _
                            & "de la central seleccionada: " & clsPBX.clsCentralName & vbNewLine _
                            & vbNewLine & "Puede contener programación de fábrica," & vbNewLine _
                            & "o nunca fue transmitido y luego recibido" & vbNewLine _
                            & "desde la central." & vbNewLine & vbNewLine, _
                            "Programador Callavia", _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            fuente = "_stoProgName:|" & encontrado & "|" & versionofprogramer & "|"

            If ((clsPBX.pbxID = clsPBX.ID.CIO_160) Or (clsPBX.pbxID = clsPBX.ID.TKX_ID) Or (clsPBX.pbxID = clsPBX.ID.CIO_64) _
                Or (clsPBX.pbxID = clsPBX.ID.SLX_824) Or (clsPBX.pbxID = clsPBX.ID.CIO_PPT)) And Not dialog Then
                ' Applies only to the default rxdata file. Skipping the 64-byte header, the two
                ' bytes at zero-based index &H40 + 2·clsMODO_PREATENCION are read high byte then
                ' low byte. "FFFF" or "0000" selects mode 2 and "55AA" mode 1; any other value
                ' keeps the mode set from the flag earlier.
                counter = (clsPBX.clsMODO_PREATENCION _
                        * &H2 + &H40)

                tmpstr = ""

                tmpstr = fillupBCD(Hex(Asc(Mid$(txt, counter + 2, 1)))) & fillupBCD(Hex(Asc(Mid$(txt, counter + 1, 1))))
                If (tmpstr.Equals("FFFF") Or tmpstr.Equals("0000")) Then
                    clsPBX.clsPreatMode = &H2S
                    ModoPreatencion = True
                End If
                If (tmpstr.Equals("55AA")) Then
                    clsPBX.clsPreatMode = &H1S
                    ModoPreatencion = False
                End If
                fuente = "_preatPBXValue:|" & tmpstr & "|" & clsPBX.clsPreatMode.ToString & "|"
                clsPBX.pbxSMPreatMsgTimeAdmin = String.Format("Controlada por CallaviaMSG (modo:{0})", clsPBX.clsPreatMode.ToString)
            End If
            ' A dialog-chosen file must match the programmer name exactly. The default file is
            ' loaded even on a mismatch, after a warning.
            If (encontrado = versionofprogramer) Or (Not dialog) Then
                If (encontrado <> versionofprogramer) Then
                    MessageBox.Show("El archivo corresponde a un equipo Callavia " & clsPBX.clsCentralName _
                        & vbNewLine & "que no fue generado por esta versión del programador." _
                        & vbNewLine & vbNewLine _
                        & "La central pudo haber sido programada manualmente" & vbNewLine _
                        & "via DTMF o con una versión anterior del programador o" & vbNewLine _
                        & "tener programación de fábrica porque fue reseteada." & vbNewLine & vbNewLine, _
                        "Programador Callavia", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

                ' For these eight models the payload is everything after a 64-byte header. For
                ' example, a file of &H40 + N bytes leaves N bytes. Other models drop the
                ' programmer name plus 6 version characters.
                If (clsPBX.pbxID = clsPBX.ID.AVIU_412) _
                    Or (clsPBX.pbxID = clsPBX.ID.AVIU_PPT) _
                    Or (clsPBX.pbxID = clsPBX.ID.AVIU_208) _
                    Or (clsPBX.pbxID = clsPBX.ID.CIO_160) _
                    Or (clsPBX.pbxID = clsPBX.ID.TKX_ID) _
                    Or (clsPBX.pbxID = clsPBX.ID.CIO_64) _
                    Or (clsPBX.pbxID = clsPBX.ID.SLX_824) _
                    Or (clsPBX.pbxID = clsPBX.ID.CIO_PPT) Then
                    r = Len(txt) - &H40
                Else
                    r = Len(txt) - Len(versionofprogramer) - 6
                End If

                txt = Microsoft.VisualBasic.Right(txt, r)
                ' mem(k) gets payload byte k, so payload offsets and mem indices line up; entries
                ' before inicio are left untouched.
                For k = inicio To Len(txt) - 1
                    mem(k) = Asc(Mid(txt, k + 1, 1))

                    If Not (clsPBX.pbxID = clsPBX.ID.CIO_160) _
                        And Not (clsPBX.pbxID = clsPBX.ID.TKX_ID) _
                        And Not (clsPBX.pbxID = clsPBX.ID.CIO_64) _
                        And Not (clsPBX.pbxID = clsPBX.ID.SLX_824) _
                        And Not (clsPBX.pbxID = clsPBX.ID.AVIU_412) _
                        And Not (clsPBX.pbxID = clsPBX.ID.AVIU_PPT) _
                        And Not (clsPBX.pbxID = clsPBX.ID.AVIU_208) _
                        And Not (clsPBX.pbxID = clsPBX.ID.CIO_PPT) Then
                        ' For models outside the eight-model list, the byte at pbxOffsetPreatMode
                        ' decides voice-mail preattention. For example, 4 (≤ 6) disables the
                        ' voice-mail ports and applies clsPreatMode, while 10 enables them and
                        ' applies changePreat(0).
                        If k = clsPBX.pbxOffsetPreatMode Then

                            If mem(k) <= &H6S Then
                                gEnableVMPorts = False
                                PreatByVoiceMail = False
                                changePreat(clsPBX.clsPreatMode)
                            Else
                                gEnableVMPorts = True
                                PreatByVoiceMail = True
                                changePreat(0)
                            End If
                        End If
                    End If
                Next k
            Else
                MessageBox.Show("El archivo no contiene datos compatibles" & vbNewLine _
                             & "con la central seleccionada:" & vbNewLine _
                             & clsPBX.clsCentralName & vbNewLine & vbNewLine _
                             & str & vbNewLine & vbNewLine _
                             & "Imposible leer el archivo." & vbNewLine _
                             & "Se presenta la programación de fábrica" & vbNewLine _
                             & "del equipo seleccionado." & vbNewLine _
                             , "Programador Callavia", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                ' Raising error 513 sends control to the Catch block, so Estado keeps its previous
                ' values and the form is re-enabled there.
                Err.Raise(513)
            End If

            If (clsPBX.pbxID = clsPBX.ID.AVIU_412) _
                Or (clsPBX.pbxID = clsPBX.ID.AVIU_PPT) _
                Or (clsPBX.pbxID = clsPBX.ID.AVIU_208) _
                Or (clsPBX.pbxID = clsPBX.ID.CIO_160) _
                Or (clsPBX.pbxID = clsPBX.ID.TKX_ID) _
                Or (clsPBX.pbxID = clsPBX.ID.CIO_64) _
                Or (clsPBX.pbxID = clsPBX.ID.SLX_824) _
                Or (clsPBX.pbxID = clsPBX.ID.CIO_PPT) Then
                ' For the eight listed models, voice-mail preattention is always off after a load,
                ' and the mode chosen from the header is applied and shown on the status bar.
                gEnableVMPorts = False
                PreatByVoiceMail = False
                changePreat(clsPBX.clsPreatMode)
                updatePreatPanelOnStatusBar()
            End If
            If clsPBX.ipAllowed(clsPBX.pbxID) Then

            End If

            ' Marks the loaded program as coming from a file, unmodified and not from the central,
            ' so later status and save logic can see where mem came from.
            Estado.Programa = ORIGEN_PROGRAMA.OP_ARCHIVO
            Estado.Modificada = False
            Estado.Archivo = filename
            Estado.Central = False

            Actualiza_estado()

            num_rangos = max

            Me.Enabled = True
            Me.Cursor = Cursors.Arrow

            Call Me.Mostrar_propiedades("")

            muestra_flexibles()
            ' Runs last so a voice-mail setting read from the file cannot remain active when the
            ' voice-mail ports are disabled.
            overridePreat()


        Catch caughtException As Exception
            ' Covers a missing or unreadable file as well as the raised 513. Me.Enabled was set
            ' False before the file was opened, so it must be restored here.
            clsBehavior.caught(ErrClasses.Local, ErrCodes.DEFAULT, caughtException, 2)
            Me.Enabled = True
            Me.Cursor = Cursors.Default

        End Try

    End Sub


   ''' <summary>
   ''' Clears voice-mail preattention whenever the ports are disabled, and returns True in every
   ''' case.
   ''' </summary>
   Public Function overridePreat() As Boolean
      If Not gEnableVMPorts Then

         PreatByVoiceMail = False

      End If
      Return True
   End Function

   Public Function getProdStrFile(ByVal gProgID As Integer) As String

      ' Id 2 and every other id return the same name text.
      Select Case gProgID
         Case 2
            getProdStrFile = "Programador Velnovex"
         Case Else
            getProdStrFile = "Programador Velnovex"
      End Select

   End Function

   Public Sub write_txinfo()
      ' OpenMode.Output creates the txinfo file or overwrites an existing one, so it always holds
      ' only the latest timestamp.
      Dim transtr As String = My.Application.Info.DirectoryPath & "\txinfo" & clsPBX.clsFileExtension ' nombre del archivo
      Dim filenb As Short = FreeFile() 'obtener un archivo disponible

      FileOpen(filenb, transtr, OpenMode.Output) 'abrir el archivo

      Dim datahex As String

      datahex = ""
      ' Each field is stored as one character whose code is its number. Weekday counts from Sunday
      ' as 1, so the minus one gives Sunday 0 through Saturday 6. The year keeps only its last two
      ' digits; a year ending in 07 gives Chr(7).
      datahex = datahex & Chr(Weekday(Now) - 1)
      datahex = datahex & Chr(Microsoft.VisualBasic.Day(Now))
      datahex = datahex & Chr(Month(Now))
      datahex = datahex & Chr(Val(Microsoft.VisualBasic.Right(Year(Now), 2)))

      ' Time follows the date as hour, minute and second; for example, 14:05:09 gives character
      ' codes 14, 5 and 9.
      datahex = datahex & Chr(Hour(Now))
      datahex = datahex & Chr(Minute(Now))
      datahex = datahex & Chr(Second(Now))

      Print(filenb, datahex)

      FileClose(filenb) 'cerrar el archivo
   End Sub
End Class
