Option Strict Off
Option Explicit On

Module Constantes

    Public Const ACK As String = Chr(6)
    Public Const NAK As Short = 21

    Public Const gProgTekna As Integer = 2
    ''' <summary>
    ''' Starts with the same value as gProgTekna but can be changed at run time.
    ''' </summary>
    Public gProgID As Integer = 2
    Public Const gProdStrFile As String = "Programador Callavia_"
    Public Const gProdStrTekna As String = "Programador Tekna"
    Public Const gProdStr824 As String = "Programador 824"

    ' CENTRALES CON PLACA 823
    ' mas esta la TEKNA CON PLACA 822
    ' ------------------------------------------
    ' Posiciones de memoria en placa de interfaz
    ' ------------------------------------------
    Public Const XINT As Short = 96             'número de internos por placa
    ''' <summary>
    ''' Equal to XINT, so one board holds every extension.
    ''' </summary>
    Public Const NUM_INTERNOS As Short = 96     ' máximo número de internos (ajustado exteriormente)
    Public Const NUM_LU As Short = 12
    Public Const NUM_GR_LU As Short = 9
    Public Const NUM_VIRTUALES As Short = 100
    Public Const PrimerInterno As Short = 100   'primer interno esclavo
    Public Const NUM_LG As Short = 48
    Public Const NUM_TAB_PP As Short = 8
    Public Const NUM_REG_TABLAS_PP As Short = 10
    Public Const NUM_REG_TABLAS_RALL As Short = 20
    Public Const PRIMER_INTELIGENTE As Short = 20   'Primer grupo de LG inteligentes
    Public Const NUM_REG_AGENDA_GEN As Short = 50
    Public Const NUM_REG_AGENDA_IND As Short = 49
    Public Const LON_TAB_PP As Short = 20
    Public Const LON_TAB_RALL As Short = 40
    Public Const LON_TAB_AGREGA As Short = 40
    Public Const LON_MENU_DISA As Short = 10
    Public Const SIGUIENTE_CAMPO As Short = 1
    '--- Codigos de condicion ---
    Public Const INTERNO_NO_ASIGNADO As Short = 1000
    ''' <summary>
    ''' 65535 is &amp;HFFFF, with all 16 bits set. It is declared Integer because Short stops at
    ''' 32767.
    ''' </summary>
    Public Const NO_ASIGNADO As Integer = 65535   'FFFF
    Public Const REG_VACIO As Integer = 65535     'FFFF
    Public Const HORA_NO_VALIDA As Integer = 65535    'FFFF
    ' Posiciones referenciadas a partir del origen
    '----------------------------------------------------------
    Public Const GRUPOS_LU As Short = 885
    ''' <summary>
    ''' The offsets are laid out back to back. ALARMAS = GRUPOS_LU + NUM_GR_LU (885 + 9 = 894).
    ''' CAND_INT = 894 + 96, VIRTUALES = 990 + NUM_INTERNOS, and CAND_VIRTUALES = 1086 +
    ''' NUM_VIRTUALES.
    ''' </summary>
    Public Const ALARMAS As Short = 894
    Public Const CAND_INT As Short = 990
    Public Const VIRTUALES As Short = 1086
    Public Const CAND_VIRTUALES As Short = 1186
    ''' <summary>
    ''' The PP tables sit LON_TAB_PP (20) apart, from 1286 up to P_T_RALL = 1446.
    ''' </summary>
    Public Const P_T_PER1 As Short = 1286                   'Perteneciente 1 lin PP
    Public Const P_T_PER2 As Short = 1306                   'Perteneciente 2 lin PP
    Public Const P_T_PRO1 As Short = 1326                   'prohibido 1 lin PP
    Public Const P_T_PRO2 As Short = 1346                   'prohibido 2 lin PP
    Public Const P_T_NAC As Short = 1366                    'nac autorizadas PP
    Public Const P_T_INTNAC As Short = 1386         'internaciona<autorizadas PP
    Public Const P_T_CELU As Short = 1406                   'celulare<autorizadas PP
    Public Const P_T_NOGEO As Short = 1426                  'no geográficos autorizados PP
    Public Const P_T_RALL As Short = 1446           'ralle numeros prohibidos
    Public Const P_T_GRUPOS_RALL As Short = 1486    'grupos de ralles
    Public Const P_T_ELIMINA_DIG As Integer = 1506    'tabla eliminacion digitos
    Public Const P_T_AGREGA_DIG As Integer = 1526     'tabla agregadura digitos
    ''' <summary>
    ''' DATOS_LG = P_T_AGREGA_DIG + LON_TAB_AGREGA (1526 + 40), and it shares its address with
    ''' CONTROL_DISA.
    ''' </summary>
    Public Const DATOS_LG As Short = 1566
    Public Const CONTROL_DISA As Short = 1566
    ''' <summary>
    ''' The two DISA menus take LON_MENU_DISA (10) each: 1567 + 10 = 1577, and 1577 + 10 = FAX_PRE1.
    ''' </summary>
    Public Const MENU_DISA_1 As Short = 1567
    Public Const MENU_DISA_2 As Short = 1577
    Public Const FAX_PRE1 As Short = 1587
    Public Const FAX_PRE2 As Short = 1588
    Public Const HORA_RTC As Short = 990                    ' las horas estan agrupadas 
    ' de 100 en 100 a partir de hora RTC 
    Public Const NUM_ENTRADAS_AGENDA_GEN As Short = 50
    '
    ' Parámetros del Teknaphone (Tekna B)
    '-------------------------------------------------------------
    Public Const INI_PREAT As Short = 21376
    ''' <summary>
    ''' The bounds are inclusive: 21376..21427 covers 52 positions.
    ''' </summary>
    Public Const INI_DUR_MSJ_PREAT As Short = 21376
    Public Const FIN_DUR_MSJ_PREAT As Integer = 21427
    ''' <summary>
    ''' 21504..21515 covers 12 positions, one per NUM_LU.
    ''' </summary>
    Public Const INICIO_LU_PREAT As Integer = 21504
    Public Const FIN_LU_PREAT As Decimal = 21515
    Public Const INICIO_MENU_PREAT As Decimal = 21516
    Public Const FIN_MENU_PREAT As Decimal = 21915
    Public Const INICIO_MENU_DEF_PREAT As Decimal = 21916
    Public Const FIN_MENU_DEF_PREAT As Decimal = 22003
    Public Const INICIO_FAX_PRE As Decimal = 22004
    Public Const FIN_FAX_PRE As Decimal = 22007
    Public Const INICIO_CONF_PRE As Decimal = 22008
    Public Const FIN_CONF_PRE As Decimal = 22019
    Public Const CONFIG_ANUNCIADOR As Decimal = 22020
    Public Const DUR_MSJ_ANUNCIADOR As Decimal = 22021
    Public Const PLACA_ENTSAL As Short = 22528
    ''' <summary>
    ''' Relay mode block: NUMRELES × LRRC = 8 × 2 = 16, giving 22544.
    ''' </summary>
    Public Const INICIO_RELE_MODO As Short = 22528
    Public Const NUMRELES As Short = 8
    Public Const LRRC As Short = 2
    ''' <summary>
    ''' NPRF × LRRF = 50 × 8 = 400, giving 22944.
    ''' </summary>
    Public Const INICIO_RELE_FECHA As Short = 22544
    Public Const NPRF As Short = 50
    Public Const LRRF As Short = 8
    ''' <summary>
    ''' NPDI × LRRD = 50 × 13 = 650, giving 23594.
    ''' </summary>
    Public Const INICIO_RELE_DIA As Short = 22944
    Public Const NPDI As Short = 50
    Public Const LRRD As Short = 13
    ''' <summary>
    ''' Each input table takes 32 positions, which is 8 records of 4: 23594, 23626, 23658, 23690.
    ''' Short addresses must stay at or below 32767.
    ''' </summary>
    Public Const INICIO_ENT_RELE As Short = 23594
    Public Const LRER As Short = 4
    Public Const INICIO_ENT_INT As Short = 23626
    Public Const LREI As Short = 4
    Public Const INICIO_ENT_AGENDA As Short = 23658
    Public Const LREA As Short = 4
    Public Const INICIO_ENT_NUMERO As Short = 23690
    Public Const LREN As Short = 7

End Module
