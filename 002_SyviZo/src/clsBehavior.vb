''' <summary>
''' Holds program-wide settings and helpers: on/off feature switches, a caught routine that turns
''' numeric codes into an error dialog, two trace helpers and a few startup options. Apart from
''' s_instance, every member is Shared, so callers read and change one copy for the whole program
''' without creating an instance.
''' </summary>
Public Class clsBehavior

#Region " enable "

    ''' <summary>
    ''' The Shared fields act as global switches with these starting values. Only s_instance belongs
    ''' to each s_enable value, so every copy has its own, starting as False.
    ''' </summary>
    Public Structure s_enable
        Public Shared s_ip_functions As Boolean = False
        Public Shared s_exclusive As Boolean = True
        Public Shared s_app As Boolean = True
        Public Shared s_cpp As Boolean = True
        Public Shared s_208 As Boolean = True
        Public Shared s_412 As Boolean = True
        Public Shared s_tkx As Boolean = True
        Public Shared s_slx As Boolean = True
        Public Shared s_tkx_lic_mgr As Boolean = True
        Public Shared s_slx_lic_mgr As Boolean = True
        Public Shared s_ppt_lic_mgr As Boolean = False
        Public s_instance As Boolean
    End Structure

#End Region

#Region " trace "

    Public Shared Sub dump(ByVal tag As String, ByVal address As Integer)

        Dim addr As Integer
        Dim str As String

        'Obtener la direccion en caracteres
        addr = address * 2 + 8 + 8 + 48
        ' The offset doubles address and adds 64. For address 10 this gives 84, which Hex renders
        ' as "54".
        str = Hex(addr)

    End Sub

    Public Shared Sub trace(ByVal tag As String, ByVal data As String)

    End Sub

#End Region

#Region " caught "

    ''' <summary>
    ''' Dialog captions, chosen by the cat code 1 to 4 in caught.
    ''' </summary>
    Public Shared ERROR_CAT1 As String = "Error de proceso"
    Public Shared ERROR_CAT2 As String = "Error de datos"
    Public Shared ERROR_CAT3 As String = "Error de subproceso"
    Public Shared ERROR_CAT4 As String = "Error de proceso derivado"

    ''' <summary>
    ''' Message bodies for msg codes 1 to 4. The embedded vbCrLf splits each one over two lines in
    ''' the dialog.
    ''' </summary>
    Public Shared ERROR_MSG1 As String = "Error en la ejecución de un módulo de servicio."
    Public Shared ERROR_MSG2 As String = "El procesamiento de datos" & vbCrLf & "produce resultados incompatibles."
    Public Shared ERROR_MSG3 As String = "No se encuentra un componente" & vbCrLf & "requerido por el entorno de ejecución."
    Public Shared ERROR_MSG4 As String = "Error en el módulo de comunicaciones." & vbCrLf & "o en uno de sus componentes."

    ''' <summary>
    ''' Remedy hints for src codes 1 to 5, placed after a blank line below the exception text.
    ''' </summary>
    Public Shared ERROR_SRC1 As String = "Verificar el módulo de comunicación USB."
    Public Shared ERROR_SRC2 As String = "Verificar el contenido del archivo de datos" & vbCrLf & "o el resultado del módulo de comunicación USB."
    Public Shared ERROR_SRC3 As String = "Eliminar los archivos temporarios."
    Public Shared ERROR_SRC4 As String = "Verificar la carpeta y el archivo destino."
    Public Shared ERROR_SRC5 As String = "Actualizar la instalación de Java."

    ''' <summary>
    ''' Maps each code to its text through the Select Case blocks, then shows one modal error box
    ''' with the exception's message between body and hint. A code outside its range leaves that
    ''' part empty. ex must refer to an exception, because its Message is read.
    ''' </summary>
    Public Shared Function caught(ByVal cat As Integer, ByVal msg As Integer, ByRef ex As Exception, ByVal src As Integer) As Boolean

        Dim str_cat As String = ""
        Dim str_msg As String = ""
        Dim str_src As String = ""

        Dim ret_val As Boolean

        Select Case cat
            Case 1 : str_cat = ERROR_CAT1
            Case 2 : str_cat = ERROR_CAT2
            Case 3 : str_cat = ERROR_CAT3
            Case 4 : str_cat = ERROR_CAT4
        End Select

        Select Case msg
            Case 1 : str_msg = ERROR_MSG1
            Case 2 : str_msg = ERROR_MSG2
            Case 3 : str_msg = ERROR_MSG3
            Case 4 : str_msg = ERROR_MSG4
        End Select

        Select Case src
            Case 1 : str_src = ERROR_SRC1
            Case 2 : str_src = ERROR_SRC2
            Case 3 : str_src = ERROR_SRC3
            Case 4 : str_src = ERROR_SRC4
            Case 5 : str_src = ERROR_SRC5
        End Select

        ' With no hint (src below 1 or above 5), the text ends right after the exception message.
        ' For example, cat 2, msg 2, src 2 gives caption ERROR_CAT2, then ERROR_MSG2, the message,
        ' a blank line and ERROR_SRC2.
        If (str_src = "") Then
            MessageBox.Show( _
                str_msg & vbCrLf & ex.Message & vbCrLf, _
                str_cat, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            MessageBox.Show( _
                str_msg & vbCrLf & ex.Message & vbCrLf & vbCrLf & str_src & vbCrLf, _
                str_cat, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        Return ret_val

    End Function

#End Region

#Region " misc "

    ''' <summary>
    ''' Has no initializer, so it is Nothing until some caller assigns it.
    ''' </summary>
    Public Shared appPath As String

    Public Shared enable_pbx_config_onstartup As Boolean = False

    Public Shared enable_port_selection_onpbxchange As Boolean = True

#End Region

End Class
