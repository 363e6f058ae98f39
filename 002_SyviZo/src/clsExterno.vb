' Builds the property descriptors of one external line, or of a Portero entry on some models,
' shows them in a two-column grid and passes single edits and value reads to shared helpers.
' Miclave_num, set directly or derived by setting Miclave, decides in crear_propiedades whether
' the Portero layout is used, so it must be set before the list is built. p has no bounds until
' crear_propiedades runs, and MostrarPropiedades, editar_propiedad and calcular_propiedad all
' index it. The count and content of the descriptors follow clsNUM_PA, clsNUM_GR_LU and the model,
' and grid row i shows p(i).
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility.VB6.Support
Friend Class clsExterno
    Dim mvarMiclave As String 'local copy de la clave
    Public Miclave_num As Short
    Public Nombre As String
    Private p() As String


    Public Property Miclave() As String
        Get

            Miclave = mvarMiclave
        End Get
        Set(ByVal value As String)

            mvarMiclave = value
            ' Miclave_num is one more than the number after the fourth character. For a key whose
            ' tail from character 5 is 12, the late-bound "12" + 1 gives 13 before Val runs, so
            ' that tail must be numeric text.
            Miclave_num = Val(Mid(value, 5, Len(value) - 4) + 1)
        End Set
    End Property
    ''' <summary>
    ''' fila indexes p, matching the grid row. Iniciar_edicion and Guardar_edicion go to
    ''' analiza_edicion_propiedad and guarda_propiedad with Miclave_num, other actions do nothing,
    ''' and the result is always Nothing.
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
    Public Function calcular_propiedad(ByRef fila As Short) As String

        ' The extra parentheses pass a copy of p(fila), so calcula_valor_prop cannot write back
        ' into the array even through a ByRef parameter.
        calcular_propiedad = calcula_valor_prop((p(fila)), Miclave_num)

    End Function
    ''' <summary>
    ''' Returns Nothing. Row 0 is a bold header, and the row counter steps once per entry, so grid
    ''' row i holds the label and computed value of p(i).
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


    Public Sub crear_propiedades()
        Dim id_central As Short
        ' The array size below follows id_central from getPbxID, while several content branches
        ' test the global pbxID.
        id_central = getPbxID()


        ' Sizes p by clsNUM_PA. A value of 0 gives 4 slots and 1 gives 5. A value of 2 gives 8 on
        ' SLX_824 or 6 otherwise. Any other value gives 10 on CIO_160, TKX_ID and CIO_64, or 8
        ' otherwise. The Portero branches later replace the size with 3.
        If clsNUM_PA = 0 Then
            ReDim p(4)
        ElseIf clsNUM_PA = 1 Then
            ReDim p(5)
        ElseIf clsNUM_PA = 2 Then
            If id_central = ID.SLX_824 Then
                ReDim p(8)
            Else
                ReDim p(6)
            End If
        Else
            If id_central = ID.CIO_160 Or id_central = ID.TKX_ID Or id_central = ID.CIO_64 Then
                ReDim p(10)
            Else
                ReDim p(8)
            End If
        End If

        If clsNUM_PA = 0 Then
            p(1) = "Línea urbana,F,1,1"
            p(2) = "Equipación,L," & Str(clsPROG_LU) & ",1,0,2,0,No equipada,1,Marca por pulsos,2,Marca por tonos"
            ' The group list grows with clsNUM_GR_LU: 2 offers groups 1 and 2, 4 goes up to 4, and
            ' any other count goes up to 8.
            Select Case clsNUM_GR_LU
                Case Is = 2
                    p(3) = "Grupo,L," & Str(clsPROG_LU) & ",1,3,6,0,Sin grupo,1,1,2,2"
                Case Is = 4
                    p(3) = "Grupo,L," & Str(clsPROG_LU) & ",1,3,6,0,Sin grupo,1,1,2,2,3,3,4,4"
                Case Else
                    p(3) = "Grupo,L," & Str(clsPROG_LU) & ",1,3,6,0,Sin grupo,1,1,2,2,3,3,4,4,5,5,6,6,7,7,8,8"
            End Select
            p(4) = "Temporización,L," & Str(clsPROG_LU) & ",1,13,15,0,2 minutos,1,5 minutos,2,10 minutos,3,Sin límite"
        ElseIf clsNUM_PA = 1 Then
            p(1) = "Línea urbana,F,1,1"
            p(2) = "Equipación,L," & Str(clsPROG_LU) & ",1,0,2,0,No equipada,1,Marca por pulsos,2,Marca por tonos"
            ' There is no Case Else here, so a group count other than 8, 4 or 2 leaves p(3) as
            ' Nothing.
            Select Case clsNUM_GR_LU
                Case Is = 8
                    p(3) = "Grupo,L," & Str(clsPROG_LU) & ",1,3,6,0,Sin grupo,1,1,2,2,3,3,4,4,5,5,6,6,7,7,8,8"
                Case Is = 4
                    p(3) = "Grupo,L," & Str(clsPROG_LU) & ",1,3,6,0,Sin grupo,1,1,2,2,3,3,4,4"
                Case Is = 2
                    p(3) = "Grupo,L," & Str(clsPROG_LU) & ",1,3,6,0,Sin grupo,1,1,2,2"
            End Select
            ' When clsNUM_PA is 1, this setting uses clsPROG_LU with fields 7,9; the later
            ' branches use clsINICIO_LU_PREAT instead. The value list skips 4.
            p(4) = "Preatención/DISA 1,L," & Str(clsPROG_LU) & ",1,7,9,0,Preatendedor y DISA no habilitados,1,Preatendedor habilitado en diurno,2,Preatendedor habilitado en nocturno,3,Preatendedor habilitado siempre,5,Preatendedor y DISA habilitados en diurno,6,Preatendedor y DISA habilitados en nocturno,7,Preatendedor y DISA habilitados siempre."
            p(5) = "Temporización,L," & Str(clsPROG_LU) & ",1,13,15,0,2 minutos,1,5 minutos,2,10 minutos,3,Sin límite"
        ElseIf clsNUM_PA = 2 Then
            ' On SLX_824, a Miclave_num above 8 reduces the list to three entries for a Portero
            ' numbered Miclave_num - 8, so 10 gives Portero 2. Both group entries use
            ' clsDATOS_GRUPOS_LU + 8 and differ only in the numeric fields after the 1.
            If pbxID = ID.SLX_824 And Miclave_num > 8 Then
                ReDim p(3)
                p(1) = "Portero,F," & (Miclave_num - 8).ToString & ",0"
                p(2) = "Grupo de Atención Diurno,L," & Str(clsDATOS_GRUPOS_LU + 8) & ",1,11,15,0,No asignado,1,1,2,2,3,3,4,4,5,5,6,6,7,7,8,8,9,9,10,10,11,11,12,12,13,13,14,14,15,15,16,16,17,17,18,18,19,19,20,20,21,21,22,22,23,23,24,24,25,25"
                p(3) = "Grupo de Atención Nocturno,L," & Str(clsDATOS_GRUPOS_LU + 8) & ",1,6,10,0,No asignado,1,1,2,2,3,3,4,4,5,5,6,6,7,7,8,8,9,9,10,10,11,11,12,12,13,13,14,14,15,15,16,16,17,17,18,18,19,19,20,20,21,21,22,22,23,23,24,24,25,25"
            Else
                p(1) = "Línea urbana,F,1,1"
                p(2) = "Equipación,L," & Str(clsPROG_LU) & ",1,0,2,0,No equipada,1,Marca por pulsos,2,Marca por tonos"
                Select Case clsNUM_GR_LU
                    Case Is = 8
                        ' Only SLX_824 labels the 8-group list as Grupo de Toma.
                        If pbxID = ID.SLX_824 Then

                            p(3) = "Grupo de Toma,L," & Str(clsPROG_LU) & ",1,3,6,0,Sin grupo,1,1,2,2,3,3,4,4,5,5,6,6,7,7,8,8"
                        Else
                            p(3) = "Grupo,L," & Str(clsPROG_LU) & ",1,3,6,0,Sin grupo,1,1,2,2,3,3,4,4,5,5,6,6,7,7,8,8"
                        End If
                    Case Is = 4
                        p(3) = "Grupo,L," & Str(clsPROG_LU) & ",1,3,6,0,Sin grupo,1,1,2,2,3,3,4,4"
                    Case Is = 2
                        p(3) = "Grupo,L," & Str(clsPROG_LU) & ",1,3,6,0,Sin grupo,1,1,2,2"
                End Select

                ' The two Preatención/DISA entries share clsINICIO_LU_PREAT and differ only in the
                ' field pairs 0,2 and 3,5.
                p(4) = "Preatención/DISA 1,L," & Str(clsINICIO_LU_PREAT) & ",1,0,2,0,Preatendedor y DISA no habilitados,1,Preatendedor habilitado en diurno,2,Preatendedor habilitado en nocturno,3,Preatendedor habilitado siempre,5,Preatendedor y DISA habilitados en diurno,6,Preatendedor y DISA habilitados en nocturno,7,Preatendedor y DISA habilitados siempre."
                p(5) = "Preatención/DISA 2,L," & Str(clsINICIO_LU_PREAT) & ",1,3,5,0,Preatendedor y DISA no habilitados,1,Preatendedor habilitado en diurno,2,Preatendedor habilitado en nocturno,3,Preatendedor habilitado siempre,5,Preatendedor y DISA habilitados en diurno,6,Preatendedor y DISA habilitados en nocturno,7,Preatendedor y DISA habilitados siempre."
                p(6) = "Temporización,L," & Str(clsPROG_LU) & ",1,13,15,0,2 minutos,1,5 minutos,2,10 minutos,3,Sin límite"
                ' p(7) and p(8) exist only in the 8-slot array sized for SLX_824.
                If id_central = ID.SLX_824 Then
                    p(7) = "Grupo de Atención Diurno,L," & Str(clsDATOS_GRUPOS_LU) & ",1,11,15,0,No asignado,1,1,2,2,3,3,4,4,5,5,6,6,7,7,8,8,9,9,10,10,11,11,12,12,13,13,14,14,15,15,16,16,17,17,18,18,19,19,20,20,21,21,22,22,23,23,24,24,25,25"
                    p(8) = "Grupo de Atención Nocturno,L," & Str(clsDATOS_GRUPOS_LU) & ",1,6,10,0,No asignado,1,1,2,2,3,3,4,4,5,5,6,6,7,7,8,8,9,9,10,10,11,11,12,12,13,13,14,14,15,15,16,16,17,17,18,18,19,19,20,20,21,21,22,22,23,23,24,24,25,25"
                End If
            End If
        ElseIf (pbxID = ID.CIO_160 Or pbxID = ID.TKX_ID Or pbxID = ID.CIO_64) And Miclave_num > 16 Then
            ' For any other clsNUM_PA on CIO_160, TKX_ID and CIO_64, a Miclave_num above 16 gives
            ' a Portero numbered Miclave_num - 16, so 17 is Portero 1. Here the group entries use
            ' clsDATOS_GRUPOS_LU with no offset.
            ReDim p(3)
            p(1) = "Portero,F," & (Miclave_num - 16).ToString & ",0"
            p(2) = "Grupo de Atención Diurno,L," & Str(clsDATOS_GRUPOS_LU) & ",1,11,15,0,No asignado,1,1,2,2,3,3,4,4,5,5,6,6,7,7,8,8,9,9,10,10,11,11,12,12,13,13,14,14,15,15,16,16,17,17,18,18,19,19,20,20,21,21,22,22,23,23,24,24,25,25"
            p(3) = "Grupo de Atención Nocturno,L," & Str(clsDATOS_GRUPOS_LU) & ",1,6,10,0,No asignado,1,1,2,2,3,3,4,4,5,5,6,6,7,7,8,8,9,9,10,10,11,11,12,12,13,13,14,14,15,15,16,16,17,17,18,18,19,19,20,20,21,21,22,22,23,23,24,24,25,25"
        Else
            p(1) = "Línea urbana,F,1,1"
            p(2) = "Equipación,L," & Str(clsPROG_LU) & ",1,0,2,0,No equipada,1,Marca por pulsos,2,Marca por tonos"
            ' On the CIO family, group lists run to 9 under the label Grupo de Toma; other models
            ' use the label Grupo.
            If pbxID = ID.CIO_160 Or pbxID = ID.TKX_ID Or pbxID = ID.CIO_64 Then
                p(3) = "Grupo de Toma,L," & Str(clsPROG_LU) & ",1,3,6,0,Sin grupo,1,1,2,2,3,3,4,4,5,5,6,6,7,7,8,8,9,9"
            Else
                p(3) = "Grupo,L," & Str(clsPROG_LU) & ",1,3,6,0,Sin grupo,1,1,2,2,3,3,4,4,5,5,6,6,7,7,8,8,9,9"
            End If

            ' The four Preatención/DISA entries share clsINICIO_LU_PREAT, stepping through the
            ' field pairs 0,2, 3,5, 6,8 and 9,11.
            p(4) = "Preatención/DISA 1,L," & Str(clsINICIO_LU_PREAT) & ",1,0,2,0,Preatendedor y DISA no habilitados,1,Preatendedor habilitado en diurno,2,Preatendedor habilitado en nocturno,3,Preatendedor habilitado siempre,5,Preatendedor y DISA habilitados en diurno,6,Preatendedor y DISA habilitados en nocturno,7,Preatendedor y DISA habilitados siempre."
            p(5) = "Preatención/DISA 2,L," & Str(clsINICIO_LU_PREAT) & ",1,3,5,0,Preatendedor y DISA no habilitados,1,Preatendedor habilitado en diurno,2,Preatendedor habilitado en nocturno,3,Preatendedor habilitado siempre,5,Preatendedor y DISA habilitados en diurno,6,Preatendedor y DISA habilitados en nocturno,7,Preatendedor y DISA habilitados siempre."
            p(6) = "Preatención/DISA 3,L," & Str(clsINICIO_LU_PREAT) & ",1,6,8,0,Preatendedor y DISA no habilitados,1,Preatendedor habilitado en diurno,2,Preatendedor habilitado en nocturno,3,Preatendedor habilitado siempre,5,Preatendedor y DISA habilitados en diurno,6,Preatendedor y DISA habilitados en nocturno,7,Preatendedor y DISA habilitados siempre."
            p(7) = "Preatención/DISA 4,L," & Str(clsINICIO_LU_PREAT) & ",1,9,11,0,Preatendedor y DISA no habilitados,1,Preatendedor habilitado en diurno,2,Preatendedor habilitado en nocturno,3,Preatendedor habilitado siempre,5,Preatendedor y DISA habilitados en diurno,6,Preatendedor y DISA habilitados en nocturno,7,Preatendedor y DISA habilitados siempre."
            p(8) = "Temporización,L," & Str(clsPROG_LU) & ",1,13,15,0,2 minutos,1,5 minutos,2,10 minutos,3,Sin límite"
            ' p(9) and p(10) fit only the 10-slot array sized for this family.
            If id_central = ID.CIO_160 Or id_central = ID.TKX_ID Or id_central = ID.CIO_64 Then
                p(9) = "Grupo de Atención Diurno,L," & Str(clsDATOS_GRUPOS_LU) & ",1,11,15,0,No asignado,1,1,2,2,3,3,4,4,5,5,6,6,7,7,8,8,9,9,10,10,11,11,12,12,13,13,14,14,15,15,16,16,17,17,18,18,19,19,20,20,21,21,22,22,23,23,24,24,25,25"
                p(10) = "Grupo de Atención Nocturno,L," & Str(clsDATOS_GRUPOS_LU) & ",1,6,10,0,No asignado,1,1,2,2,3,3,4,4,5,5,6,6,7,7,8,8,9,9,10,10,11,11,12,12,13,13,14,14,15,15,16,16,17,17,18,18,19,19,20,20,21,21,22,22,23,23,24,24,25,25"
            End If
        End If
    End Sub


End Class
