''' <summary>
''' Talks to the PBX (the "central") over a serial port, copying 256-byte memory pages between it
''' and the shared mem array and sending it the PC's date and time. Every exchange follows one
''' pattern: a short ASCII command is sent one character at a time with each echo checked, the PBX
''' answers ACK, and page data travels with a one-byte additive checksum. The public Traer_ and
''' Enviar_ methods open the port with Abrir_puerto, loop over page numbers derived from clsPBX
''' start offsets, and close the port themselves, while the private page routines expect it already
''' open. Timeouts come from Timer_1: arranca_timer clears Timer_fin, the Tick handler sets it, and
''' every wait loop calls DoEvents and polls it. Failures surface as error 513, which the public
''' methods catch to close the port and show a message with reqProg appended.
''' </summary>
Friend Class Comm824
    Inherits System.Windows.Forms.Form

    'variable para saber si el timer termino
    Dim Timer_fin As Boolean

    'Variables para saber si se usan rangos de variables al leer (si no existe se leen bytes sueltos)
    Dim Por_rangos As Boolean

    ''' <summary>
    ''' Holds the seven date/time characters (indices 0 to 6) built by the
    ''' Enviar_fecha_y_hora_de_la_PC methods and read by the Enviar_fecha_y_hora_a_la_central
    ''' methods, so it must be filled before either sender runs.
    ''' </summary>
    Dim aux_fyh() As String = New String(6) {}

    ''' <summary>
    ''' Appended to every communication-error message box in this class, so each failure shows the
    ''' same setup and cabling checklist.
    ''' </summary>
    Dim reqProg As String = vbCrLf & vbCrLf & _
                        "Requerimiento de programación:" & vbCrLf & _
                        "Marcar 9#9 97 1 desde el interno" & vbCrLf & _
                        "programador y mantenerlo descolgado" & vbCrLf & _
                        "hasta completar la operación." & vbCrLf & vbCrLf & _
                        "Para eliminar, otras causas posibles" & vbCrLf & _
                        "de fallo en la comunicación:" & vbCrLf & _
                        "verificar el conexionado de los cables" & vbCrLf & _
                        "y el estado actual de la central." & vbCrLf

    ''' <summary>
    ''' Reads the program pages, the general agenda and the date/time in that order within one port
    ''' session; any step that fails becomes error 513 and jumps to Falla_recepcion.
    ''' </summary>
    Public Sub Traer_programa_y_agenda()

        On Error GoTo Falla_recepcion

        ' If the port cannot be opened, Abrir_puerto has already shown its own message and this
        ' method returns without touching Estado.
        If Abrir_puerto() Then

            ' The page readers have no error handler of their own, so a 513 raised inside
            ' Leer_pagina also unwinds straight to Falla_recepcion.
            If Not Traer_programa_desde_central() Then Err.Raise(513)

            If Not Traer_agenda() Then Err.Raise(513)

            ' The date/time read gets one retry because lee_f_y_h traps its own errors and reports
            ' them as False.
            If Not lee_f_y_h() Then
                If Not lee_f_y_h() Then Err.Raise(513)
            End If

            ' Estado is only updated after all three reads succeed, so a failed transfer leaves
            ' these state marks as they were.
            Estado.Programa = ORIGEN_PROGRAMA.OP_CENTRAL
            Estado.Central = True
            Estado.Modificada = True
            Estado.Archivo = ""

            ' On success the port is closed here; the failure path closes it in the handler
            ' instead.
            MSComm1.PortOpen = False

        End If

        Exit Sub

