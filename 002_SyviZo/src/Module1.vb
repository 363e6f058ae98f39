Option Strict Off
Option Explicit On

''' <summary>
''' Every module reads and writes the shared byte image mem; the property engine and the factory
''' loader address it by 16-bit word positions.
''' </summary>
Module Module1
    ' Estado global del programador: la imagen de memoria de la central y lo que se sabe de ella.

    Public Enum ORIGEN_PROGRAMA
        ''' <summary>
        ''' actualiza_origen(True) sets this after a full factory load and clears Archivo.
        ''' </summary>
        OP_FABRICA
        OP_ARCHIVO
        OP_CENTRAL
    End Enum

    ' Valores de clsBehavior.caught (categoría y mensaje 1..4)
    Public Enum ErrClasses
        Local = 1
        Remotes = 2
    End Enum

    Public Enum ErrCodes
        [DEFAULT] = 1
        IMPROPER_FILE_CONTENT = 2
    End Enum

    ''' <summary>
    ''' analiza_edicion_propiedad resets Editor to NO_EDITABLE on each call, then picks LISTA_FIJA,
    ''' LISTA_EDITABLE or TEXT_BOX from the descriptor type.
    ''' </summary>
    Public Enum Editor_de_propiedades
        SIN_EDITOR
        NO_EDITABLE
        LISTA_FIJA
        TEXT_BOX
        LISTA_EDITABLE
        EDICION_HORA
    End Enum

    ' Los errores son el índice de msg_de_error (frmMain_Load)
    Public Enum RESULTADOS_EDICION
        VALIDO = 0
        VALOR_NO_VALIDO = 1
        FLEXIBLE_NO_VALIDO = 2
        DESVIO_A_DESVIADO = 3
        FLEXIBLE_INEXISTENTE = 4
        HORARIO_NO_VALIDO = 5
        BASE_NO_VALIDO = 6
        DESVIO_A_SI_MISMO = 7
        CLAVE_6_DIGITOS = 8
        MINIMO_4_DIGITOS = 9
        IP_NO_VALIDA = 10
    End Enum

    Public Enum Acciones_de_edicion
        Iniciar_edicion
        Guardar_edicion
    End Enum

    ''' <summary>
    ''' actualiza_origen always clears Central; Modificada is the opposite of its argument.
    ''' </summary>
    Public Structure Estado_programa
        Dim Programa As ORIGEN_PROGRAMA
        Dim Central As Boolean
        Dim Modificada As Boolean
        Dim Archivo As String
    End Structure

    ''' <summary>
    ''' analiza_edicion_propiedad fills the editor fields before an edit; guarda_propiedad sets
    ''' Resultado and modifico_flexible when saving.
    ''' </summary>
    Public Structure Edicion_de_propiedad
        Dim Cadena_No_asignado As String
        Dim Editor As Editor_de_propiedades
        Dim Lista() As String
        Dim indice As Integer
        Dim Long_maxima As Integer
        Dim Admite_car_agenda As Boolean
        Dim Admite_asterisco As Boolean
        Dim Edita_hora As Boolean
        Dim Resultado As RESULTADOS_EDICION
        Dim modifico_flexible As Boolean
    End Structure

    Public Estado As Estado_programa
    Public ModoPreatencion As Boolean
    Public PreatByVoiceMail As Boolean
    Public gEnableVMPorts As Boolean
    Public Num_PBX As Short
    Public Num_puerto As Short
    Public sINIFile As String
    Public IPints As Short
    Public fMainForm As frmMain
    Public Central As clsCentral
    ''' <summary>
    ''' 65536 bytes hold 32768 words; word p is mem(2p) low byte and mem(2p+1) high byte.
    ''' </summary>
    Public mem(65535) As Byte
    Public num_rangos As Short
    Public Rangos As String
    ''' <summary>
    ''' When set, list properties show their stored code instead of its text.
    ''' </summary>
    Public MostrarPropNum As Boolean
    Public f_h(6) As String
    Public AppHelpFile As String
    Public edicion_prop As Edicion_de_propiedad

    ''' <summary>
    ''' actualiza_origen skips the status bar update while fMainForm is still Nothing.
    ''' </summary>
    Public Sub activateMainFrame()
        fMainForm = My.Forms.frmMain
    End Sub

    ' 59 -> &H59
    Public Function conv_num_a_BCD(ByVal n As Integer) As Integer
        ' Only 0..99 gives a valid byte, for example 100 gives 10*16+0 = &HA0.
        conv_num_a_BCD = (n \ 10) * 16 + (n Mod 10)
    End Function

End Module
