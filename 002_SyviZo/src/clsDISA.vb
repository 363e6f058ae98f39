' Builds, for the exchange model in pbxID, a list of text descriptors for day and night reception
' messages, cut detection, a fax base number and message durations, shows them in a two-column
' grid and passes edits of one descriptor to shared helpers. crear_propiedades must run first,
' since it sizes and fills p. Grid row i shows p(i), so a grid row can be passed back as fila.
' Each descriptor is comma-separated: a label, a kind code, a position built from a cls* constant,
' numeric fields, and for L entries value/label pairs.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility.VB6.Support
Friend Class clsDISA
	Public mvarMiclave As String 'local copy de la clave
    Public Nombre As String
    Public Miclave_num As Short
	''' <summary>
	''' Size 27 fits the final branch of crear_propiedades, which fills p(1) to p(27).
	''' </summary>
	Private p(27) As String
	Private mvarcolMsjs As colMsjs
    Public Property colMsjs() As SyviZo.colMsjs
        Get
            ' Created on first read, so the getter does not return Nothing;
            ' Class_Terminate_Renamed clears it through the setter.
            If mvarcolMsjs Is Nothing Then
                mvarcolMsjs = New colMsjs
            End If


            colMsjs = mvarcolMsjs
        End Get
        Set(ByVal value As colMsjs)
            mvarcolMsjs = value
        End Set
    End Property

    Public Property Miclave() As String
		Get
			
			Miclave = mvarMiclave
		End Get
		Set(ByVal value As String)
			
			mvarMiclave = value
        End Set
    End Property

    'UPGRADE_NOTE: Class_Terminate se actualizó a Class_Terminate_Renamed.
    Private Sub Class_Terminate_Renamed()
        Me.colMsjs = Nothing
    End Sub
	Protected Overrides Sub Finalize()
		Class_Terminate_Renamed()
        MyBase.Finalize()
	End Sub
    ''' <summary>
    ''' Iniciar_edicion hands p(fila) to analiza_edicion_propiedad and Guardar_edicion hands the new
    ''' value to guarda_propiedad, both with Miclave_num; other actions do nothing.
    ''' </summary>
    Public Function editar_propiedad(ByRef accion As Acciones_de_edicion, ByRef valor As String, ByRef fila As Short)
        Select Case accion

            Case Is = Acciones_de_edicion.Iniciar_edicion

                analiza_edicion_propiedad(valor, p(fila), Miclave_num, False)
            Case Is = Acciones_de_edicion.Guardar_edicion
                guarda_propiedad(valor, p(fila), Miclave_num)
        End Select

        Return Nothing
    End Function

    Public Sub crear_propiedades()
        ' These six models get 17 slots, and AVIU_208 then gets only 7; other models keep the 27
        ' slots from the declaration, which p(18) to p(27) need.
        If pbxID = ID.CIO_160 Or pbxID = ID.TKX_ID Or pbxID = ID.CIO_64 Or pbxID = ID.SLX_824 Or pbxID = ID.AVIU_412 Or pbxID = ID.AVIU_208 Then
            ReDim p(17)
            If pbxID = ID.AVIU_208 Then
                ReDim p(7)
                p(1) = "Msj. recepción diurno,L," & Str(clsINICIO_CONF_PRE) & ",3,0,15,0,Mensaje 01"
                p(2) = "Msj. recepción nocturno,L," & Str(clsINICIO_CONF_PRE + 1) & ",3,0,15,1,Mensaje 02"
            Else
                ' The tail pairs a stored value with its label, so 6 shows Mensaje 10; the day and
                ' night entries read clsINICIO_CONF_PRE and the next position.
                p(1) = "Msj. recepción diurno,L," & Str(clsINICIO_CONF_PRE) & ",3,0,15,0,Mensaje 01,1,Mensaje 02,6,Mensaje 10,7,Mensaje 11,8,Mensaje 12,9,Mensaje 13,10,Mensaje 14,11,Mensaje 15,12,Mensaje 16,13,Mensaje 17,14,Mensaje 18,15,Mensaje 19"
                p(2) = "Msj. recepción nocturno,L," & Str(clsINICIO_CONF_PRE + 1) & ",3,0,15,0,Mensaje 01,1,Mensaje 02,6,Mensaje 10,7,Mensaje 11,8,Mensaje 12,9,Mensaje 13,10,Mensaje 14,11,Mensaje 15,12,Mensaje 16,13,Mensaje 17,14,Mensaje 18,15,Mensaje 19"
            End If
        Else
            p(1) = "Msj. recepción diurno,L," & Str(clsINICIO_CONF_PRE) & ",3,0,15,0,Mensaje 01,1,Mensaje 02,6,Mensaje 10,7,Mensaje 11,8,Mensaje 12,9,Mensaje 13,10,Mensaje 14,11,Mensaje 15,12,Mensaje 16,13,Mensaje 17,14,Mensaje 18,15,Mensaje 19,16,Mensaje 20,17,Mensaje 21,18,Mensaje 22,19,Mensaje 23,20,Mensaje 24,21,Mensaje 25,22,Mensaje 26,23,Mensaje 27,24,Mensaje 28,25,Mensaje 29"
            p(2) = "Msj. recepción nocturno,L," & Str(clsINICIO_CONF_PRE + 1) & ",3,0,15,0,Mensaje 01,1,Mensaje 02,6,Mensaje 10,7,Mensaje 11,8,Mensaje 12,9,Mensaje 13,10,Mensaje 14,11,Mensaje 15,12,Mensaje 16,13,Mensaje 17,14,Mensaje 18,15,Mensaje 19,16,Mensaje 20,17,Mensaje 21,18,Mensaje 22,19,Mensaje 23,20,Mensaje 24,21,Mensaje 25,22,Mensaje 26,23,Mensaje 27,24,Mensaje 28,25,Mensaje 29"
        End If
        ' Both entries share position clsINICIO_CONF_PRE + 2 and differ only in the two numbers
        ' after the 3.
        p(3) = "Detecta corte,L," & Str(clsINICIO_CONF_PRE + 2) & ",3,0,0,0,No detecta,1,Detecta"
        p(4) = "DISA por num. de interno,L," & Str(clsINICIO_CONF_PRE + 2) & ",3,1,1,0,No permitido,1,Permitido"

        If pbxID = ID.CIO_160 Or pbxID = ID.TKX_ID Or pbxID = ID.CIO_64 Or pbxID = ID.SLX_824 Then

            p(5) = "FAX (num. base),I_NA," & Str(clsINICIO_FAX_PRE) & ",1,0,11,0"
        ElseIf pbxID = ID.AVIU_208 Or pbxID = ID.AVIU_412 Then
            p(5) = "FAX (num. base),I_NA," & Str(clsINICIO_FAX_PRE) & ",1,0,7,255"
        Else
            p(5) = "FAX (num. base),I_NA," & Str(clsINICIO_FAX_PRE) & ",1,0,15,65535"
        End If


        ' INF entries carry their duration inline (pbxSMMsg1Time, pbxSMPreatMsgTimeAdmin). DMP
        ' entries name a position, and each pair shares it, differing only in 0,7 versus 8,15.
        If pbxID = ID.AVIU_208 Or pbxID = ID.AVIU_412 Then
            If pbxID = ID.AVIU_208 Then
                p(6) = "Duración mensaje 01 (seg.),INF,0," & pbxSMMsg1Time & ",0"
                p(7) = "Duración mensaje 02 (seg.),INF,0," & pbxSMMsg2Time & ",0"
            Else
                p(6) = "Duración mensaje 01 (seg.),DMP," & Str(clsINI_DUR_MSJ_PREAT + 3) & ",15,0,7"
                p(7) = "Duración mensaje 02 (seg.),DMP," & Str(clsINI_DUR_MSJ_PREAT + 3) & ",15,8,15"
            End If
        ElseIf pbxID = ID.SLX_824 Then
            p(6) = "Duración mensaje 01 (seg.),INF,0," & pbxSMPreatMsgTimeAdmin & ",0"
            p(7) = "Duración mensaje 02 (seg.),INF,0," & pbxSMPreatMsgTimeAdmin & ",0"

        Else
            p(6) = "Duración mensaje 01 (seg.),DMP," & Str(clsINI_DUR_MSJ_PREAT) & ",13,0,7"
            p(7) = "Duración mensaje 02 (seg.),DMP," & Str(clsINI_DUR_MSJ_PREAT) & ",13,8,15"
        End If
        Dim i As Short

        ' Fills p(8) to p(17) for messages 10 to 19: i = 2 gives p(12) and p(13), messages 14 and
        ' 15, at clsINI_DUR_MSJ_PREAT + 5. AVIU_208 is skipped because its p holds only 7 entries.
        If pbxID <> ID.AVIU_208 Then

            For i = 0 To 4
                If pbxID = ID.SLX_824 Then
                    p(2 * i + 8) = "Duración mensaje 1" & Trim(Str(i * 2)) & " (seg.),INF,0," & pbxSMPreatMsgTimeAdmin & ",0"
                    p(2 * i + 9) = "Duración mensaje 1" & Trim(Str(i * 2 + 1)) & " (seg.),INF,0," & pbxSMPreatMsgTimeAdmin & ",0"
                Else
                    p(2 * i + 8) = "Duración mensaje 1" & Trim(Str(i * 2)) & " (seg.),DMP," & Str(clsINI_DUR_MSJ_PREAT + 3 + i) & ",13,0,7"
                    p(2 * i + 9) = "Duración mensaje 1" & Trim(Str(i * 2 + 1)) & " (seg.),DMP," & Str(clsINI_DUR_MSJ_PREAT + 3 + i) & ",13,8,15"
                End If
            Next
        End If

        ' Only models that kept 27 slots get here: i = 4 gives p(26) and p(27), messages 28 and
        ' 29, at clsINI_DUR_MSJ_PREAT + 12.
        If pbxID <> ID.CIO_160 And pbxID <> ID.TKX_ID And pbxID <> ID.CIO_64 And pbxID <> ID.SLX_824 And pbxID <> ID.AVIU_412 And pbxID <> ID.AVIU_208 Then
            For i = 0 To 4
                p(2 * i + 18) = "Duración mensaje 2" & Trim(Str(i * 2)) & " (seg.),DMP," & Str(clsINI_DUR_MSJ_PREAT + 8 + i) & ",13,0,7"
                p(2 * i + 19) = "Duración mensaje 2" & Trim(Str(i * 2 + 1)) & " (seg.),DMP," & Str(clsINI_DUR_MSJ_PREAT + 8 + i) & ",13,8,15"
            Next
        End If
    End Sub
    ''' <summary>
    ''' Returns Nothing. Row 0 is a bold header and row i shows the label and computed value of
    ''' p(i). The second column takes the control width minus the first, so together the two columns
    ''' fill the control.
    ''' </summary>
    Public Function MostrarPropiedades(ByRef ListaProp As AxMSFlexGridLib.AxMSFlexGrid)
        Dim i As Short

        MostrarPropiedades = Nothing
        ListaProp.Cols = 2
        ListaProp.Rows = UBound(p) + 1

        With ListaProp
            .Col = 0
            .Row = 0
            .set_ColWidth(0, PixelsToTwipsX(.Width) / 2) 'Propiedades
            .set_ColWidth(1, PixelsToTwipsX(.Width) - .get_ColWidth(0)) 'valor
            .Text = "Propiedad"
            .CellFontBold = True
            .Col = 1
            .Text = "Valor"
            .CellFontBold = True
            For i = 1 To UBound(p)
                .Col = 0
                .Row = .Row + 1
                .Text = lee_nombre_prop(p(i))
                .Col = 1
                .CellAlignment = 1
                .Text = calcula_valor_prop(p(i), Miclave_num)
            Next i
        End With
    End Function
End Class