Falla_recepcion:

        ' Guarded so the handler works whether or not the port is still open when the error
        ' arrives.
        If MSComm1.PortOpen = True Then MSComm1.PortOpen = False

        MessageBox.Show("Error de comunicación:" & vbCrLf & "No se pudo recibir la programación" & vbCrLf & "de la central." & reqProg, _
                        "Programador Callavia (Error)", MessageBoxButtons.OK, MessageBoxIcon.Error)

    End Sub


    ''' <summary>
    ''' Reads 16 pages numbered 0 to 15, then a further block starting at page clsINI_DUR_MSJ_PREAT
    ''' / 128: six pages when the PBX ID is TEKNA_1296, three otherwise. A failed page in the first
    ''' block ends the function at once with False; in the second block it stops the loop and
    ''' returns False.
    ''' </summary>
    Private Function Traer_programa_desde_central() As Boolean

        Dim i As Short
        Dim aux As String
        Dim num_paginas As Short
        Dim id_pbx As Short
        Dim perc As Integer = 0

        id_pbx = clsPBX.getPbxID

        Traer_programa_desde_central = True

        num_paginas = 16

        For i = 0 To num_paginas - 1
            ' Progress is scaled against 23 pages; / gives a Double that is rounded into perc,
            ' e.g. i = 15 gives 1500 / 23 = 65.2, shown as 65%.
            perc = i * 100 / 23
            updateInfoOnProgress("Recibiendo PR", perc)
            ' Page numbers become four-digit uppercase hex, e.g. i = 10 gives "A" and then "000A".
            aux = Hex(i)
            aux = Strings.Left("0000", 4 - Len(aux)) & aux

            ' One retry is attempted if the first read returns False.
            If Not Leer_pagina(aux) Then
                If Not Leer_pagina(aux) Then
                    Traer_programa_desde_central = False
                    Exit Function
                End If
            End If
        Next i

        If id_pbx = ID.TEKNA_1296 Then
            num_paginas = 6
        Else
            num_paginas = 3
        End If
        For i = 0 To num_paginas - 1
            ' Continues the 23-step scale after the first 16 pages: 1600 / 23 is about 69.6, so
            ' with six extra pages the last one (i = 5) shows 69.6 + 21.7, rounded to 91%.
            perc = 16 * 100 / 23 + i * 100 / 23
            updateInfoOnProgress("Recibiendo PR", perc)
            ' The start offset is divided by 128 to give the first page number and Hex rounds the
            ' Double result, e.g. an offset of 1280 gives page 10 + i.
            aux = Hex(clsPBX.clsINI_DUR_MSJ_PREAT / 128 + i)
            aux = Strings.Left("0000", 4 - Len(aux)) & aux

            If Not Leer_pagina(aux) Then
                If Not Leer_pagina(aux) Then
                    Traer_programa_desde_central = False
                    Exit For
                End If
            End If
        Next i


    End Function

    ''' <summary>
    ''' Reads the two general-agenda pages starting at clsINICIO_AGENDA_GEN / 128, retrying each
    ''' once; a second failure stops the loop and returns False. It reports no progress of its own.
    ''' </summary>
    Private Function Traer_agenda() As Boolean

        Dim i As Short
        Dim aux As String
        Dim num_paginas As Short

        Traer_agenda = True
        num_paginas = 2

        For i = 0 To num_paginas - 1
            aux = Hex(clsPBX.clsINICIO_AGENDA_GEN / 128 + i)
            aux = Strings.Left("0000", 4 - Len(aux)) & aux

            If Not Leer_pagina(aux) Then
                If Not Leer_pagina(aux) Then
                    Traer_agenda = False
                    Exit For
                End If
            End If
        Next i

    End Function


    ''' <summary>
    ''' Reads the ten input/output pages starting at clsINICIO_RELE_FECHA / 128 in its own port
    ''' session. It returns False if a page read reports failure twice, or after showing the error
    ''' box when error 513 or another runtime error reaches Falla_recepcion.
    ''' </summary>
    Public Function Traer_entradas_salidas() As Boolean

        Dim i As Short
        Dim aux As String
        Dim num_paginas As Short = 10
        Dim cont_perc As Short = 0
        Dim perc As Integer

        On Error GoTo Falla_recepcion

        Traer_entradas_salidas = True

        If Abrir_puerto() Then

            For i = 0 To num_paginas - 1
                ' Progress is i * 100 / 10, so it shows 0, 10, ... 90%.
                perc = i * 100 / num_paginas
                updateInfoOnProgress("Recibiendo ES", perc)
                aux = Hex(clsPBX.clsINICIO_RELE_FECHA / 128 + i)
                aux = Strings.Left("0000", 4 - Len(aux)) & aux

                If Not Leer_pagina(aux) Then
                    If Not Leer_pagina(aux) Then
                        ' This early return bypasses the handler, so the port has to be closed
                        ' here.
                        MSComm1.PortOpen = False
                        Return False
                    End If
                End If
            Next i

            MSComm1.PortOpen = False

        End If

        Exit Function

Falla_recepcion:

        Traer_entradas_salidas = False
        If MSComm1.PortOpen = True Then MSComm1.PortOpen = False

        MessageBox.Show("Error de comunicación:" & vbCrLf & "No se pudo recibir la programación" & vbCrLf & "de la placa entrada-salida." & reqProg, _
                        "Programador Callavia (Error)", MessageBoxButtons.OK, MessageBoxIcon.Error)

    End Function

    ''' <summary>
    ''' Reads clsNUM_PAGINAS_AGENDA_IND individual-agenda pages starting at clsINICIO_AGENDA_IND /
    ''' 128 in one port session; a page that fails twice raises 513 so the handler closes the port
    ''' and shows the error.
    ''' </summary>
    Public Sub Trae_agendas_individuales()

        Dim i As Short
        Dim aux As String
        Dim num_paginas As Short = 147
        Dim id_pbx As Short

        On Error GoTo Falla_recepcion

        id_pbx = clsPBX.getPbxID()

        ' The 147 given in the declaration is replaced here by the count from clsPBX.
        num_paginas = clsPBX.clsNUM_PAGINAS_AGENDA_IND

        If Abrir_puerto() Then

            For i = 0 To num_paginas - 1
                ' Dividing by num_paginas - 1 makes the last page show 100%; with 147 pages, i =
                ' 146 gives 14600 / 146 = 100.
                Dim perc As Integer = i * 100 / (num_paginas - 1)
                updateInfoOnProgress("Recibiendo AG", perc)
                aux = Hex(clsPBX.clsINICIO_AGENDA_IND / 128 + i)
                aux = Strings.Left("0000", 4 - Len(aux)) & aux

                If Not Leer_pagina(aux) Then
                    If Not Leer_pagina(aux) Then

                        Err.Raise(513)
                    End If
                End If
            Next i

            MSComm1.PortOpen = False

        End If

        Exit Sub

