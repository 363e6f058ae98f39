' Describes the VoIP settings of the selected model as descriptor strings and shows them in a
' two-column flex grid. The constructor sizes and fills the array from pbxID and isCIO once, so
' later changes to either are not picked up. Editing, saving and value reads pass the row's
' descriptor and Miclave_num to the shared helpers.
Option Strict Off
Option Explicit On
''' <summary>
''' Only SLX 24 (ID.SLX_824) or isCIO get VoIP fields. Any other model gets just the unused
''' element 0.
''' </summary>
Friend Class clsVoIP
    Private mvarMiclave As String 'copia local
    Public Miclave_num As Short
    Public Nombre As String
    Private p() As String

    Public Property Miclave() As String
        Get
            Miclave = mvarMiclave
        End Get
        Set(ByVal Value As String)
            mvarMiclave = Value
            Miclave_num = Val(CStr(Mid(Value, 5, Len(Value) - 4) + 1))
        End Set
    End Property

    Public Function editar_propiedad(ByRef accion As Acciones_de_edicion, ByRef valor As String, ByRef fila As Short)

        Select Case accion
            Case Acciones_de_edicion.Iniciar_edicion
                analiza_edicion_propiedad(valor, p(fila), Miclave_num, False)
            Case Acciones_de_edicion.Guardar_edicion
                guarda_propiedad(valor, p(fila), Miclave_num)
        End Select
    End Function

    Public Function calcular_propiedad(ByRef fila As Short) As String
        ' The parenthesized argument passes a copy of the descriptor, not the array element
        ' itself.
        Return calcula_valor_prop((p(fila)), Miclave_num)
    End Function

    Public Function MostrarPropiedades(ByRef ListaProp As AxMSFlexGridLib.AxMSFlexGrid)
        Dim i As Short
        With ListaProp
            .Cols = 2
            ' On models without VoIP the array has only element 0, so the grid gets just the
            ' header row and the loop does not run.
            .Rows = UBound(p) + 1
            .Col = 0
            .Row = 0
            .ColWidth(0) = VB6.PixelsToTwipsX(.Width) / 2
            .ColWidth(1) = VB6.PixelsToTwipsX(.Width) - .ColWidth(0)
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

    Private Sub Class_Initialize_Renamed()
        If pbxID = clsPBX.ID.SLX_824 Or isCIO Then
            ReDim p(5)
        Else
            ReDim p(0)
        End If


        If pbxID = clsPBX.ID.SLX_824 Or isCIO Then
            ' The fields sit at offsets 0, 3, 6, 9 and 11 from clsDATOS_VOIP. The three IPD fields
            ' are 3 apart, the password follows them, and the digit list comes 2 after that.
            p(1) = "Dirección IP,IPD," & Str(clsDATOS_VOIP) & ",0,12"
            p(2) = "Máscara de subred,IPD," & Str(clsDATOS_VOIP + 3) & ",0,12"
            p(3) = "Puerta de enlace predeterminada,IPD," & Str(clsDATOS_VOIP + 6) & ",0,12"
            p(4) = "Contraseña Programación VoIP,DI," & Str(clsDATOS_VOIP + 9) & ",0,8"
            p(5) = "Dígito InterPBX,L_AT," & Str(clsDATOS_VOIP + 11) & ",0,0,15,65535,No asignado,1,1,2,2,3,3,4,4,5,5,6,6,7,7,8,8"
        End If
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
End Class