Falla_recepcion:

        If MSComm1.PortOpen = True Then MSComm1.PortOpen = False

        MessageBox.Show("Error de comunicación:" & vbCrLf & "No se pudo recibir la programación" & vbCrLf & "de las agendas individuales" & reqProg, _
                        "Programador Callavia (Error)", MessageBoxButtons.OK, MessageBoxIcon.Error)

    End Sub


    ''' <summary>
    ''' Reads one 256-byte page into mem at page * 256. The steps are: send the command one
    ''' character at a time and check each echo, wait for ACK, read 256 data bytes, then read one
    ''' checksum byte. Any NAK, wrong echo, wrong checksum or timeout raises 513. Because pagina is
    ''' ByRef, the caller's string is lowercased.
    ''' </summary>
    Private Function Leer_pagina(ByRef pagina As String) As Boolean

        Dim rta, buff As String
        Dim i, dir_i As Integer
        Dim receptor(255) As Byte
        Dim valor_buff As String
        Dim byte_LRCC As Short
        Dim LRCC_recibido As Short

        ' Cleared on every call, so each read takes the "lg" command form and finishes with the
        ' checksum check below.
        Por_rangos = False

        ' Lowercasing turns e.g. "000A" into "000a", so the command sent is "lg000a".
        pagina = StrConv(pagina, vbLowerCase)

        ' "&H" plus the page text converts as a hex number, which is multiplied by 256 to give the
        ' first mem index, e.g. "000a" gives 10 * 256 = 2560.
        dir_i = 256 * (("&H" & pagina) + 0)

        If Not Por_rangos Then
            buff = "lg" & pagina
        Else
            'los valores de la página son bytes que empiezan desde la posicion pagina  * 100 mod 256
            'recepciono todos los bytes perteneciente a la página en cues
            buff = "lr"
            rta = Hex(128 * (("&H" & pagina) + 0))
            rta = Strings.Left("0000", 4 - Len(rta)) & rta
            buff = buff & rta
            rta = Hex(128 * (("&H" & pagina) + 1) - 1)
            rta = Strings.Left("0000", 4 - Len(rta)) & rta
            buff = StrConv(buff & rta, vbLowerCase)
        End If

        '<======================= Enviar Eco ========================>

        For i = 1 To (Len(buff))

            'seteo el timer por si no responde la central
            arranca_timer(1200)
            'envio carácter a carácter
            rta = Mid(buff, i, 1)
            ' Cleared before each character so the Loop Until test cannot pass on the previous
            ' character's echo.
            valor_buff = ""
            MSComm1.Output = rta

            'espero eco
            Do

                'cedemos el procesador
                System.Windows.Forms.Application.DoEvents()

                'reviso si llegó el eco
                If MSComm1.InBufferCount > 0 Then
                    'convierte en ascii el string recibido
                    valor_buff = MSComm1.Input
                    'Si hay error de paridad vuelve para afuera
                    If Asc(valor_buff) = Constantes.NAK Or Not valor_buff = rta Then Err.Raise(513)
                End If

                ' The timer is restarted for each character, so every echo has its own 1200 ms
                ' limit; Timer_fin is only set by timer_1_Tick, which gets its chance to run
                ' because the loop calls DoEvents.
                If Timer_fin Then Err.Raise(513)

            Loop Until valor_buff = rta

        Next i

        '<===================== Recepción de datos ==========================>

        valor_buff = ""

        'seteo el timer por si no responde la central
        arranca_timer(1200)

        'espero inicio de datos
        Do

            'cedemos el procesador
            Application.DoEvents()

            'reviso si llegó el inicio de trama
            If MSComm1.InBufferCount > 0 Then
                'convierte en ascii el string recibido
                valor_buff = MSComm1.Input
                'Si hay error de paridad vuelve para afuera
                If Asc(valor_buff) = Constantes.NAK Then Err.Raise(513)
            End If

            ' Any character other than ACK or NAK is read and dropped while waiting; only ACK ends
            ' the loop.
            If Timer_fin Then Err.Raise(513)

        Loop Until valor_buff = Constantes.ACK

        'seteo el timer por si no responde la central
        arranca_timer(2000)

        ' byte_LRCC is the running sum of the 256 data bytes kept within 0..255 by subtracting
        ' 256, e.g. 250 + 10 = 260 becomes 4; it must equal the byte the PBX sends after the data.
        byte_LRCC = 0
        i = 0
        Do

            'cedemos el procesador
            Application.DoEvents()

            'reviso si llegó el byte
            If MSComm1.InBufferCount > 0 Then
                ' Bytes are stored in arrival order; Asc gives the code of the single character
                ' just read.
                receptor(i) = Asc(MSComm1.Input)
                byte_LRCC = byte_LRCC + receptor(i)
                If byte_LRCC > 255 Then byte_LRCC = byte_LRCC - 256
                i = i + 1
            Else
                ' The 2000 ms timer is not restarted per byte, so all 256 bytes must arrive within
                ' it; at 9600 baud 8N1, about 960 bytes per second, a page needs roughly 0.27 s.
                If Timer_fin Then Err.Raise(513)
            End If

        Loop Until i > 255

        If Por_rangos Then

            Leer_pagina = True

        Else

            'seteo el timer por si no responde la central
            arranca_timer(1200)

            'espero el byte LRCC
            Do

                'cedemos el procesador
                Application.DoEvents()

                'reviso si llegó el byte LRCC
                If MSComm1.InBufferCount > 0 Then
                    ' Only the first character after the data is taken as the checksum.
                    LRCC_recibido = Asc(MSComm1.Input)
                    Exit Do
                Else
                    If Timer_fin Then Err.Raise(513)
                End If

            Loop

            'reviso correcto funcionamiento

            If LRCC_recibido = byte_LRCC Then
                'Cargo el string en la RAM
                For i = 0 To 255
                    ' mem is written only after the checksum matches, so a corrupted page leaves
                    ' the previous contents of that range untouched.
                    mem(dir_i + i) = receptor(i)
                Next i

            Else
                Err.Raise(513)
            End If

            Return True

        End If

        'Cargo el string en la RAM
        For i = 0 To 254 Step 2
            mem(dir_i + i) = receptor(i + 1)
            mem(dir_i + i + 1) = receptor(i)
        Next i

    End Function

    ''' <summary>
    ''' Sends "le0000", waits for ACK, then stores the next seven received bytes in f_h as hex text.
    ''' Every failure is trapped by Error_Lee_F_H and returned as False, which lets
    ''' Traer_programa_y_agenda retry it.
    ''' </summary>
    Private Function lee_f_y_h() As Boolean

        'Lee fecha y hora  --->  leDDMMaaDSHMm
        On Error GoTo Error_Lee_F_H

        Dim rta, buff As String
        Dim i As Integer

        buff = "le0000"

        '<======================= Enviar Eco ========================>

        'seteo el timer por si no responde la central
        arranca_timer(1200)
        ' Unlike Leer_pagina, one 1200 ms timer covers the whole six-character echo phase.
        For i = 1 To (Len(buff))
            Dim buff_in As String
            Dim buff_out As String
            buff_out = Mid(buff, i, 1)

            'Envio carácter a carácter
            buff_in = ""
            MSComm1.Output = buff_out

            'espero eco
            Do
                'cedemos el procesador
                System.Windows.Forms.Application.DoEvents()
                'reviso si llegó el eco
                If MSComm1.InBufferCount > 0 Then
                    'convierte en ascii el string recibido
                    buff_in = MSComm1.Input
                    'Si hay error de paridad vuelve para afuera
                    If Asc(buff_in) = Constantes.NAK Or Not buff_in = buff_out Then
                        Err.Raise(513)
                    End If
                End If

                If Timer_fin Then Err.Raise(513)
            Loop Until buff_in = buff_out
        Next i

        '<============== Recepción de datos Fecha y Hora ===============>
        'seteo el timer por si no responde la central
        arranca_timer(1200)

        'espero inicio de datos
        Do
            'cedemos el procesador
            System.Windows.Forms.Application.DoEvents()
            ' Cleared each pass so the ACK test only sees a character read in this pass.
            rta = ""
            'reviso si llegó el byte
            If MSComm1.InBufferCount > 0 Then
                'convierte en ascii el string recibido
                rta = MSComm1.Input
                'Si hay error de paridad vuelve para afuera
                If Asc(rta) = Constantes.NAK Then Err.Raise(513)
            End If

            If Timer_fin Then Err.Raise(513)
        Loop Until rta = Constantes.ACK

        '<====================== Recibe 7 bytes de Fecha y Hora >?HFD° ===========================>

        'seteo el timer por si no responde la central
        arranca_timer(1200)
        ' One 1200 ms timer covers all seven bytes, and no checksum byte is read after them.
        For i = 0 To 6
            rta = ""
            Do

                'cedemos el procesador
                System.Windows.Forms.Application.DoEvents()

                'reviso si llegó el byte
                If MSComm1.InBufferCount > 0 Then
                    'convierte en ascii el string recibido
                    rta = MSComm1.Input
                    ' Hex does not pad, so a byte of 0x45 is stored as "45" but 0x05 as "5".
                    f_h(i) = Hex(Asc(rta)) 'pasamos el valor ASCII de rta a Hexadecimal
                End If

                If Timer_fin Then Err.Raise(513)
            Loop While rta = ""
        Next i

        lee_f_y_h = True
        Exit Function

Error_Lee_F_H:
        Return False
    End Function

    ''' <summary>
    ''' Sends "le0001" with the same echo check and waits for ACK; no data follows. It returns False
    ''' instead of raising, and its callers, Enviar_programa_y_agenda and Enviar_entradas_salidas,
    ''' turn that into error 513 after their page writes.
    ''' </summary>
    Private Function actualiza_ram_824() As Boolean

        'envia actualizacion de datos a la ram interna del 824
        'le0001
        On Error GoTo Falla_actualiza_ram_824

        Dim rta, buff As String
        Dim i As Integer

        buff = "le0001"

        '<======================= Enviar Eco ========================>

        'seteo el timer por si no responde la central
        arranca_timer(1200)

        For i = 1 To (Len(buff))
            Dim buff_in As String
            Dim buff_out As String
            buff_out = Mid(buff, i, 1)

            'Envio carácter a carácter
            buff_in = ""
            MSComm1.Output = buff_out

            'espero eco
            Do

                'cedemos el procesador
                System.Windows.Forms.Application.DoEvents()

                'reviso si llegó el eco
                If MSComm1.InBufferCount > 0 Then
                    'convierte en ascii el string recibido
                    buff_in = MSComm1.Input
                    'Si hay error de paridad vuelve para afuera
                    If Asc(buff_in) = Constantes.NAK Or Not buff_in = buff_out Then
                        Err.Raise(513)
                    End If
                End If

                If Timer_fin Then Err.Raise(513)

            Loop Until buff_in = buff_out

        Next i

        '<===================== Recepción de datos ==========================>
        'seteo el timer por si no responde la central
        arranca_timer(1200)

        'espero inicio de datos
        Do

            'cedemos el procesador
            System.Windows.Forms.Application.DoEvents()

            rta = ""

            'reviso si llegó el byte
            If MSComm1.InBufferCount > 0 Then
                'convierte en ascii el string recibido
                rta = MSComm1.Input

                'Si hay error de paridad vuelve para afuera
                If Asc(rta) = Constantes.NAK Then Err.Raise(513)
            End If

            If Timer_fin Then Err.Raise(513)
        Loop Until rta = Constantes.ACK

        actualiza_ram_824 = True
        Exit Function

Falla_actualiza_ram_824:
        Return False

    End Function


    ''' <summary>
    ''' Writes the program pages, then the general agenda, then sends the le0001 update, all in one
    ''' port session, so the update only goes out once both page groups were written. Any failing
    ''' step becomes 513 in Falla_envio, which also marks PR as not updated on the main form.
    ''' </summary>
    Public Sub Enviar_programa_y_agenda()

        On Error GoTo Falla_envio

        If Abrir_puerto() Then

            If Not Enviar_programa_a_central() Then Err.Raise(513)

            If Not Enviar_agenda_a_central() Then Err.Raise(513)

            If Not actualiza_ram_824() Then Err.Raise(513)

            MSComm1.PortOpen = False
            ' Only the Central flag is set on success; the read path also sets Programa,
            ' Modificada and Archivo.
            Estado.Central = True

        End If

        Exit Sub

Falla_envio:

        If MSComm1.PortOpen = True Then MSComm1.PortOpen = False

        MessageBox.Show("Error de comunicación:" & vbCrLf & "No se pudo enviar la programación" & vbCrLf & "de la central." & reqProg, _
                        "Programador Callavia (Error)", MessageBoxButtons.OK, MessageBoxIcon.Error)
        frmMain.updateInfoOnTxPanel("CENTRAL: PR no actualizada")
    End Sub

    ''' <summary>
    ''' Formats e.g. ("Enviando PR", 65) as "Enviando PR (65%) " on the main form's transmit panel.
    ''' </summary>
    Private Sub updateInfoOnProgress(ByVal action As String, ByVal perc As Integer)
        frmMain.updateInfoOnTxPanel(action & " (" & perc.ToString & "%) ")
    End Sub

    ''' <summary>
    ''' Writes pages 0 to 15, then five pages from clsINICIO_LU_PREAT / 128 when the PBX ID is
    ''' TEKNA_1296, or two pages from clsINICIO_MENU_PREAT / 128 otherwise. A page that fails twice
    ''' ends the function with False.
    ''' </summary>
    Private Function Enviar_programa_a_central() As Boolean
        Dim i, qty_p, id_pbx As Short
        Dim aux As String
        Dim perc As Integer = 0

        id_pbx = clsPBX.getPbxID()
        Enviar_programa_a_central = True

        qty_p = 16

        For i = 0 To qty_p - 1
            perc = i * 100 / 23
            updateInfoOnProgress("Enviando PR", perc)
            aux = Hex(i)
            aux = Strings.Left("0000", 4 - Len(aux)) & aux
            ' escribir_pagina returns True without sending anything for page "000E", so i = 14 is
            ' passed over in this loop.
            If Not escribir_pagina(aux) Then

                If Not escribir_pagina(aux) Then
                    Enviar_programa_a_central = False
                    Exit Function
                End If
            End If

        Next i

        If id_pbx = ID.TEKNA_1296 Then
            qty_p = 5
        Else
            qty_p = 2
        End If

        For i = 0 To qty_p - 1
            perc = 16 * 100 / 23 + i * 100 / 23
            updateInfoOnProgress("Enviando PR", perc)

            If id_pbx = ID.TEKNA_1296 Then
                If qty_p = 5 Then
                    aux = Hex(clsPBX.clsINICIO_LU_PREAT / 128 + i)
                Else
                    aux = Hex(clsPBX.clsINI_DUR_MSJ_PREAT / 128 + i)
                End If
            Else
                If qty_p = 2 Then
                    aux = Hex(clsPBX.clsINICIO_MENU_PREAT / 128 + i)
                Else
                    aux = Hex(clsPBX.clsINI_DUR_MSJ_PREAT / 128 + i)
                End If
            End If

            aux = Strings.Left("0000", 4 - Len(aux)) & aux

            If Not escribir_pagina(aux) Then
                If Not escribir_pagina(aux) Then
                    Enviar_programa_a_central = False
                    Exit For
                End If
            End If

        Next i

    End Function

    ''' <summary>
    ''' Writes the two general-agenda pages. A page that fails twice sets the result to False, but
    ''' the loop still goes on to the next page.
    ''' </summary>
    Private Function Enviar_agenda_a_central() As Boolean

        Dim i As Short
        Dim perc As Integer = 0
        Dim Aux As String
        Dim pag_agenda As Short

        pag_agenda = 2
        Enviar_agenda_a_central = True

        For i = 0 To pag_agenda - 1
            ' Progress uses an 18-step scale: 1600 / 18 is about 88.9, so the two pages show 89%
            ' and 94%.
            perc = 16 * 100 / 18 + (i * 100 / 18)
            updateInfoOnProgress("Enviando PR", perc)

            'actualizamos datos de agenda
            Aux = Hex(clsPBX.clsINICIO_AGENDA_GEN / 128 + i)
            Aux = Strings.Left("0000", 4 - Len(Aux)) & Aux

            If Not escribir_pagina(Aux) Then
                If Not escribir_pagina(Aux) Then
                    Enviar_agenda_a_central = False
                End If
            End If

        Next i

    End Function

    ''' <summary>
    ''' Writes clsNUM_PAGINAS_AGENDA_IND pages from clsINICIO_AGENDA_IND / 128 in one port session;
    ''' a page that fails twice raises 513, and the handler closes the port, shows the error and
    ''' marks AG as not updated.
    ''' </summary>
    Public Sub Enviar_agendas_individuales()

        On Error GoTo Falla_envio

        Dim i As Short
        Dim aux As String
        Dim num_paginas As Short = clsPBX.clsNUM_PAGINAS_AGENDA_IND


        If Abrir_puerto() Then

            For i = 0 To num_paginas - 1
                Dim perc As Integer = i * 100 / (num_paginas - 1)
                updateInfoOnProgress("Transmitiendo AG", perc)

                aux = Hex(clsPBX.clsINICIO_AGENDA_IND / 128 + i)
                aux = Strings.Left("0000", 4 - Len(aux)) & aux

                If Not escribir_pagina(aux) Then
                    'doy 2 oportunidades para que envie el programa si no
                    'se cuelga dando un error
                    If Not escribir_pagina(aux) Then
                        Err.Raise(513)
                    End If
                End If
            Next i

            MSComm1.PortOpen = False

        End If

        Exit Sub

Falla_envio:

        If MSComm1.PortOpen = True Then MSComm1.PortOpen = False

        MessageBox.Show("Error de comunicación:" & vbCrLf & "No se pudo enviar la programación" & vbCrLf & "de las agendas individuales" & reqProg, _
                        "Programador Callavia (Error)", MessageBoxButtons.OK, MessageBoxIcon.Error)

        frmMain.updateInfoOnTxPanel("CENTRAL: AG no actualizada")
    End Sub

    ''' <summary>
    ''' Writes the ten input/output pages from clsINICIO_RELE_FECHA / 128, then sends the le0001
    ''' update. Two failures on one page close the port and return False without a message; a failed
    ''' update or any runtime error goes to Falla_envio, which returns False and shows the error.
    ''' </summary>
    Public Function Enviar_entradas_salidas() As Boolean

        'tengo que volcar todos los datos
        On Error GoTo Falla_envio
        Dim i As Short
        Dim aux As String
        Dim num_paginas As Short = 10

        Enviar_entradas_salidas = True

        If Abrir_puerto() Then

            For i = 0 To num_paginas - 1

                Dim perc As Integer = i * 100 / num_paginas
                updateInfoOnProgress("Enviando ES", perc)
                aux = Hex(clsPBX.clsINICIO_RELE_FECHA / 128 + i)
                aux = Strings.Left("0000", 4 - Len(aux)) & aux

                If Not escribir_pagina(aux) Then
                    If Not escribir_pagina(aux) Then
                        MSComm1.PortOpen = False
                        Return False
                    End If
                End If

            Next i

            ' Shown once the pages are written, before the update command is tried.
            frmMain.updateInfoOnTxPanel("CENTRAL: IO actualizada")
        End If

        If Not actualiza_ram_824() Then

            Err.Raise(513)
        End If

        MSComm1.PortOpen = False

        Exit Function

Falla_envio:

        Enviar_entradas_salidas = False
        If MSComm1.PortOpen = True Then MSComm1.PortOpen = False

        MessageBox.Show("Error de comunicación:" & vbCrLf & "No se pudo enviar la programación" & vbCrLf & "de la placa entrada-salida." & reqProg, _
                        "Programador Callavia (Error)", MessageBoxButtons.OK, MessageBoxIcon.Error)

        frmMain.updateInfoOnTxPanel("CENTRAL: IO no actualizada")

    End Function

    ''' <summary>
    ''' Writes one page from mem: sends "eg" plus the lowercased page number with each echo checked,
    ''' waits for ACK, sends 256 data bytes and a checksum in one Output call, then waits up to 2000
    ''' ms for a final ACK. Failures raise 513 to the caller's handler, and like Leer_pagina it
    ''' lowercases the caller's string through ByRef.
    ''' </summary>
    Private Function escribir_pagina(ByRef pagina As String) As Boolean

        Dim rta, buff As String
        Dim i, dir_i As Integer
        Dim valor_buff As String

        rta = ""

        'si es página es Configuración de fecha y hora es 000E
        If pagina = "000E" Then Return True

        ' The "000E" test above runs before lowercasing and compares against uppercase text, which
        ' matches what the callers' Hex output produces.
        pagina = StrConv(pagina, vbLowerCase)
        buff = "eg" & pagina
        ' Same address rule as Leer_pagina: page 10 starts at mem index 2560.
        dir_i = 256 * (("&H" & pagina) + 0)

        '<======================= Enviar Eco ====================>
        For i = 1 To (Len(buff))
            'seteo el timer por si no responde la central
            arranca_timer(1200)
            'saco eco
            'envio carácter a carácter
            rta = Mid(buff, i, 1)
            valor_buff = ""
            MSComm1.Output = rta
            'espero eco
            Do
                'cedemos el procesador
                System.Windows.Forms.Application.DoEvents()
                'reviso si llego el eco
                If MSComm1.InBufferCount > 0 Then
                    'convierte en ascii el string recibido
                    valor_buff = MSComm1.Input
                    'Si hay error de paridad vuelve para afuera
                    If Asc(valor_buff) = Constantes.NAK Or Not valor_buff = rta Then
                        Err.Raise(513)
                    End If
                End If

                If Timer_fin Then Err.Raise(513)

            Loop Until valor_buff = rta

        Next i


        '<===================== Recepción ACK =========================>
        'seteo el timer por si no responde la central
        arranca_timer(1200)
        'espero ACK
        Do
            'cedemos el procesador
            System.Windows.Forms.Application.DoEvents()

            'reviso si llego el ACK
            If MSComm1.InBufferCount > 0 Then
                'convierte en ascii el string recibido
                valor_buff = MSComm1.Input
                'Si hay error de paridad vuelve para afuera
                If Asc(valor_buff) = Constantes.NAK Or Not valor_buff = Constantes.ACK Then
                    ' Here any character other than ACK during the wait is an error, whereas
                    ' Leer_pagina drops stray characters.
                    Err.Raise(513)
                End If
            End If
            If Timer_fin Then Err.Raise(513)
        Loop Until valor_buff = Constantes.ACK

        '<======================= Envío de datos ======================>
        Dim res As String = ""
        Dim byte_LRC As Short = 0

        For i = 0 To 254 Step 2
            ' Bytes go out in mem order, two per pass, via Chr; the checksum adds the same two
            ' bytes, odd index first, which gives the same mod-256 sum as adding them in order.
            res = res & Chr(mem(dir_i + i)) & Chr(mem(dir_i + i + 1))

            byte_LRC = byte_LRC + mem(dir_i + i + 1)
            If byte_LRC > 255 Then byte_LRC = byte_LRC - 256

            byte_LRC = byte_LRC + mem(dir_i + i)
            If byte_LRC > 255 Then byte_LRC = byte_LRC - 256
        Next i

        ' The checksum is appended as one character, making a 257-character frame.
        res = res & Chr(byte_LRC)
        MSComm1.Output = res

        '<=================== Recepción de confirmacion =======================>

        'seteo el timer por si no responde la central
        arranca_timer(2000)

        'espero ACK
        Do
            'cedemos el procesador
            System.Windows.Forms.Application.DoEvents()
            'reviso si llegó el ACK
            rta = ""

            ' Only NAK fails fast here; other characters are ignored until ACK arrives or the 2000
            ' ms timer runs out.
            If MSComm1.InBufferCount > 0 Then
                'convierte en ascii el string recibido
                rta = MSComm1.Input
                'Si me manda un error de paridad vuelve para afuera
                If Asc(rta) = Constantes.NAK Then
                    Err.Raise(513)
                End If
            End If

            If Timer_fin Then Err.Raise(513)
        Loop Until rta = Constantes.ACK

        Return True

    End Function


    ''' <summary>
    ''' Builds the loopback-test message: success when hit is above zero, failure otherwise, and a
    ''' negative err replaces either text with the port-reconfigured warning. Positive err values do
    ''' not change the text, and the function returns True.
    ''' </summary>
    Public Function showTestResult(ByVal hit As Integer, ByVal err As Integer) As Boolean

        Dim dev_name As String
        Dim SerialTxt As String = ""
        Dim boxIcon As MessageBoxIcon

        showTestResult = True


        ' CommPort is the number last assigned to MSComm1, e.g. 3 gives "COM3".
        dev_name = "COM" & MSComm1.CommPort.ToString

        If hit > 0 Then
            SerialTxt = "La conexión de retorno en el puerto serie" & vbCrLf & dev_name & " responde correctamente." & vbCrLf & vbCrLf & _
                  "Retire el puente LB de prueba" & vbCrLf & "para conectar la central."
            boxIcon = MessageBoxIcon.Information
        Else
            SerialTxt = "La conexión de retorno en el puerto serie" & vbCrLf & dev_name & " no responde." & vbCrLf & vbCrLf & _
                  "Verifique el puente entre los pines" & vbCrLf & "número 2 y 3 del conector DB9."
            boxIcon = MessageBoxIcon.Error
        End If

        If err < 0 Then
            SerialTxt = "El puerto serie " & dev_name & " fue reconfigurado y requiere" & vbCrLf & "reiniciar este programa para detectar los cambios." & vbCrLf & vbCrLf & _
                    "Verifique las modificaciones realizadas desde:" & vbCrLf & "Administrador de dispositivos en la PC." & vbCrLf

            boxIcon = MessageBoxIcon.Exclamation
        End If

        MessageBox.Show(SerialTxt, "Test LoopBack (Puerto Serie)", MessageBoxButtons.OK, boxIcon)

        Return True

    End Function


    ''' <summary>
    ''' Runs a loopback test: opens port_num, sends "A" and "T" one at a time and counts how many
    ''' come back unchanged. A mismatch counts as an error but still ends that character's wait, and
    ''' a timeout ends it silently. Runtime errors go to ErrorComunicacion, which passes err = -1 so
    ''' the reconfigured-port message is shown.
    ''' </summary>
    Public Function testLBOnSerialPort(ByVal port_num As Integer) As Boolean

        Dim buffin, buffout As String
        Dim byte_LRC As Integer
        Dim cont_bytes_err As Integer = 0
        Dim hits As Integer = 0
        Dim aux As String
        Dim i As Integer
        Dim porc As Integer

        testLBOnSerialPort = False

        On Error GoTo ErrorComunicacion

        If openSerialPort(port_num) Then
        End If

        buffin = ""
        buffout = ""
        aux = ""
        porc = 0

        aux = "AT"
        byte_LRC = 0
        ' A single 1200 ms timer covers both characters.
        arranca_timer(1200)

        For i = 1 To (Len(aux))
            ' Two characters, so progress shows 50% and then 100%.
            porc = i * 100 / 2
            updateInfoOnProgress("Testeando LB", porc)
            buffout = Mid(aux, i, 1)

            If i > 2 Then
                byte_LRC = byte_LRC + Asc(buffout)
                If byte_LRC > 255 Then
                    byte_LRC = byte_LRC - 256
                End If
            End If

            buffin = ""

            MSComm1.Output = buffout

            Do

                'cedemos el procesador
                System.Windows.Forms.Application.DoEvents()

                'reviso si llegó el byte
                If MSComm1.InBufferCount > 0 Then
                    'cargo en buffin lo recibido
                    buffin = MSComm1.Input
                    If Not buffin = buffout Then
                        cont_bytes_err = cont_bytes_err + 1
                        ' Setting buffin to buffout ends the wait after a mismatch instead of
                        ' waiting for the right echo.
                        buffin = buffout

                    Else
                        hits = hits + 1
                    End If
                End If

                If Timer_fin Then
                    testLBOnSerialPort = False
                    ' A timeout leaves hits unchanged, so a port that never echoes ends with hits
                    ' = 0 and the failure message.
                    Exit Do
                End If

            Loop Until buffin = buffout
        Next i

        showTestResult(hits, cont_bytes_err)

        If MSComm1.PortOpen = True Then MSComm1.PortOpen = False

        ' Returned after the result box is shown, whether or not any echo came back.
        Return True

ErrorComunicacion:

        If MSComm1.PortOpen = True Then MSComm1.PortOpen = False
        testLBOnSerialPort = False
        ' -1 selects the reconfigured-port text in showTestResult.
        cont_bytes_err = -1
        showTestResult(hits, cont_bytes_err)

        Exit Function

    End Function


    ''' <summary>
    ''' Captures the PC clock into aux_fyh as seven characters made from conv_num_a_BCD values,
    ''' sends them once with Enviar_fecha_y_hora_a_la_central, and on success copies the sent values
    ''' into f_h as hex text.
    ''' </summary>
    Public Function _Enviar_fecha_y_hora_de_la_PC()

        Dim aux As Short

        On Error GoTo Error_Enviar_fyh

        ' Field order is second, minute, hour, day, month, weekday, year, and Now is read again
        ' for each field.
        aux_fyh(0) = Chr(conv_num_a_BCD(Second(Now)))
        aux_fyh(1) = Chr(conv_num_a_BCD(Minute(Now)))
        aux_fyh(2) = Chr(conv_num_a_BCD(Hour(Now)))
        aux_fyh(3) = Chr(conv_num_a_BCD(Microsoft.VisualBasic.Day(Now)))
        aux_fyh(4) = Chr(conv_num_a_BCD(Month(Now)))
        ' Weekday uses its default first day, so Sunday is 1 and Saturday is 7.
        aux_fyh(5) = Chr(conv_num_a_BCD(Weekday(Now)))
        ' Only the last two digits of the year are kept: the right two characters of the year text
        ' go through Val, e.g. "07" becomes 7.
        aux_fyh(6) = Chr(conv_num_a_BCD(Val(Strings.Right(Year(Now), 2))))

        If Abrir_puerto() Then

            ' Error 513 is the statement form of Err.Raise(513), so it jumps to Error_Enviar_fyh.
            If Not Enviar_fecha_y_hora_a_la_central() Then Error 513

            If MSComm1.PortOpen = True Then MSComm1.PortOpen = False

            ' f_h is updated only after the PBX accepted the values, so it mirrors what was sent,
            ' e.g. a character with code 0x30 becomes "30".
            For aux = 0 To 6
                f_h(aux) = Hex(Asc(aux_fyh(aux)))
            Next aux

            frmMain.updateInfoOnTxPanel("CENTRAL: FH actualizada")

        End If

        Exit Function

Error_Enviar_fyh:

        If MSComm1.PortOpen = True Then MSComm1.PortOpen = False

        frmMain.updateInfoOnTxPanel("CENTRAL: FH no actualizada")
        MessageBox.Show("Error de comunicación:" & vbCrLf & "No se pudo enviar la programación" & vbCrLf & "de la fecha y hora a la central." & reqProg, _
                        "Programador Callavia (Error)", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Exit Function

    End Function

    ''' <summary>
    ''' Same steps as _Enviar_fecha_y_hora_de_la_PC, but the send is retried once and an empty
    ''' string is returned on success.
    ''' </summary>
    Public Function Enviar_fecha_y_hora_de_la_PC()

        Dim aux As Short

        On Error GoTo Error_Enviar_fyh

        aux_fyh(0) = Chr(conv_num_a_BCD(Second(Now)))
        aux_fyh(1) = Chr(conv_num_a_BCD(Minute(Now)))
        aux_fyh(2) = Chr(conv_num_a_BCD(Hour(Now)))
        aux_fyh(3) = Chr(conv_num_a_BCD(Microsoft.VisualBasic.Day(Now)))
        aux_fyh(4) = Chr(conv_num_a_BCD(Month(Now)))
        aux_fyh(5) = Chr(conv_num_a_BCD(Weekday(Now)))
        aux_fyh(6) = Chr(conv_num_a_BCD(Val(Strings.Right(Year(Now), 2))))

        If Abrir_puerto() Then

            If Not Enviar_fecha_y_hora_a_la_central() Then
                If Not Enviar_fecha_y_hora_a_la_central() Then Error 513
            End If

            MSComm1.PortOpen = False

            For aux = 0 To 6
                f_h(aux) = Hex(Asc(aux_fyh(aux)))
            Next aux

            frmMain.updateInfoOnTxPanel("CENTRAL: FH actualizada")

        End If

        Return ""

Error_Enviar_fyh:

        If MSComm1.PortOpen = True Then MSComm1.PortOpen = False

        frmMain.updateInfoOnTxPanel("CENTRAL: FH no actualizada")
        MessageBox.Show("Error de comunicación:" & vbCrLf & "No se pudo enviar la programación" & vbCrLf & "de la fecha y hora a la central." & reqProg, _
                        "Programador Callavia (Error)", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Exit Function

    End Function

    ''' <summary>
    ''' Sends the same "eh" frame as Enviar_fecha_y_hora_a_la_central, with every runtime error
    ''' trapped as False.
    ''' </summary>
    Public Function _Enviar_fecha_y_hora_a_la_central() As Boolean

        Dim buffin As String = ""
        Dim buffout As String = ""
        Dim buffout_aux As String = ""
        Dim i_, byte_LRC As Integer
        Dim perc As Integer

        perc = 0

        _Enviar_fecha_y_hora_a_la_central = True

        On Error GoTo Error_envio_fyh
        'Wadmin eh 27 58 63 13 13 55 10 97
        'preambulo de configuración de fecha y hora.
        buffout_aux = "eh"
        For i_ = 0 To 6
            buffout_aux = buffout_aux & aux_fyh(i_)
        Next i_

        byte_LRC = 0

        arranca_timer(1200)

        For i_ = 1 To (Len(buffout_aux))
            perc = i_ * 100 / 9
            updateInfoOnProgress("Enviando FH", perc)
            buffout = Mid(buffout_aux, i_, 1)

            If i_ > 2 Then
                byte_LRC = byte_LRC + Asc(buffout)
                If byte_LRC > 255 Then
                    byte_LRC = byte_LRC - 256
                End If
            End If

            buffin = ""

            MSComm1.Output = buffout

            Do

                'cedemos el procesador
                System.Windows.Forms.Application.DoEvents()

                'reviso si llegó el byte
                If MSComm1.InBufferCount > 0 Then
                    'cargo en buffin lo recibido
                    buffin = MSComm1.Input
                    ' A differing echo is accepted as if it matched, so only a timeout stops this
                    ' loop, with False.
                    If Not buffin = buffout Then
                        buffin = buffout
                    End If
                End If

                If Timer_fin Then
                    Return False
                End If

            Loop Until buffin = buffout
        Next i_

        ' Sends the first character of the checksum's decimal text, e.g. a sum of 197 goes out as
        ' "1".
        buffout = Mid(Convert.ToString(byte_LRC), 1, 1)

        MSComm1.Output = buffout

        arranca_timer(1200)
        Do

            'cedemos el procesador
            System.Windows.Forms.Application.DoEvents()

            buffin = ""

            If MSComm1.InBufferCount > 0 Then
                'convierte en ascii el string recibido
                buffin = MSComm1.Input
                If Asc(buffin) = Constantes.NAK Then
                End If
            End If

            If Timer_fin Then
                Exit Do
            End If

        Loop Until buffin = Constantes.ACK

        Return True

Error_envio_fyh:

        Return False

    End Function


    ''' <summary>
    ''' Sends "eh" followed by the seven aux_fyh characters, echo-checking each, then the checksum
    ''' as one character, and waits for ACK. Returns True on ACK and False on NAK, timeout or any
    ''' runtime error, all through Error_envio_fyh.
    ''' </summary>
    Public Function Enviar_fecha_y_hora_a_la_central() As Boolean

        Dim buffin, buffout, buffout_aux As String
        Dim i_ As Integer
        Dim byte_LRC As Short
        Dim perc As Integer = 0

        Enviar_fecha_y_hora_a_la_central = False

        On Error GoTo Error_envio_fyh
        'Wadmin eh 27 58 63 13 13 55 10 97
        'preambulo de configuración de fecha y hora.
        buffout_aux = "eh"
        For i_ = 0 To 6
            buffout_aux = buffout_aux & aux_fyh(i_)
        Next i_

        byte_LRC = 0

        arranca_timer(1200)
        For i_ = 1 To (Len(buffout_aux))
            ' Nine characters in all, so progress runs from 11% for the first up to 100% for the
            ' last.
            perc = i_ * 100 / 9
            updateInfoOnProgress("Enviando FH", perc)
            buffout = Mid(buffout_aux, i_, 1)

            ' The two command letters are left out; only the seven date/time bytes are summed mod
            ' 256, e.g. a total of 300 is sent as 44.
            If i_ > 2 Then

                byte_LRC = byte_LRC + Asc(buffout)
                If byte_LRC > 255 Then
                    byte_LRC = byte_LRC - 256
                End If

            End If

            buffin = ""
            MSComm1.Output = buffout
            Do

                'cedemos el procesador
                System.Windows.Forms.Application.DoEvents()

                If MSComm1.InBufferCount > 0 Then
                    'cargo en buffin lo recibido
                    buffin = MSComm1.Input
                    If Not buffin = buffout Then
                    End If
                End If

                ' A wrong echo does not raise; the loop keeps waiting for the matching one, so a
                ' mismatch can only fail through this timeout.
                If Timer_fin Then Err.Raise(513)
            Loop Until buffin = buffout
        Next i_

        ' Chr of the 0..255 checksum gives the single character the PBX compares against its own
        ' sum.
        buffout = Chr(byte_LRC)

        MSComm1.Output = buffout
        arranca_timer(1200)
        Do

            'cedemos el procesador
            System.Windows.Forms.Application.DoEvents()

            buffin = ""
            If MSComm1.InBufferCount > 0 Then
                'convierte en ascii el string recibido
                buffin = MSComm1.Input
                If Asc(buffin) = Constantes.NAK Then Err.Raise(513)
            End If

            If Timer_fin Then Err.Raise(513)

        Loop Until buffin = Constantes.ACK
        Return True


Error_envio_fyh:

        Return False

    End Function

    ''' <summary>
    ''' Configures MSComm1 for the port number in Module1.Num_puerto and opens it. Any error, not
    ''' only a busy port, shows the same message and returns False, so callers simply skip their
    ''' transfer.
    ''' </summary>
    Private Function Abrir_puerto() As Boolean

        On Error GoTo Abrir_Puerto_Error

        MSComm1.CommPort = Module1.Num_puerto
        MSComm1.Settings = "9600,N,8,1"
        ' InputLen = 1 makes each Input read return at most one character, which the
        ' character-by-character wait loops depend on.
        MSComm1.InputLen = 1
        MSComm1.InBufferSize = 1024
        MSComm1.Handshaking = MSCommLib.HandshakeConstants.comNone
        MSComm1.RTSEnable = True
        ' RThreshold = 1 lets OnComm fire per received character, but that handler is empty and
        ' reception is done by polling InBufferCount.
        MSComm1.RThreshold = 1 'reciver treshold
        MSComm1.PortOpen = True

        Return True

Abrir_Puerto_Error:
        MsgBox("El puerto ya esta abierto. Probablemente esté siendo usado por otra aplicación", MsgBoxStyle.OkOnly, "Error en el puerto serie")
        If MSComm1.PortOpen = True Then MSComm1.PortOpen = False

        Return False
    End Function

    ''' <summary>
    ''' Same setup as Abrir_puerto but for a port number passed in, which lets testLBOnSerialPort
    ''' check any port.
    ''' </summary>
    Private Function openSerialPort(ByVal port_num As Integer) As Boolean

        On Error GoTo Abrir_Puerto_Error

        MSComm1.CommPort = port_num
        MSComm1.Settings = "9600,N,8,1"
        MSComm1.InputLen = 1
        MSComm1.InBufferSize = 1024
        MSComm1.Handshaking = MSCommLib.HandshakeConstants.comNone
        MSComm1.RTSEnable = True
        MSComm1.RThreshold = 1 'reciver treshold
        MSComm1.PortOpen = True

        Return True

Abrir_Puerto_Error:
        MsgBox("El puerto ya esta abierto. Probablemente esté siendo usado por otra aplicación", MsgBoxStyle.OkOnly, "Error en el puerto serie")
        If MSComm1.PortOpen = True Then MSComm1.PortOpen = False

        Return False
    End Function


    ''' <summary>
    ''' Fires once per arranca_timer call: it disables itself and sets Timer_fin, which every wait
    ''' loop polls.
    ''' </summary>
    Private Sub timer_1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer_1.Tick

        Timer_1.Enabled = False
        Timer_fin = True

    End Sub

    Private Sub arranca_timer(ByRef Miliseg As Short)

        ' Disabling first stops any earlier countdown so it cannot set Timer_fin during the new
        ' one.
        Timer_1.Enabled = False

        Timer_1.Interval = 1

        ' Timer_fin is cleared before re-enabling so a flag left from a previous timeout does not
        ' end the new wait at once.
        Timer_fin = False
        Timer_1.Interval = Miliseg
        Timer_1.Enabled = True

    End Sub

    ''' <summary>
    ''' Incoming data is polled in the transfer loops, so nothing is done here.
    ''' </summary>
    Private Sub MSComm1_OnComm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MSComm1.OnComm
    End Sub

End Class
