' Keeps, in shared fields, the settings for one PBX model at a time. These are counts, offsets
' into the model's data file, the file's extension, length and dialog filter, and the names shown
' to the user. setPbxID is the hub: given an ID value it rewrites these fields in place, computing
' many offsets from counts set earlier in the same case, and then refreshes the main window title
' with the model string and the port name left by setPortParameters. getFullName and getPBXindex
' convert between ids and the display names cached in the s_ fields, while usbAllowed and
' ipAllowed answer per-model capability questions. The remaining helpers track the port and the SM
' and STO identification strings. Fields a case does not assign keep whatever the previous call or
' the declaration left.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
''' <summary>
''' Every member is Shared, so the class works as one process-wide configuration record that every
''' caller reads directly. With Option Strict Off, Integer results such as &amp;H5F * &amp;H100 are
''' narrowed into the Short offset fields implicitly. Any offset above 32767 would therefore raise
''' an OverflowException at run time rather than fail to compile, which is why the offsets near
''' 65345 are held in Integer fields.
''' </summary>
Public Class clsPBX

    ''' <summary>
    ''' Active model id. It starts at 0, which no ID member uses, so getPbxID returns 0 until
    ''' setPbxID runs. setPbxID stores its argument here unchanged even when no case matches, so an
    ''' unknown id such as -1 can sit here while the fields hold the generic defaults.
    ''' setIPParameters has a parameter with the same name that shadows this field inside that
    ''' method.
    ''' </summary>
    Public Shared pbxID As Integer
    ''' <summary>
    ''' The values start at 1 and follow declaration order; they are the model ids stored in
    ''' pbxID. 0 is not a member and falls into the generic defaults.
    ''' </summary>
    Public Enum ID
        ''' <summary>
        ''' getFullName, usbAllowed, ipAllowed and setPbxID each switch on these values, and
        ''' getPBXindex tests one s_ field per member. A new member therefore needs a case in all
        ''' four methods, a test in getPBXindex and its own s_ field. Without them it falls into the
        ''' Case Else branches, and its name maps back to -1.
        ''' </summary>
        TEKNA_1296 = 1
        SELENIA_824
        AVIU_412
        AVIU_208
        TKX_ID
        TEKNA_1248
        SLX_824
        CIO_64
        CIO_PPT
        AVIU_PPT
        CIO_160
    End Enum
    ' Tamanio Numericos y con el almacenamiento completo.
    Public Shared pbxStringName As String
    ''' <summary>
    ''' setPbxID sets this to 18 for TEKNA_1296, TEKNA_1248 and the generic case, to 16 for
    ''' SELENIA_824, and to 11 for every other model.
    ''' </summary>
    Public Shared pbxOffsetVersion As Integer
    ''' <summary>
    ''' setPbxID assigns 1758 in every case, including Case Else, so the declared zero lasts only
    ''' until the first setPbxID call.
    ''' </summary>
    Public Shared pbxOffsetPreatMode As Integer
    ' Nombre del programador
    ' Version
    Public Shared pbxProgrammerVersion As String = "00.00.00"
    ' Flag de isCIO
    Public Shared isCIO As Boolean = False

    ''' <summary>
    ''' The pbxSM strings hold identification read from a device. clearSMdata empties the code name,
    ''' serial number and firmware strings together, and isValidSMCodeName checks pbxSMCodeName
    ''' against a fixed list, so the code name must be filled before that check means anything.
    ''' </summary>
    Public Shared pbxSMEnabled As Boolean = False
    Public Shared pbxSMCodeName As String = ""
    ''' <summary>
    ''' These offsets are Integer rather than Short because setPbxID moves them to 65345 and above
    ''' for the 65471-byte models, beyond the Short range. The declared 8001, 8009 and 8015 follow
    ''' the same +8 then +6 spacing that setPbxID applies after it moves the code-name offset.
    ''' </summary>
    Public Shared pbxSMCodeNameOffset As Integer = 8001 '0x1F41
    Public Shared pbxSMSerialNumber As String
    Public Shared pbxSMSerialNumberOffset As Integer = 8009
    Public Shared pbxSMFirmwareVersion As String = ""
    Public Shared pbxSMFirmwareVersionOffset As Integer = 8015
    Public Shared pbxSMDeviceLicense As String
    ''' <summary>
    ''' setPbxID never reassigns pbxSMDeviceLicenseOffset, so it stays at 8035 for whatever model is
    ''' active, while the three offsets above move with the model.
    ''' </summary>
    Public Shared pbxSMDeviceLicenseOffset As Integer = 8035
    Public Shared pbxSMDeviceLicenseValid As Boolean = False
    Public Shared pbxSMPreatMsgTimeAdmin As String = ""
    Public Shared pbxSMDeviceLicenseNotified As Boolean = False
    Public Shared pbxSMMsg1Time As String = ""
    Public Shared pbxSMMsg2Time As String = ""
    Public Shared pbxSMFactoryReset As Boolean = False

    ' Nombre y version del programador asociados al STO
    Public Shared stoProgrammerName As String = ""
    ''' <summary>
    ''' stoProgrammerName (declared just above) and stoProgrammerVersion are reset together by
    ''' clearSTOdata. updateProgrammerVersion fills stoProgrammerVersion, either with the caller's
    ''' string or with the application's own version.
    ''' </summary>
    Public Shared stoProgrammerVersion As String = ""
    ''' <summary>
    ''' clearSTOdata does not clear stoDateSent or stoTimeSent, so these survive a reset of the name
    ''' and version.
    ''' </summary>
    Public Shared stoDateSent As String = ""
    Public Shared stoTimeSent As String = ""

    Public Shared enableUSBsupport As Boolean = True

    ' Propiedades relacionadas con el puerto
    Public Shared tryPbxID As Integer
    ''' <summary>
    ''' setPortParameters writes clsPortID, clsUSBmode and clsPortName together: port number 0 means
    ''' USB and any other number means a COM port. tryPbxID, declared just above, is filled only by
    ''' setTryPbxID and never changes pbxID or the layout.
    ''' </summary>
    Public Shared clsPortID As Integer
    Public Shared clsUSBmode As Boolean = False
    ''' <summary>
    ''' setPbxID passes clsPortName to the main window's title bar at its end, so the title shows
    ''' whatever this field holds at that moment.
    ''' </summary>
    Public Shared clsPortName As String = ""

    ' Valores a utilizar en el programa
    Public Shared clsCentralName As String = "_pbx_"
    ''' <summary>
    ''' clsPrimerInterno is 100 in every setPbxID case, so this starting number does not vary by
    ''' model.
    ''' </summary>
    Public Shared clsPrimerInterno As Short = 100
    ''' <summary>
    ''' Only the TKX_ID (244), SLX_824 (124) and CIO_64 (244) cases assign this field, each as 100
    ''' plus a per-model count. Every other model keeps whatever value was there before, starting
    ''' from 0.
    ''' </summary>
    Public Shared clsPrimerInternoIP As Short = 0
    ''' <summary>
    ''' clsXINT is the stride setPbxID uses when chaining offsets (clsCAND_INT = clsALARMAS +
    ''' clsXINT, clsVIRTUALES = clsCAND_INT + clsXINT), while clsNUM_INTERNOS is the count. They
    ''' differ for TEKNA_1248 (96 against 48) and SELENIA_824 (96 against 24), so those layouts keep
    ''' the 96-wide spacing whatever the count.
    ''' </summary>
    Public Shared clsXINT As Short = 96
    Public Shared clsNUM_INTERNOS As Short = 96
    Public Shared clsNUM_LU As Short = 12
    Public Shared clsNUM_GR_LU As Short = 9
    ''' <summary>
    ''' The declared counts do not all match any single setPbxID case. clsNUM_GR_AT is 25,
    ''' clsNUM_GR_FPI 8 and clsNUM_ANDROIDES 12 here, whereas the TEKNA_1296 case sets all three to
    ''' 0. Code that reads them before setPbxID runs sees these values.
    ''' </summary>
    Public Shared clsNUM_GR_AT As Short = 25
    Public Shared clsNUM_GR_FPI As Short = 8
    Public Shared clsNUM_VIRTUALES As Short = 100
    Public Shared clsNUM_ANDROIDES As Short = 12
    ''' <summary>
    ''' setPbxID sets clsOFFSET_ANDROID to 4 for TKX_ID, CIO_64 and CIO_160 and to 12 for SLX_824,
    ''' which equals that model's clsNUM_ANDROIDES. Every other case sets it to 0.
    ''' </summary>
    Public Shared clsOFFSET_ANDROID As Short = 4
    Public Shared clsNUM_LG As Short = 48
    Public Shared clsNUM_PA As Short = 4
    Public Shared clsNUM_ANUN As Short = 1
    Public Shared clsNUM_TAB_PP As Short = 8
    ''' <summary>
    ''' setPbxID does not reassign clsNUM_REG_TABLAS_PP or clsNUM_REG_TABLAS_RALL, so the table
    ''' lengths derived from them are the same for every model.
    ''' </summary>
    Public Shared clsNUM_REG_TABLAS_PP As Short = 10           ' 10 tablas de prioridad
    Public Shared clsNUM_REG_TABLAS_RALL As Short = 20         ' Valor general para todas la PBX
    Public Shared clsPRIMER_INTELIGENTE As Integer = 20
    ''' <summary>
    ''' Shared field initializers run in declaration order, so these two lines read 10 and 20 and
    ''' produce 20 and 40. If they were moved above the counts they would read 0. In setPbxID, each
    ''' clsP_T_ table start advances by clsLON_TAB_PP, and the table after clsP_T_RALL advances by
    ''' clsLON_TAB_RALL.
    ''' </summary>
    Public Shared clsLON_TAB_PP As Short = 2 * clsNUM_REG_TABLAS_PP
    Public Shared clsLON_TAB_RALL As Short = 2 * clsNUM_REG_TABLAS_RALL
    ''' <summary>
    ''' setPbxID reassigns none of the three clsTEST_ fields, so they keep these values for every
    ''' model.
    ''' </summary>
    Public Shared clsTEST_ENTRANTES_BASE As Short = 22
    Public Shared clsTEST_ENTRANTES_OFFSET As Short = 8
    Public Shared clsTEST_DATA_OFFSET As Short = 21

    ' Valores a escribir en el fichero de test
    Public Shared clsPROG_INTERNOS As Short = &H0  ' 0
    ''' <summary>
    ''' From here to clsREGISTRO_EQUIPO the declared addresses are those of the TEKNA_1296 layout.
    ''' The TEKNA_1296 case of setPbxID assigns the same numbers to the fields it touches, so the
    ''' class already describes that layout before any call. The exceptions are the counts noted
    ''' above and clsPOS_BASE5 to clsPOS_BASE8.
    ''' </summary>
    Public Shared clsPROG_DESVIOS As Short = &H180 + &H0  ' 384
    ''' <summary>
    ''' Only the 65471-byte models reassign clsNUM_DESVIO, and each of them assigns this same 800,
    ''' so the value does not change with the model.
    ''' </summary>
    Public Shared clsNUM_DESVIO As Short = &H320 ' 800
    Public Shared clsPROG_ESPECIAL1 As Short = &H1E0 + &H0  ' 480 al 511
    Public Shared clsPROG_ESPECIAL2 As Short = &H1E0 + &H1  ' 481 al 512
    Public Shared clsPROG_ESPECIAL3 As Short = &H1E0 + &H2  ' 482 al 513
    ''' <summary>
    ''' In the 65471-byte cases setPbxID computes this as clsPROG_ESPECIAL1 + 480 = 960 + 480 =
    ''' 1440. It must therefore be assigned after clsPROG_ESPECIAL1.
    ''' </summary>
    Public Shared clsNUM_FLEXIBLE As Short = &H300 ' 768 al 1291;
    Public Shared clsPROG_LU As Short = &H360 'Nº LU (LUAL/LUAS/LUCC/LUPF) 864
    ''' <summary>
    ''' clsDN anchors a block of settings. In the AVIU and 65471-byte cases, setPbxID places
    ''' clsHORA_NOCTURNO, the clsDATOS_CENTRAL fields and the operator, programmer and clave fields
    ''' at clsDN plus small offsets, so moving clsDN moves the whole block with it.
    ''' </summary>
    Public Shared clsDN As Short = &H36C       ' Tipo de plan 876
    Public Shared clsHORA_NOCTURNO As Short = &H36C + &H1 ' 877
    Public Shared clsDATOS_CENTRAL_1 As Short = &H36C + &H2    '(INF94/93 AC4/INF144 AC3)878
    Public Shared clsDATOS_CENTRAL_2 As Short = &H36C + &H3    '(AC4/INF144 AC2/LOCUPT)879
    Public Shared clsDATOS_CENTRAL_3 As Short = &H36C + &H4    ' 880
    ''' <summary>
    ''' setPbxID sets clsDATOS_CENTRAL_4 to clsDN + 5 (1625) in the 65471-byte cases and to 3181 for
    ''' AVIU_208; the other cases leave it unchanged.
    ''' </summary>
    Public Shared clsDATOS_CENTRAL_4 As Short = &HC6D  ' 3181
    Public Shared clsDATOS_CENTRAL_5 As Short = &HC6D  ' 3181
    ''' <summary>
    ''' In the cases that set them, setPbxID places clsACCESO_LU_A_LU, clsCODIGOS_LU_A_LU and
    ''' clsCID_LU_A_LU at clsCOMANDO_CAPTURA + 1, + 2 and + 22. With clsCOMANDO_CAPTURA at
    ''' &amp;H118E (4494), that gives 4495, 4496 and 4516.
    ''' </summary>
    Public Shared clsACCESO_LU_A_LU As Short = &HC6E   ' 3182
    Public Shared clsCODIGOS_LU_A_LU As Short = &HC6F  ' 3183
    Public Shared clsCID_LU_A_LU As Short = &HDAC      ' 3500
    ''' <summary>
    ''' The three hotline fields are reassigned only in the cases with clsDN = 1620, where they
    ''' become clsDN + 8, + 9 and + 10, that is 1628 to 1630.
    ''' </summary>
    Public Shared clsAUX_HOTLINE1 As Short = &H6F5
    Public Shared clsAUX_HOTLINE2 As Short = &H6F6
    Public Shared clsAUX_HOTLINE3 As Short = &H6F7
    ''' <summary>
    ''' In the TEKNA and generic cases these four stay at 881 to 884, just after the clsDN block.
    ''' SELENIA_824 shifts them down by one to 880 to 883. The AVIU cases put them at clsDN + 4 to +
    ''' 7.
    ''' </summary>
    Public Shared clsNUM_OPERADORA As Short = &H371    '881
    Public Shared clsPROGRAMADOR_2 As Short = &H372    '882
    Public Shared clsCLAVE_TELEPROG1 As Short = &H373  '883
    Public Shared clsCLAVE_TELEPROG2 As Short = &H374  '884
    Public Shared clsCONTROL_DISA As Short = &H374     '884
    Public Shared clsMENU_DISA_1 As Short = &H375      '885
    Public Shared clsMENU_DISA_2 As Short = &H37F      '895
    Public Shared clsFAX_PRE1 As Short = &H389         '905
    Public Shared clsFAX_PRE2 As Short = &H38A         '906
    ''' <summary>
    ''' setPbxID sets this to clsGRUPOS_LU + 20 in the cases where clsGRUPOS_LU is clsDN + 14, which
    ''' gives 1634 + 20 = 1654, the declared value.
    ''' </summary>
    Public Shared clsGRUPOS_ATENCION As Short = &H676  '1654
    Public Shared clsNUM_ENTRADAS_GRUPOS_ATENCION As Short = 12
    ''' <summary>
    ''' The declared &amp;HE74 (3700) is also what AVIU_PPT assigns. TKX_ID, SLX_824, CIO_64,
    ''' CIO_PPT and CIO_160 move it to 4536, and the remaining models keep the previous value.
    ''' </summary>
    Public Shared clsINICIO_FPI As Short = &HE74
    Public Shared clsNUM_ENTRADAS_GRUPOS_FPI As Short = 1
    ''' <summary>
    ''' Only CIO_PPT (48 entries in 6 groups at &amp;H5280) and AVIU_PPT (24 entries in 2 groups at
    ''' &amp;HE10) set the three pulsador fields; every other model keeps the value already there.
    ''' </summary>
    Public Shared clsINICIO_PULSADORES As Short = &H5280
    Public Shared clsNUM_ENTRADAS_PULSADORES As Short = 48
    Public Shared clsNUM_GR_PULS As Short = 6

    ''' <summary>
    ''' In the TEKNA, SELENIA_824, AVIU and generic cases, clsGRUPOS_LU starts the chain clsALARMAS,
    ''' clsCAND_INT, clsVIRTUALES, clsCAND_VIRTUALES. The 65471-byte cases instead assign those four
    ''' the literals 2694, 2854, 3014 and 3174, each 160 apart and independent of clsXINT.
    ''' </summary>
    Public Shared clsGRUPOS_LU As Short = &H375        '885
    Public Shared clsDATOS_GRUPOS_LU As Short = &HA72  '2674
    Public Shared clsALARMAS As Short = &H37E          '894
    Public Shared clsCAND_INT As Short = &H3DE         '990
    Public Shared clsVIRTUALES As Short = &H43E        '1086
    Public Shared clsCAND_VIRTUALES As Short = &H4A2   '1186
    ''' <summary>
    ''' Only TKX_ID, SLX_824, CIO_64 and CIO_160 assign 3494 to this field; CIO_PPT and the other
    ''' models leave it unchanged.
    ''' </summary>
    Public Shared clsPASSWORD_ANDROID As Short = &HDA6 'ANU_CONTROL / 3494
    ''' <summary>
    ''' Worked chain for the declared layout: 1186 + clsNUM_VIRTUALES 100 = 1286 for the first
    ''' table, then +20 (clsLON_TAB_PP) for each of the next eight, reaching 1446. The next table
    ''' adds clsLON_TAB_RALL 40, giving 1486.
    ''' </summary>
    Public Shared clsP_T_PER1 As Short = &H506         '1286
    Public Shared clsP_T_PER2 As Short = &H51A         '1306
    Public Shared clsP_T_PRO1 As Short = &H52E         '1326
    Public Shared clsP_T_PRO2 As Short = &H542         '1346
    Public Shared clsP_T_NAC As Short = &H556          '1366
    Public Shared clsP_T_INTNAC As Short = &H56A       '1386
    Public Shared clsP_T_CELU As Short = &H57E         '1406
    Public Shared clsP_T_NOGEO As Short = &H592        '1426
    Public Shared clsP_T_RALL As Short = &H5A6         '1446
    Public Shared clsP_T_GRUPOS_RALL As Short = &H5CE  '1486
    ''' <summary>
    ''' This field is Integer and is declared after clsP_T_GRUPOS_RALL, so its initializer reads
    ''' 1486 and gives 1486 + 20 = 1506; clsP_T_AGREGA_DIG then gets 1526. These two step by
    ''' clsNUM_REG_TABLAS_RALL (20), not by clsLON_TAB_RALL (40) as the table before them does.
    ''' </summary>
    Public Shared clsP_T_ELIMINA_DIG As Integer = clsP_T_GRUPOS_RALL + clsNUM_REG_TABLAS_RALL  '1506
    Public Shared clsP_T_AGREGA_DIG As Integer = clsP_T_ELIMINA_DIG + clsNUM_REG_TABLAS_RALL   '1526
    ''' <summary>
    ''' setPbxID sets clsDATOS_LG to 1566 in the TEKNA and generic cases, 908 for SELENIA_824, clsDN
    ''' + 9 for the AVIU models, 3326 for TKX_ID, SLX_824, CIO_64 and CIO_160, and 3334 for CIO_PPT.
    ''' </summary>
    Public Shared clsDATOS_LG As Short = &H61E         '1566
    ''' <summary>
    ''' setPbxID sets this to &amp;H6F8 for most models and to 900 for SELENIA_824. The AVIU cases
    ''' do not assign it, so after SELENIA_824 it would still read 900.
    ''' </summary>
    Public Shared clsINI_VM_PORTS As Short = &H6F8     '1784
    Public Shared clsREGISTRO_EQUIPO As Short = &H7F80

    ''' <summary>
    ''' clsVERSION_NUM is &amp;H701 (1793) in every setPbxID case. clsPOS_BASE3 is either &amp;H6FC
    ''' or clsVERSION_NUM + 47 (1840), and clsPOS_BASE4 is either &amp;H7BC or 2032, depending on
    ''' the model.
    ''' </summary>
    Public Shared clsVERSION_NUM As Short = &H701      '1793
    Public Shared clsPBX_FW_VER As Short = &HFA7       '4007
    Public Shared clsPOS_BASE3 As Short = &H6FC        '1788
    Public Shared clsPOS_BASE4 As Short = &H7BC        '1980
    ''' <summary>
    ''' Every setPbxID case overwrites clsPOS_BASE5 to clsPOS_BASE8 with 0, 2, 4 and 6, so the 24 to
    ''' 30 declared here are seen only before the first call. The spacing of 2 is the same either
    ''' way.
    ''' </summary>
    Public Shared clsPOS_BASE5 As Short = 24
    Public Shared clsPOS_BASE6 As Short = 26
    Public Shared clsPOS_BASE7 As Short = 28
    Public Shared clsPOS_BASE8 As Short = 30
    Public Shared clsVERSION_CTRL As Short = &HF80     '3968
    ''' <summary>
    ''' The 65471-byte cases move clsPREAT_MODE to &amp;H63E0 (25568); every other model keeps the
    ''' declared &amp;H1F19 (7961) or the previous value.
    ''' </summary>
    Public Shared clsPREAT_MODE As Short = &H1F19      '7961
    Public Shared clsINICIO_AGENDA_GEN As Short = &H800 '2048
    Public Shared clsINICIO_AGENDA_IND As Short = &HA00 '2560
    Public Shared clsNUM_ENTRADAS_AGENDA_IND As Short = &H31
    Public Shared clsNUM_PAGINAS_AGENDA_IND As Short = &H93
    ''' <summary>
    ''' The 65471-byte cases set clsCOMANDO_CAPTURA to &amp;H118E, and the AVIU cases set it to this
    ''' same &amp;HC6C. The TEKNA, SELENIA_824 and generic cases leave it as it was.
    ''' </summary>
    Public Shared clsCOMANDO_CAPTURA As Short = &HC6C
    Public Shared clsMODO_PREATENCION As Short = &H63DD
    Public Shared clsINI_PREAT As Short = &H5380
    Public Shared clsINI_DUR_MSJ_PREAT As Short = &H5380
    ''' <summary>
    ''' The declared PREAT region runs contiguously from &amp;H5380 (21376). The durations take
    ''' 21376 to 21427, a 12-address block runs from &amp;H5400 (21504) to &amp;H540B, the menu
    ''' takes 21516 to 21915, the default menu 21916 to 22003, fax 22004 to 22007 and conf 22008 to
    ''' 22019. The two announcer fields sit at 22020 and 22021.
    ''' </summary>
    Public Shared clsFIN_DUR_MSJ_PREAT As Short = clsINI_DUR_MSJ_PREAT + 51
    Public Shared clsINICIO_LU_PREAT As Short = &H5400
    Public Shared clsFIN_LU_PREAT As Short = &H540B

    ''' <summary>
    ''' Declared one past clsFIN_LU_PREAT, which makes it &amp;H540C, the same address as
    ''' clsINICIO_MENU_PREAT. The 65471-byte models recompute it as 24339 + 1 = 24340, one address
    ''' before their menu at &amp;H5F15 (24341).
    ''' </summary>
    Public Shared clsAUX_PRE As Short = clsFIN_LU_PREAT + 1

    Public Shared clsINICIO_MENU_PREAT As Short = &H540C
    Public Shared clsFIN_MENU_PREAT As Short = clsINICIO_MENU_PREAT + 399
    Public Shared clsINICIO_MENU_DEF_PREAT As Short = clsFIN_MENU_PREAT + 1
    ''' <summary>
    ''' (8 * 11) - 1 makes the default-menu block 88 addresses long, counting both ends. SELENIA_824
    ''' and the AVIU models use (4 * 11) - 1, which is 44 addresses, and also shorten fax to 2 and
    ''' conf to 6 addresses.
    ''' </summary>
    Public Shared clsFIN_MENU_DEF_PREAT As Short = clsINICIO_MENU_DEF_PREAT + (8 * 11) - 1
    Public Shared clsINICIO_FAX_PRE As Short = clsFIN_MENU_DEF_PREAT + 1
    Public Shared clsFIN_FAX_PRE As Short = clsINICIO_FAX_PRE + 3
    Public Shared clsINICIO_CONF_PRE As Short = clsFIN_FAX_PRE + 1
    Public Shared clsFIN_CONF_PRE As Short = clsINICIO_CONF_PRE + 11
    Public Shared clsCONFIG_ANUNCIADOR As Short = clsFIN_CONF_PRE + 1
    Public Shared clsDUR_MSJ_ANUNCIADOR As Short = clsCONFIG_ANUNCIADOR + 1
    ''' <summary>
    ''' Worked relay chain: clsPLACA_ENTSAL &amp;H5800 is 22528. Adding 16 (8 × 2, the same product
    ''' as clsNUMRELES × clsLRRC) gives 22544. Adding clsNPRF × clsLRRF = 400 gives 22944, and
    ''' adding clsNPDI × clsLRRD = 650 gives 23594.
    ''' </summary>
    Public Shared clsPLACA_ENTSAL As Short = &H5800
    Public Shared clsINICIO_RELE_MODO As Short = clsPLACA_ENTSAL
    Public Shared clsNUMRELES As Short = 8
    Public Shared clsLRRC As Short = 2
    Public Shared clsINICIO_RELE_FECHA As Short = clsPLACA_ENTSAL + 16
    Public Shared clsNPRF As Short = 50
    Public Shared clsLRRF As Short = 8
    Public Shared clsINICIO_RELE_DIA As Short = clsINICIO_RELE_FECHA + (clsNPRF * clsLRRF)
    Public Shared clsNPDI As Short = 50
    Public Shared clsLRRD As Short = 13
    Public Shared clsINICIO_ENT_RELE As Short = clsINICIO_RELE_DIA + (clsNPDI * clsLRRD)
    Public Shared clsLRER As Short = 4
    ''' <summary>
    ''' This start is a literal rather than a derived value. It equals clsINICIO_ENT_RELE (23594)
    ''' plus 32, and the next two starts continue in steps of 32 (23658, 23690). The 65471-byte
    ''' models write the same three numbers in hex.
    ''' </summary>
    Public Shared clsINICIO_ENT_INT As Short = 23626
    Public Shared clsLREI As Short = 4
    Public Shared clsINICIO_ENT_AGENDA As Short = 23658
    Public Shared clsLREA As Short = 4
    Public Shared clsINICIO_ENT_NUMERO As Short = 23690
    Public Shared clsLREN As Short = 7

    ' Extensiones de los ficheros.
    Public Shared clsFileExtension As String = ".tkn"
    ''' <summary>
    ''' clsFileLength is 50000 for the TEKNA and generic layouts, 20000 for SELENIA_824, 8127 for
    ''' the AVIU models and 65471 for the rest. clsFileExtension and clsFileFilter change in the
    ''' same cases.
    ''' </summary>
    Public Shared clsFileLength As Integer = 50000

    ' Constante para devolver el nombre del programador
    Public Shared clsProgrammerName As String = "Programador Tekna"

    ' Constante para devolver el offset del primer byte del FW
    Public Shared clsPreatFlagOffset As Integer = 12

    ' Filtro para abrir y salvar los ficheros.
    Public Shared clsFileFilter As String = "Archivos Tekna (*.tkn)|*.tkn|Todos los archivos (*.*)|*.*"

    ''' <summary>
    ''' setPbxID does not assign clsPreatMode. getMeaningOf translates its values when the caller
    ''' names this field.
    ''' </summary>
    Public Shared clsPreatMode As Short = 2
    Public Shared clsPreatVM As Boolean = False

    ' Valores para las pruebas en bucle
    Public Shared clsFactoryValue1 As Integer = &H3FFF
    ''' <summary>
    ''' setPbxID writes one of two sets here. The set declared here is used for the TEKNA, generic
    ''' and 65471-byte models. The other set (&amp;HFFF, &amp;HFF, &amp;H7FA, &amp;H7C, &amp;HFFF,
    ''' &amp;HFFF) is used for SELENIA_824 and the AVIU models.
    ''' </summary>
    Public Shared clsFactoryValue2 As Integer = &HFFF
    Public Shared clsFactoryValue3 As Integer = &HFFA
    Public Shared clsFactoryValue4 As Integer = &H3FF
    Public Shared clsFactoryValue5 As Integer = &H3FFF
    Public Shared clsFactoryValue6 As Integer = &H3FFF

    ' Nombre completo de la PBX
    Public Shared clsFullName As String = ""

    ' Flag para el menú de ayuda
    Public Shared clsMenuAIO As Boolean = False
    ''' <summary>
    ''' setPbxID sets clsIPints to 16 and clsIPreals to 12 only for TKX_ID, SLX_824 and CIO_64, the
    ''' same three models ipAllowed accepts, and to 0 elsewhere. setIPParameters can later replace
    ''' clsIPints but does not touch clsIPreals.
    ''' </summary>
    Public Shared clsIPints As Short = 0
    Public Shared clsIPreals As Short = 0
    ''' <summary>
    ''' Initialized to clsDATOS_LG + 800 = 2366, which works only because clsDATOS_LG is declared
    ''' earlier. setPbxID assigns 4134 only for TKX_ID, SLX_824, CIO_64 and CIO_160 and does not
    ''' recompute the + 800 relation.
    ''' </summary>
    Public Shared clsDATOS_VOIP As Short = clsDATOS_LG + 800

    ''' <summary>
    ''' The s_ names are computed once, when the class is initialized, by calling getFullName on
    ''' each id. getPBXindex compares against these cached strings, and setPbxID copies one of them
    ''' into clsFullName, so all three stay consistent as long as getFullName does.
    ''' </summary>
    Public Shared s_tkn As String = getFullName(ID.TEKNA_1296)
    Public Shared s_t48 As String = getFullName(ID.TEKNA_1248)
    Public Shared s_824 As String = getFullName(ID.SELENIA_824)
    Public Shared s_412 As String = getFullName(ID.AVIU_412)
    Public Shared s_208 As String = getFullName(ID.AVIU_208)
    Public Shared s_tkx As String = getFullName(ID.TKX_ID)
    Public Shared s_slx As String = getFullName(ID.SLX_824)
    Public Shared s_c64 As String = getFullName(ID.CIO_64)
    Public Shared s_cpp As String = getFullName(ID.CIO_PPT)
    Public Shared s_app As String = getFullName(ID.AVIU_PPT)
    Public Shared s_160 As String = getFullName(ID.CIO_160)

    ''' <summary>
    ''' Maps the numeric model id to its display name; unknown ids, including 0 and -1, give
    ''' "Callavia_". getPBXindex reverses this mapping through the s_ fields, so renaming a model
    ''' here changes which names getPBXindex accepts.
    ''' </summary>
    Public Shared Function getFullName(ByVal id As Integer) As String
        ' getFullName reads only literals and no shared field, which is why the s_ initializers
        ' can call it while the class is still being initialized. The Integer argument is compared
        ' with the enum members as integers, so any Integer is accepted.
        Dim pbxName As String = ""
        Select Case id
            ' PBX TEKNA con PPT
            Case clsPBX.ID.TEKNA_1296
                pbxName = "Tekna 12.96"
            ' Central Selenia
            Case clsPBX.ID.SELENIA_824
                pbxName = "Selenia 8.24"
            ' Central Aviu
            Case clsPBX.ID.AVIU_412
                pbxName = "Aviu 4.12"
            Case clsPBX.ID.AVIU_208
                pbxName = "Aviu 2.8"
            Case clsPBX.ID.TKX_ID
                pbxName = "CIO 144"
            Case clsPBX.ID.TEKNA_1248
                pbxName = "Tekna 12.48"
            Case clsPBX.ID.SLX_824
                pbxName = "SLX 24"
            Case clsPBX.ID.CIO_64
                pbxName = "CIO 64"
            Case clsPBX.ID.CIO_PPT
                pbxName = "Passport CIO"
            Case clsPBX.ID.AVIU_PPT
                pbxName = "Passport 12"
            Case clsPBX.ID.CIO_160
                pbxName = "CIO 160"
            Case Else
                ' Covers 0, -1 and every other value outside the enum. No s_ field holds this
                ' generic name, so getPBXindex(getFullName(0)) returns -1 rather than 0.
                pbxName = "Callavia_"
        End Select
        getFullName = pbxName
    End Function

    ' Funcion que devuelve el identificador de la PBX
    Public Shared Function getPBXindex(ByVal PBXname As String) As Integer
        ' getPBXindex starts at -1, so a name matching none of the s_ fields returns -1, which
        ' setPbxID treats as the generic case. The tests are separate Ifs rather than ElseIf, so
        ' every comparison runs; the eleven names are distinct, so at most one matches.
        ' String.Equals is ordinal and case-sensitive, and a Nothing argument raises
        ' NullReferenceException.
        Dim pbxIndex As Integer = -1
        ' For example, getPBXindex(s_208) fails every test except the one against s_208 and
        ' returns ID.AVIU_208, which is 4 because the enum starts at 1.
        If PBXname.Equals(s_tkn) Then
            pbxIndex = ID.TEKNA_1296
        End If
        If PBXname.Equals(s_t48) Then
            pbxIndex = ID.TEKNA_1248
        End If
        If PBXname.Equals(s_824) Then
            pbxIndex = ID.SELENIA_824
        End If
        If PBXname.Equals(s_412) Then
            pbxIndex = ID.AVIU_412
        End If
        If PBXname.Equals(s_208) Then
            pbxIndex = ID.AVIU_208
        End If
        If PBXname.Equals(s_tkx) Then
            pbxIndex = ID.TKX_ID
        End If
        If PBXname.Equals(s_slx) Then
            pbxIndex = ID.SLX_824
        End If
        If PBXname.Equals(s_c64) Then
            pbxIndex = ID.CIO_64
        End If
        If PBXname.Equals(s_cpp) Then
            pbxIndex = ID.CIO_PPT
        End If
        If PBXname.Equals(s_app) Then
            pbxIndex = ID.AVIU_PPT
        End If
        If PBXname.Equals(s_160) Then
            pbxIndex = ID.CIO_160
        End If

        getPBXindex = pbxIndex
    End Function

    ''' <summary>
    ''' usbAllowed returns True for eight models, and False for TEKNA_1296, SELENIA_824, TEKNA_1248
    ''' and any id outside the enum such as 0 or -1. It does not consult enableUSBsupport, so the
    ''' answer depends on the model alone.
    ''' </summary>
    Public Shared Function usbAllowed(ByVal id As Integer) As Boolean
        Dim Ret_usb As Boolean = False
        Select Case id
            Case clsPBX.ID.TEKNA_1296
                Ret_usb = False
            Case clsPBX.ID.SELENIA_824
                Ret_usb = False
            Case clsPBX.ID.AVIU_412
                Ret_usb = True
            Case clsPBX.ID.AVIU_208
                Ret_usb = True
            Case clsPBX.ID.TKX_ID
                Ret_usb = True
            Case clsPBX.ID.TEKNA_1248
                Ret_usb = False
            Case clsPBX.ID.SLX_824
                Ret_usb = True
            Case clsPBX.ID.CIO_64
                Ret_usb = True
            Case clsPBX.ID.CIO_PPT
                Ret_usb = True
            Case clsPBX.ID.AVIU_PPT
                Ret_usb = True
            Case clsPBX.ID.CIO_160
                Ret_usb = True
            Case Else
                Ret_usb = False
        End Select
        usbAllowed = Ret_usb
    End Function
    ''' <summary>
    ''' ipAllowed returns True only for TKX_ID, SLX_824 and CIO_64, and only when the IP switch
    ''' checked on the next line is on; every other id gives False.
    ''' </summary>
    Public Shared Function ipAllowed(ByVal id As Integer) As Boolean
        Dim ret_ip As Boolean = False
        ' When clsBehavior.s_enable.s_ip_functions is false, Exit Function leaves before the
        ' Select, and the function returns the Boolean default, False, whatever the id. For
        ' example, ipAllowed(ID.TKX_ID) gives True only while that switch is on.
        If Not clsBehavior.s_enable.s_ip_functions Then Exit Function
        Select Case id
            Case clsPBX.ID.TEKNA_1296
                ret_ip = False
            Case clsPBX.ID.SELENIA_824
                ret_ip = False
            Case clsPBX.ID.AVIU_412
                ret_ip = False
            Case clsPBX.ID.AVIU_208
                ret_ip = False
            Case clsPBX.ID.TKX_ID
                ret_ip = True
            Case clsPBX.ID.TEKNA_1248
                ret_ip = False
            Case clsPBX.ID.SLX_824
                ret_ip = True
            Case clsPBX.ID.CIO_64
                ret_ip = True
            Case clsPBX.ID.CIO_PPT
                ret_ip = False
            Case clsPBX.ID.AVIU_PPT
                ret_ip = False
            Case clsPBX.ID.CIO_160
                ret_ip = False
            Case Else
                ret_ip = False
        End Select
        ipAllowed = ret_ip
    End Function
    ' Funcion para salvar los datos relevantes de la PBX leida
    Public Shared Function setTryPbxID(ByVal s_pbx As String) As Boolean
        ' setTryPbxID resolves the name through getPBXindex and keeps the result apart from pbxID,
        ' so it changes neither the active model nor any layout field. An unknown name stores -1.
        tryPbxID = getPBXindex(s_pbx)
    End Function

    ' Funcion para asignar la constante a trabajar en el puerto
    Public Shared Function setPbxID(ByVal idx As Integer) As Boolean
        ' The id is stored before the Select, so it is kept as given even when Case Else handles
        ' it. getPbxID then returns that unknown value while the fields describe the generic
        ' layout.
        pbxID = idx
        ' Each case assigns counts first and derived offsets after, because expressions such as
        ' clsALARMAS = clsGRUPOS_LU + clsNUM_GR_LU read values set earlier in the same case.
        ' Reordering the lines inside a case can mix in the previous model's numbers. A field that
        ' a case does not mention keeps whatever the previous call left.
        Select Case pbxID
            ' This case reproduces the declared defaults for the layout fields, so choosing it
            ' after another model restores the starting addresses. Among the counts, clsNUM_GR_AT,
            ' clsNUM_GR_FPI, clsNUM_ANDROIDES and clsOFFSET_ANDROID differ from their declarations
            ' and are 0 here.
            Case ID.TEKNA_1296
                ' Valores de la central TEKNA
                clsCentralName = "Tekna 12.96"
                clsPrimerInterno = 100
                clsXINT = 96
                clsNUM_INTERNOS = 96
                clsNUM_LU = 12
                clsNUM_GR_LU = 9
                clsNUM_GR_AT = 0
                clsNUM_GR_FPI = 0
                clsNUM_VIRTUALES = 100
                clsNUM_ANDROIDES = 0
                clsOFFSET_ANDROID = 0
                clsNUM_LG = 48
                clsNUM_PA = 4
                clsNUM_ANUN = 1

                ' Valores a escribir en el fichero de test
                clsPROG_DESVIOS = &H180 + &H0
                ' clsPROG_ESPECIAL1 to 3 are always three consecutive addresses: 480 to 482 here
                ' and in SELENIA_824 and the generic case, 60 to 62 in the AVIU cases, and 960 to
                ' 962 in the 65471-byte cases.
                clsPROG_ESPECIAL1 = &H1E0 + &H0  ' 480
                clsPROG_ESPECIAL2 = &H1E0 + &H1  ' 481
                clsPROG_ESPECIAL3 = &H1E0 + &H2  ' 482
                clsNUM_FLEXIBLE = &H300 ' 768
                clsPROG_LU = &H360 'Nº LU
                clsDN = &H36C        ' Tipo de plan
                clsHORA_NOCTURNO = &H36C + &H1
                clsDATOS_CENTRAL_1 = &H36C + &H2
                clsDATOS_CENTRAL_2 = &H36C + &H3 ' 879
                clsDATOS_CENTRAL_3 = &H36C + &H4 ' 880
                clsNUM_OPERADORA = &H371
                clsPROGRAMADOR_2 = &H372
                clsCLAVE_TELEPROG1 = &H373    ' 883
                clsCLAVE_TELEPROG2 = &H374
                clsGRUPOS_LU = &H375          ' 885
                ' With clsGRUPOS_LU at 885, clsNUM_GR_LU 9, clsXINT 96 and clsNUM_VIRTUALES 100,
                ' the chain gives clsALARMAS 894, clsCAND_INT 990, clsVIRTUALES 1086 and
                ' clsCAND_VIRTUALES 1186. Each step depends on the line before it.
                clsALARMAS = clsGRUPOS_LU + clsNUM_GR_LU
                clsCAND_INT = clsALARMAS + clsXINT
                clsVIRTUALES = clsCAND_INT + clsXINT
                clsCAND_VIRTUALES = clsVIRTUALES + clsNUM_VIRTUALES
                clsP_T_PER1 = clsCAND_VIRTUALES + clsNUM_VIRTUALES '&H506         '1286
                clsP_T_PER2 = clsP_T_PER1 + clsLON_TAB_PP '&H51A         '1306
                clsP_T_PRO1 = clsP_T_PER2 + clsLON_TAB_PP '&H52E         '1326
                clsP_T_PRO2 = clsP_T_PRO1 + clsLON_TAB_PP '&H542         '1346
                clsP_T_NAC = clsP_T_PRO2 + clsLON_TAB_PP  '&H556         '1366
                clsP_T_INTNAC = clsP_T_NAC + clsLON_TAB_PP ' &H56A       '1386
                clsP_T_CELU = clsP_T_INTNAC + clsLON_TAB_PP '&H57E       '1406
                clsP_T_NOGEO = clsP_T_CELU + clsLON_TAB_PP '&H592        '1426
                clsP_T_RALL = clsP_T_NOGEO + clsLON_TAB_PP  '&H5A6       '1446
                clsP_T_GRUPOS_RALL = clsP_T_RALL + clsLON_TAB_RALL '&H5CE     '1486
                ' These two step by clsNUM_REG_TABLAS_RALL (20), giving 1486, then 1506, then
                ' 1526, whereas clsP_T_GRUPOS_RALL stepped by clsLON_TAB_RALL (40).
                clsP_T_ELIMINA_DIG = clsP_T_GRUPOS_RALL + clsNUM_REG_TABLAS_RALL
                clsP_T_AGREGA_DIG = clsP_T_ELIMINA_DIG + clsNUM_REG_TABLAS_RALL
                clsPRIMER_INTELIGENTE = 20
                clsDATOS_LG = 1566
                clsINI_VM_PORTS = &H6F8     '1784

                ' clsPOS_BASE3 and clsPOS_BASE4 are absolute addresses here, while clsPOS_BASE5 to
                ' clsPOS_BASE8 become 0, 2, 4 and 6 instead of the declared 24 to 30.
                clsVERSION_NUM = &H701      '1793
                clsPOS_BASE3 = &H6FC        '1788
                clsPOS_BASE4 = &H7BC        '1980
                clsPOS_BASE5 = 0
                clsPOS_BASE6 = 2
                clsPOS_BASE7 = 4
                clsPOS_BASE8 = 6
                clsINICIO_AGENDA_GEN = &H800 '2048
                clsINICIO_AGENDA_IND = &HA00 '2560
                clsNUM_ENTRADAS_AGENDA_IND = &H31
                clsNUM_PAGINAS_AGENDA_IND = &H93 '147
                ' The PREAT chain below reproduces the declared one, from 21376 through the
                ' announcer fields at 22020 and 22021, because it starts from the same three
                ' literals.
                clsINI_PREAT = &H5380 '21376
                clsINI_DUR_MSJ_PREAT = clsINI_PREAT
                clsFIN_DUR_MSJ_PREAT = clsINI_DUR_MSJ_PREAT + 51
                clsINICIO_LU_PREAT = &H5400
                clsFIN_LU_PREAT = clsINICIO_LU_PREAT + 11 ' &H540B
                clsINICIO_MENU_PREAT = &H540C
                clsFIN_MENU_PREAT = clsINICIO_MENU_PREAT + 399
                clsINICIO_MENU_DEF_PREAT = clsFIN_MENU_PREAT + 1
                clsFIN_MENU_DEF_PREAT = clsINICIO_MENU_DEF_PREAT + (8 * 11) - 1
                clsINICIO_FAX_PRE = clsFIN_MENU_DEF_PREAT + 1
                clsFIN_FAX_PRE = clsINICIO_FAX_PRE + 3
                clsINICIO_CONF_PRE = clsFIN_FAX_PRE + 1
                clsFIN_CONF_PRE = clsINICIO_CONF_PRE + 11
                clsCONFIG_ANUNCIADOR = clsFIN_CONF_PRE + 1
                clsDUR_MSJ_ANUNCIADOR = clsCONFIG_ANUNCIADOR + 1
                ' The relay chain uses the same arithmetic as the declarations: 22528, 22544,
                ' 22944 and 23594. The three literal starts that follow continue in steps of 32.
                clsPLACA_ENTSAL = &H5800
                clsINICIO_RELE_MODO = clsPLACA_ENTSAL
                clsINICIO_RELE_FECHA = clsPLACA_ENTSAL + 16
                clsINICIO_RELE_DIA = clsINICIO_RELE_FECHA + (clsNPRF * clsLRRF)
                clsINICIO_ENT_RELE = clsINICIO_RELE_DIA + (clsNPDI * clsLRRD)
                clsINICIO_ENT_INT = 23626
                clsINICIO_ENT_AGENDA = 23658
                clsINICIO_ENT_NUMERO = 23690

                ' Extensiones de los ficheros.
                clsFileExtension = ".tkn"
                ' In each case the first pattern of the dialog filter matches the extension set
                ' here, so file dialogs offer the extension the active model uses.
                clsFileLength = 50000

                ' Constante para devolver el nombre del programador
                clsProgrammerName = "Programador Tekna"

                ' Constante para devolver el offset del primer byte del FW
                clsPreatFlagOffset = 12

                ' Filtro para abrir y salvar los ficheros.
                clsFileFilter = "Archivos Tekna (*.tkn)|*.tkn|Todos los archivos (*.*)|*.*"

                ' Valores para las pruebas en bucle
                clsFactoryValue1 = &H3FFF
                clsFactoryValue2 = &HFFF
                clsFactoryValue3 = &HFFA
                clsFactoryValue4 = &H3FF
                clsFactoryValue5 = &H3FFF
                clsFactoryValue6 = &H3FFF


                ' Nombre completo de la PBX
                clsFullName = s_tkn

                ' Flag para el menú de ayuda
                clsMenuAIO = True
                clsIPints = 0
                clsIPreals = 0
                ' The title bar shows pbxStringName after the Select. In each case it equals
                ' clsCentralName and getFullName's result as separate literals, so renaming a
                ' model means editing getFullName, clsCentralName and pbxStringName together.
                pbxStringName = "Tekna 12.96"
                ' Lugar donde busca la versión el programador antiguo
                pbxOffsetVersion = 18
                ' In every case pbxProgrammerVersion has the same dotted two-digit shape that
                ' updateProgrammerVersion builds from the application version.
                pbxProgrammerVersion = "02.01.00"
                pbxOffsetPreatMode = 1758
                isCIO = False

            ' This case is identical to TEKNA_1296 except for the names and clsNUM_INTERNOS = 48.
            ' clsXINT stays 96, so every derived offset is the same as for TEKNA_1296, with
            ' clsCAND_INT at 990 for example.
            Case ID.TEKNA_1248

                ' Valores de la central TEKNA
                clsCentralName = "Tekna 12.48"
                clsPrimerInterno = 100
                clsXINT = 96
                clsNUM_INTERNOS = 48
                clsNUM_LU = 12
                clsNUM_GR_LU = 9
                clsNUM_GR_AT = 0
                clsNUM_GR_FPI = 0
                clsNUM_VIRTUALES = 100
                clsNUM_ANDROIDES = 0
                clsOFFSET_ANDROID = 0
                clsNUM_LG = 48
                clsNUM_PA = 4
                clsNUM_ANUN = 1

                ' Valores a escribir en el fichero de test
                clsPROG_DESVIOS = &H180 + &H0
                clsPROG_ESPECIAL1 = &H1E0 + &H0  ' 480
                clsPROG_ESPECIAL2 = &H1E0 + &H1  ' 481
                clsPROG_ESPECIAL3 = &H1E0 + &H2  ' 482
                clsNUM_FLEXIBLE = &H300 ' 768
                clsPROG_LU = &H360 'Nº LU
                clsDN = &H36C        ' Tipo de plan
                clsHORA_NOCTURNO = &H36C + &H1
                clsDATOS_CENTRAL_1 = &H36C + &H2
                clsDATOS_CENTRAL_2 = &H36C + &H3 ' 879
                clsDATOS_CENTRAL_3 = &H36C + &H4 ' 880
                clsNUM_OPERADORA = &H371
                clsPROGRAMADOR_2 = &H372
                clsCLAVE_TELEPROG1 = &H373    ' 883
                clsCLAVE_TELEPROG2 = &H374
                clsGRUPOS_LU = &H375          ' 885
                clsALARMAS = clsGRUPOS_LU + clsNUM_GR_LU
                clsCAND_INT = clsALARMAS + clsXINT
                clsVIRTUALES = clsCAND_INT + clsXINT
                clsCAND_VIRTUALES = clsVIRTUALES + clsNUM_VIRTUALES
                clsP_T_PER1 = clsCAND_VIRTUALES + clsNUM_VIRTUALES '&H506         '1286
                clsP_T_PER2 = clsP_T_PER1 + clsLON_TAB_PP '&H51A         '1306
                clsP_T_PRO1 = clsP_T_PER2 + clsLON_TAB_PP '&H52E         '1326
                clsP_T_PRO2 = clsP_T_PRO1 + clsLON_TAB_PP '&H542         '1346
                clsP_T_NAC = clsP_T_PRO2 + clsLON_TAB_PP  '&H556         '1366
                clsP_T_INTNAC = clsP_T_NAC + clsLON_TAB_PP ' &H56A       '1386
                clsP_T_CELU = clsP_T_INTNAC + clsLON_TAB_PP '&H57E       '1406
                clsP_T_NOGEO = clsP_T_CELU + clsLON_TAB_PP '&H592        '1426
                clsP_T_RALL = clsP_T_NOGEO + clsLON_TAB_PP  '&H5A6       '1446
                clsP_T_GRUPOS_RALL = clsP_T_RALL + clsLON_TAB_RALL '&H5CE     '1486
                clsP_T_ELIMINA_DIG = clsP_T_GRUPOS_RALL + clsNUM_REG_TABLAS_RALL
                clsP_T_AGREGA_DIG = clsP_T_ELIMINA_DIG + clsNUM_REG_TABLAS_RALL
                clsPRIMER_INTELIGENTE = 20
                clsDATOS_LG = 1566
                clsINI_VM_PORTS = &H6F8     '1784

                clsVERSION_NUM = &H701      '1793
                clsPOS_BASE3 = &H6FC        '1788
                clsPOS_BASE4 = &H7BC        '1980
                clsPOS_BASE5 = 0
                clsPOS_BASE6 = 2
                clsPOS_BASE7 = 4
                clsPOS_BASE8 = 6
                clsINICIO_AGENDA_GEN = &H800 '2048
                clsINICIO_AGENDA_IND = &HA00 '2560
                clsNUM_ENTRADAS_AGENDA_IND = &H31
                clsNUM_PAGINAS_AGENDA_IND = &H93 '147
                clsINI_PREAT = &H5380 '21376
                clsINI_DUR_MSJ_PREAT = clsINI_PREAT
                clsFIN_DUR_MSJ_PREAT = clsINI_DUR_MSJ_PREAT + 51
                clsINICIO_LU_PREAT = &H5400
                clsFIN_LU_PREAT = clsINICIO_LU_PREAT + 11 ' &H540B
                clsINICIO_MENU_PREAT = &H540C
                clsFIN_MENU_PREAT = clsINICIO_MENU_PREAT + 399
                clsINICIO_MENU_DEF_PREAT = clsFIN_MENU_PREAT + 1
                clsFIN_MENU_DEF_PREAT = clsINICIO_MENU_DEF_PREAT + (8 * 11) - 1
                clsINICIO_FAX_PRE = clsFIN_MENU_DEF_PREAT + 1
                clsFIN_FAX_PRE = clsINICIO_FAX_PRE + 3
                clsINICIO_CONF_PRE = clsFIN_FAX_PRE + 1
                clsFIN_CONF_PRE = clsINICIO_CONF_PRE + 11
                clsCONFIG_ANUNCIADOR = clsFIN_CONF_PRE + 1
                clsDUR_MSJ_ANUNCIADOR = clsCONFIG_ANUNCIADOR + 1
                clsPLACA_ENTSAL = &H5800
                clsINICIO_RELE_MODO = clsPLACA_ENTSAL
                clsINICIO_RELE_FECHA = clsPLACA_ENTSAL + 16
                clsINICIO_RELE_DIA = clsINICIO_RELE_FECHA + (clsNPRF * clsLRRF)
                clsINICIO_ENT_RELE = clsINICIO_RELE_DIA + (clsNPDI * clsLRRD)
                clsINICIO_ENT_INT = 23626
                clsINICIO_ENT_AGENDA = 23658
                clsINICIO_ENT_NUMERO = 23690


                ' Extensiones de los ficheros.
                clsFileExtension = ".tkn"
                clsFileLength = 50000

                ' Constante para devolver el nombre del programador
                clsProgrammerName = "Programador Tekna"

                ' Constante para devolver el offset del primer byte del FW
                clsPreatFlagOffset = 12

                ' Filtro para abrir y salvar los ficheros.
                clsFileFilter = "Archivos Tekna (*.tkn)|*.tkn|Todos los archivos (*.*)|*.*"

                ' Valores para las pruebas en bucle
                clsFactoryValue1 = &H3FFF
                clsFactoryValue2 = &HFFF
                clsFactoryValue3 = &HFFA
                clsFactoryValue4 = &H3FF
                clsFactoryValue5 = &H3FFF
                clsFactoryValue6 = &H3FFF


                ' Nombre completo de la PBX
                clsFullName = s_t48

                ' Flag para el menú de ayuda
                clsMenuAIO = True
                clsIPints = 0
                clsIPreals = 0
                pbxStringName = "Tekna 12.48"
                ' Lugar donde busca la versión el programador antiguo
                pbxOffsetVersion = 18
                pbxProgrammerVersion = "02.01.00"
                pbxOffsetPreatMode = 1758
                isCIO = False

            ' This case assigns clsDATOS_LG (908) before clsGRUPOS_LU, the reverse of the TEKNA
            ' order, and fixes clsP_T_PER1 at 1280 instead of deriving it. It assigns none of
            ' clsINICIO_LU_PREAT, clsFIN_LU_PREAT, clsAUX_PRE, clsCONFIG_ANUNCIADOR or
            ' clsDUR_MSJ_ANUNCIADOR, so these keep earlier values.
            Case ID.SELENIA_824
                ' Valores de la central Selenia
                clsCentralName = "Selenia 8.24"
                clsPrimerInterno = 100
                clsXINT = 96
                clsNUM_INTERNOS = 24
                clsNUM_LU = 8
                clsNUM_GR_LU = 8
                clsNUM_GR_AT = 0
                clsNUM_GR_FPI = 0
                clsNUM_VIRTUALES = 50
                clsNUM_ANDROIDES = 0
                clsOFFSET_ANDROID = 0
                clsNUM_LG = 36
                clsNUM_PA = 2
                clsNUM_ANUN = 0

                ' Valores a escribir en el fichero de test
                clsPROG_DESVIOS = &H180 + &H0
                clsPROG_ESPECIAL1 = &H1E0 + &H0  ' 480
                clsPROG_ESPECIAL2 = &H1E0 + &H1  ' 481
                clsPROG_ESPECIAL3 = &H1E0 + &H2  ' 482
                clsNUM_FLEXIBLE = &H300 ' 768
                clsPROG_LU = &H360 'Nº LU
                clsDN = &H36C         ' Tipo de plan
                clsHORA_NOCTURNO = &H36C + &H1
                clsDATOS_CENTRAL_1 = &H36C + &H2
                clsDATOS_CENTRAL_2 = &H36C + &H3
                ' clsDATOS_CENTRAL_3 sits at clsDN + 9 (885), after the operator, programmer and
                ' two clave fields, which take 880 to 883 in this model.
                clsDATOS_CENTRAL_3 = &H36C + &H9
                clsNUM_OPERADORA = &H370
                clsPROGRAMADOR_2 = &H371
                clsCLAVE_TELEPROG1 = &H372
                clsCLAVE_TELEPROG2 = &H373
                clsPRIMER_INTELIGENTE = 20
                clsDATOS_LG = 908
                ' With clsDATOS_LG at 908, the chain runs 912, 920, 1016, 1112 and 1162. It still
                ' steps by clsXINT 96 between clsALARMAS and clsVIRTUALES even though
                ' clsNUM_INTERNOS is 24.
                clsGRUPOS_LU = clsDATOS_LG + 4 ' 912
                clsALARMAS = clsGRUPOS_LU + clsNUM_GR_LU
                clsCAND_INT = clsALARMAS + clsXINT
                clsVIRTUALES = clsCAND_INT + clsXINT
                clsCAND_VIRTUALES = clsVIRTUALES + clsNUM_VIRTUALES
                ' The literal 1280 gives table starts from 1280 to 1440 in steps of 20, then
                ' clsP_T_GRUPOS_RALL at 1480 and the two digit tables at 1500 and 1520.
                clsP_T_PER1 = 1280
                clsP_T_PER2 = clsP_T_PER1 + clsLON_TAB_PP
                clsP_T_PRO1 = clsP_T_PER2 + clsLON_TAB_PP
                clsP_T_PRO2 = clsP_T_PRO1 + clsLON_TAB_PP
                clsP_T_NAC = clsP_T_PRO2 + clsLON_TAB_PP
                clsP_T_INTNAC = clsP_T_NAC + clsLON_TAB_PP
                clsP_T_CELU = clsP_T_INTNAC + clsLON_TAB_PP
                clsP_T_NOGEO = clsP_T_CELU + clsLON_TAB_PP
                clsP_T_RALL = clsP_T_NOGEO + clsLON_TAB_PP
                clsP_T_GRUPOS_RALL = clsP_T_RALL + clsLON_TAB_RALL
                clsP_T_ELIMINA_DIG = clsP_T_GRUPOS_RALL + clsNUM_REG_TABLAS_RALL
                clsP_T_AGREGA_DIG = clsP_T_ELIMINA_DIG + clsNUM_REG_TABLAS_RALL
                ' Set to 900 here. The AVIU cases never assign clsINI_VM_PORTS, so after
                ' SELENIA_824 they would keep this value.
                clsINI_VM_PORTS = 900  ' &H384
                clsVERSION_NUM = &H701  ' 1793
                clsPOS_BASE3 = clsVERSION_NUM + 47 '1840
                clsPOS_BASE4 = 2032
                clsPOS_BASE5 = 0
                clsPOS_BASE6 = 2
                clsPOS_BASE7 = 4
                clsPOS_BASE8 = 6
                clsINICIO_AGENDA_GEN = &H800 '2048
                clsINICIO_AGENDA_IND = &HA00 '2560
                clsNUM_ENTRADAS_AGENDA_IND = &H31
                clsNUM_PAGINAS_AGENDA_IND = 37
                ' This PREAT region is smaller than the TEKNA one. It has 26 duration addresses
                ' after 7296, a 200-address menu (7424 to 7623), a 44-address default menu, a
                ' 2-address fax block and a 6-address conf block. It ends at 7675, just below
                ' clsPLACA_ENTSAL at 7680.
                clsINI_PREAT = &H1C80   ' 7296
                clsINI_DUR_MSJ_PREAT = clsINI_PREAT ' 7296
                clsFIN_DUR_MSJ_PREAT = clsINI_DUR_MSJ_PREAT + 26    ' 7322
                clsINICIO_MENU_PREAT = &H1D00   ' 7424
                clsFIN_MENU_PREAT = clsINICIO_MENU_PREAT + 199  ' 7623
                clsINICIO_MENU_DEF_PREAT = clsFIN_MENU_PREAT + 1    ' 7624
                clsFIN_MENU_DEF_PREAT = clsINICIO_MENU_DEF_PREAT + (4 * 11) - 1 ' 7667
                clsINICIO_FAX_PRE = clsFIN_MENU_DEF_PREAT + 1   ' 7668
                clsFIN_FAX_PRE = clsINICIO_FAX_PRE + 1  ' 7669
                clsINICIO_CONF_PRE = clsFIN_FAX_PRE + 1 ' 7670
                clsFIN_CONF_PRE = clsINICIO_CONF_PRE + 5 ' 7675
                clsPLACA_ENTSAL = &H1E00    ' 7680
                clsINICIO_RELE_MODO = clsPLACA_ENTSAL   ' 7680
                clsINICIO_RELE_FECHA = clsPLACA_ENTSAL + 16 ' 7696
                clsINICIO_RELE_DIA = clsINICIO_RELE_FECHA + (clsNPRF * clsLRRF) '8096
                clsINICIO_ENT_RELE = clsINICIO_RELE_DIA + (clsNPDI * clsLRRD)   '8746
                ' 8778 is clsINICIO_ENT_RELE (8746) plus 32. The next two starts are derived with
                ' the same 32-address step, giving 8810 and 8842.
                clsINICIO_ENT_INT = 8778
                clsINICIO_ENT_AGENDA = clsINICIO_ENT_INT + 32
                clsINICIO_ENT_NUMERO = clsINICIO_ENT_AGENDA + 32
                ' Extensiones de los ficheros.
                clsFileExtension = ".824"
                clsFileLength = 20000

                ' Constante para devolver el nombre del programador
                clsProgrammerName = "Programador 824"

                ' Constante para devolver el offset del primer byte del FW
                clsPreatFlagOffset = 12

                ' Filtro para abrir y salvar los ficheros.
                clsFileFilter = "Archivos Selenia 8.24 (*.824)|*.824|Todos los archivos (*.*)|*.*"

                ' Valores para las pruebas en bucle
                clsFactoryValue1 = &HFFF
                clsFactoryValue2 = &HFF
                clsFactoryValue3 = &H7FA
                clsFactoryValue4 = &H7C
                clsFactoryValue5 = &HFFF
                clsFactoryValue6 = &HFFF


                ' Nombre completo de la PBX
                clsFullName = s_824

                ' Flag para el manual de ayuda
                clsMenuAIO = True
                clsIPints = 0
                clsIPreals = 0
                pbxStringName = "Selenia 8.24"
                ' Lugar donde busca la versión el programador antiguo
                pbxOffsetVersion = 16
                pbxProgrammerVersion = "01.08.00"
                pbxOffsetPreatMode = 1758
                isCIO = False

            ' The PROG_ and NUM_FLEXIBLE offsets drop into the &H30 to &H6C range and
            ' clsPRIMER_INTELIGENTE drops to 6. This produces the compact layout shared with
            ' AVIU_208 and AVIU_PPT, all with clsFileLength 8127.
            Case ID.AVIU_412

                ' Valores de la central Aviu 4.12
                clsCentralName = "Aviu 4.12"
                clsPrimerInterno = 100
                clsXINT = 12
                clsNUM_INTERNOS = 12
                clsNUM_LU = 4
                clsNUM_GR_LU = 4
                clsNUM_GR_AT = 0
                clsNUM_GR_FPI = 0
                clsNUM_VIRTUALES = 50
                clsNUM_ANDROIDES = 0
                clsOFFSET_ANDROID = 0
                clsNUM_LG = 36
                clsNUM_PA = 1
                clsNUM_ANUN = 0

                ' Valores a escribir en el fichero de test
                clsPROG_DESVIOS = &H30
                clsPROG_ESPECIAL1 = &H3C ' 60
                clsPROG_ESPECIAL2 = &H3D ' 61
                clsPROG_ESPECIAL3 = &H3E ' 62
                clsNUM_FLEXIBLE = &H60 'Nº LU
                clsPROG_LU = &H6C   ' Tipo de plan
                ' Worked layout from clsDN = &H70 (112): clsHORA_NOCTURNO through
                ' clsCLAVE_TELEPROG2 take 113 to 119, clsDATOS_CENTRAL_3 takes 120 and clsDATOS_LG
                ' 121. The chain then gives clsGRUPOS_LU 125, clsALARMAS 129, clsCAND_INT 141,
                ' clsVIRTUALES 153 and clsCAND_VIRTUALES 203, stepping by clsXINT 12.
                clsDN = &H70
                clsHORA_NOCTURNO = clsDN + 1
                clsDATOS_CENTRAL_1 = clsDN + 2
                clsDATOS_CENTRAL_2 = clsDN + 3
                clsDATOS_CENTRAL_3 = clsDN + 8
                clsNUM_OPERADORA = clsDN + 4
                clsPROGRAMADOR_2 = clsDN + 5
                clsCLAVE_TELEPROG1 = clsDN + 6
                clsCLAVE_TELEPROG2 = clsDN + 7

                clsPRIMER_INTELIGENTE = 6
                clsDATOS_LG = clsDN + 9
                clsGRUPOS_LU = clsDATOS_LG + 4
                clsALARMAS = clsGRUPOS_LU + clsNUM_GR_LU
                clsCAND_INT = clsALARMAS + clsXINT
                clsVIRTUALES = clsCAND_INT + clsXINT
                clsCAND_VIRTUALES = clsVIRTUALES + clsNUM_VIRTUALES
                ' clsP_T_PER1 is a fixed 300, above clsCAND_VIRTUALES + 50 = 253. The tables
                ' follow at 320, 340 and so on up to clsP_T_RALL at 460, then clsP_T_GRUPOS_RALL
                ' at 500 and the two digit tables at 520 and 540.
                clsP_T_PER1 = &H12C  ' (y tz)300
                clsP_T_PER2 = clsP_T_PER1 + clsLON_TAB_PP
                clsP_T_PRO1 = clsP_T_PER2 + clsLON_TAB_PP
                clsP_T_PRO2 = clsP_T_PRO1 + clsLON_TAB_PP
                clsP_T_NAC = clsP_T_PRO2 + clsLON_TAB_PP
                clsP_T_INTNAC = clsP_T_NAC + clsLON_TAB_PP
                clsP_T_CELU = clsP_T_INTNAC + clsLON_TAB_PP
                clsP_T_NOGEO = clsP_T_CELU + clsLON_TAB_PP
                clsP_T_RALL = clsP_T_NOGEO + clsLON_TAB_PP
                clsP_T_GRUPOS_RALL = clsP_T_RALL + clsLON_TAB_RALL
                clsP_T_ELIMINA_DIG = clsP_T_GRUPOS_RALL + clsNUM_REG_TABLAS_RALL
                clsP_T_AGREGA_DIG = clsP_T_ELIMINA_DIG + clsNUM_REG_TABLAS_RALL
                clsVERSION_NUM = &H701  ' 1793
                clsPOS_BASE3 = clsVERSION_NUM + 47
                clsPOS_BASE4 = 2032
                clsPOS_BASE5 = 0
                clsPOS_BASE6 = 2
                clsPOS_BASE7 = 4
                clsPOS_BASE8 = 6
                clsINICIO_AGENDA_GEN = &H258    '600
                clsINICIO_AGENDA_IND = &H320    '800
                clsNUM_ENTRADAS_AGENDA_IND = 49
                clsNUM_PAGINAS_AGENDA_IND = 19
                clsCOMANDO_CAPTURA = &HC6C
                ' 32 * &H64 is 32 * 100 = 3200. The menu start below is taken from
                ' clsFIN_DUR_MSJ_PREAT rather than from a literal, so changing the duration length
                ' moves the menu and everything chained after it.
                clsINI_PREAT = 32 * &H64    '3200
                clsINI_DUR_MSJ_PREAT = clsINI_PREAT
                clsFIN_DUR_MSJ_PREAT = clsINI_DUR_MSJ_PREAT + 32 '3232

                clsINICIO_MENU_PREAT = clsFIN_DUR_MSJ_PREAT        ' &HCA0 '3232
                clsFIN_MENU_PREAT = clsINICIO_MENU_PREAT + 199   '3431
                clsINICIO_MENU_DEF_PREAT = clsFIN_MENU_PREAT + 1 '3432
                clsFIN_MENU_DEF_PREAT = clsINICIO_MENU_DEF_PREAT + (4 * 11) - 1
                clsINICIO_FAX_PRE = clsFIN_MENU_DEF_PREAT + 1
                clsFIN_FAX_PRE = clsINICIO_FAX_PRE + 1
                clsINICIO_CONF_PRE = clsFIN_FAX_PRE + 1
                clsFIN_CONF_PRE = clsINICIO_CONF_PRE + 5
                ' clsPLACA_ENTSAL &HD98 is 3480. The relay chain then gives 3496, 3896 and 4546,
                ' the literal 4578 follows 32 later, and 4610 and 4642 follow it.
                clsPLACA_ENTSAL = &HD98
                clsINICIO_RELE_MODO = clsPLACA_ENTSAL  '&HD98/3480
                clsINICIO_RELE_FECHA = clsPLACA_ENTSAL + (8 * 2)
                clsINICIO_RELE_DIA = clsINICIO_RELE_FECHA + (clsNPRF * clsLRRF)
                clsINICIO_ENT_RELE = clsINICIO_RELE_DIA + (clsNPDI * clsLRRD)
                clsINICIO_ENT_INT = 4578    '&H11E2
                clsINICIO_ENT_AGENDA = 4610 '&H1202
                clsINICIO_ENT_NUMERO = 4642 '&H1222

                ' The code-name offset is 8001 here, and the next two offsets follow at +8 and +6
                ' (8009 and 8015), matching the declarations. All three lie within this model's
                ' 8127-byte file length.
                pbxSMCodeNameOffset = 8001 'ANU_AVIU_412
                pbxSMSerialNumberOffset = pbxSMCodeNameOffset + 8
                pbxSMFirmwareVersionOffset = pbxSMSerialNumberOffset + 6
                ' Extensiones de los ficheros.
                clsFileExtension = ".412"
                clsFileLength = 8127

                ' Constante para devolver el nombre del programador
                clsProgrammerName = "NXPROG 412"

                ' Constante para devolver el offset del primer byte del FW
                clsPreatFlagOffset = 7

                ' Filtro para abrir y salvar los ficheros.
                clsFileFilter = "Archivos Aviu 4.12 (*.412)|*.412|Todos los archivos (*.*)|*.*"

                ' Valores para las pruebas en bucle
                clsFactoryValue1 = &HFFF
                clsFactoryValue2 = &HFF
                clsFactoryValue3 = &H7FA
                clsFactoryValue4 = &H7C
                clsFactoryValue5 = &HFFF
                clsFactoryValue6 = &HFFF

                ' Nombre completo de la PBX
                clsFullName = s_412

                ' Flag para el manual de ayuda
                clsMenuAIO = False

                clsIPints = 0
                clsIPreals = 0
                pbxStringName = "Aviu 4.12"
                ' Lugar donde busca la versión el programador antiguo
                pbxOffsetVersion = 11
                pbxProgrammerVersion = "01.01.00"
                pbxOffsetPreatMode = 1758
                isCIO = False
            ' This case shares the AVIU_412 addresses from clsDN = 112 up to clsGRUPOS_LU = 125,
            ' but fixes clsALARMAS at 129 instead of deriving it. With clsNUM_GR_LU at 2, the
            ' alarm address therefore stays where AVIU_412 puts it, and clsCAND_INT and the fields
            ' after it step by clsXINT 8.
            Case ID.AVIU_208

                ' Valores de la central Aviu 2.8
                clsCentralName = "Aviu 2.8"
                clsPrimerInterno = 100
                clsXINT = 8
                clsNUM_INTERNOS = 8
                clsNUM_LU = 2
                clsNUM_GR_LU = 2
                clsNUM_GR_AT = 0
                clsNUM_GR_FPI = 0
                clsNUM_VIRTUALES = 50
                clsNUM_ANDROIDES = 0
                clsOFFSET_ANDROID = 0
                clsNUM_LG = 36
                clsNUM_PA = 1
                clsNUM_ANUN = 0

                ' Valores a escribir en el fichero de test
                clsPROG_DESVIOS = &H30
                clsPROG_ESPECIAL1 = &H3C    ' 60
                clsPROG_ESPECIAL2 = &H3D    ' 61
                clsPROG_ESPECIAL3 = &H3E    ' 62
                clsNUM_FLEXIBLE = &H60      'Nº LU
                clsPROG_LU = &H6C           ' Tipo de plan
                clsDN = &H70
                clsHORA_NOCTURNO = clsDN + 1
                clsDATOS_CENTRAL_1 = clsDN + 2
                clsDATOS_CENTRAL_2 = clsDN + 3
                clsDATOS_CENTRAL_3 = clsDN + 8
                clsDATOS_CENTRAL_4 = 3181
                clsNUM_OPERADORA = clsDN + 4
                clsPROGRAMADOR_2 = clsDN + 5
                clsCLAVE_TELEPROG1 = clsDN + 6
                clsCLAVE_TELEPROG2 = clsDN + 7

                clsPRIMER_INTELIGENTE = 4
                clsDATOS_LG = clsDN + 9
                clsGRUPOS_LU = clsDATOS_LG + 4
                clsALARMAS = 129
                clsCAND_INT = clsALARMAS + clsXINT
                clsVIRTUALES = clsCAND_INT + clsXINT
                clsCAND_VIRTUALES = clsVIRTUALES + clsNUM_VIRTUALES
                ' clsP_T_PER1 is 292 here, 8 lower than for AVIU_412, so every table start chained
                ' from it is also 8 lower.
                clsP_T_PER1 = &H124   ' (y tz)292
                clsP_T_PER2 = clsP_T_PER1 + clsLON_TAB_PP
                clsP_T_PRO1 = clsP_T_PER2 + clsLON_TAB_PP
                clsP_T_PRO2 = clsP_T_PRO1 + clsLON_TAB_PP
                clsP_T_NAC = clsP_T_PRO2 + clsLON_TAB_PP
                clsP_T_INTNAC = clsP_T_NAC + clsLON_TAB_PP
                clsP_T_CELU = clsP_T_INTNAC + clsLON_TAB_PP
                clsP_T_NOGEO = clsP_T_CELU + clsLON_TAB_PP
                clsP_T_RALL = clsP_T_NOGEO + clsLON_TAB_PP
                clsP_T_GRUPOS_RALL = clsP_T_RALL + clsLON_TAB_RALL
                clsP_T_ELIMINA_DIG = clsP_T_GRUPOS_RALL + clsNUM_REG_TABLAS_RALL
                clsP_T_AGREGA_DIG = clsP_T_ELIMINA_DIG + clsNUM_REG_TABLAS_RALL
                clsVERSION_NUM = &H701  ' 1793
                clsPOS_BASE3 = clsVERSION_NUM + 47
                clsPOS_BASE4 = 2032
                clsPOS_BASE5 = 0
                clsPOS_BASE6 = 2
                clsPOS_BASE7 = 4
                clsPOS_BASE8 = 6
                clsINICIO_AGENDA_GEN = &H258    '600
                clsINICIO_AGENDA_IND = &H320    '800
                clsNUM_ENTRADAS_AGENDA_IND = 49
                clsNUM_PAGINAS_AGENDA_IND = 13
                clsCOMANDO_CAPTURA = &HC6C
                clsINI_PREAT = 32 * &H64        ' 3200
                clsINI_DUR_MSJ_PREAT = 32 * &H64   ' 3200
                clsFIN_DUR_MSJ_PREAT = clsINI_DUR_MSJ_PREAT + 26 ' 3226
                clsINICIO_MENU_PREAT = &HCA0    ' 3232
                clsFIN_MENU_PREAT = clsINICIO_MENU_PREAT + 199          ' no va
                clsINICIO_MENU_DEF_PREAT = clsFIN_MENU_PREAT + 1    ' no va
                clsFIN_MENU_DEF_PREAT = clsINICIO_MENU_DEF_PREAT + (4 * 11) - 1
                clsINICIO_FAX_PRE = clsFIN_MENU_DEF_PREAT + 1
                clsFIN_FAX_PRE = clsINICIO_FAX_PRE + 1
                clsINICIO_CONF_PRE = clsFIN_FAX_PRE + 1
                clsFIN_CONF_PRE = clsINICIO_CONF_PRE + 5
                clsPLACA_ENTSAL = &H1E00    ' 7680
                clsINICIO_RELE_MODO = clsPLACA_ENTSAL '7680
                clsINICIO_RELE_FECHA = clsPLACA_ENTSAL + 16   ' 200 rele
                clsINICIO_RELE_DIA = clsINICIO_RELE_FECHA + (clsNPRF * clsLRRF)   ' 200 dia
                clsINICIO_ENT_RELE = clsINICIO_RELE_DIA + (clsNPDI * clsLRRD)       ' 46 rele
                clsINICIO_ENT_INT = 8778
                clsINICIO_ENT_AGENDA = 8810
                clsINICIO_ENT_NUMERO = 8842
                ' Extensiones de los ficheros.
                clsFileExtension = ".208"
                ' AVIU_208 shares the 8127 length with AVIU_412 and AVIU_PPT. Unlike those two,
                ' this case leaves the pbxSM offsets unchanged.
                clsFileLength = 8127

                ' Constante para devolver el nombre del programador
                clsProgrammerName = "NXPROG 208"

                ' Constante para devolver el offset del primer byte del FW
                clsPreatFlagOffset = 7

                ' Filtro para abrir y salvar los ficheros.
                clsFileFilter = "Archivos Aviu 2.8 (*.208)|*.208|Todos los archivos (*.*)|*.*"

                ' Valores para las pruebas en bucle
                clsFactoryValue1 = &HFFF
                clsFactoryValue2 = &HFF
                clsFactoryValue3 = &H7FA
                clsFactoryValue4 = &H7C
                clsFactoryValue5 = &HFFF
                clsFactoryValue6 = &HFFF

                ' Nombre completo de la PBX
                clsFullName = s_208

                ' Flag para el manual de ayuda
                clsMenuAIO = False

                clsIPints = 0
                clsIPreals = 0
                pbxStringName = "Aviu 2.8"
                ' Lugar donde busca la versión el programador antiguo
                pbxOffsetVersion = 11
                pbxProgrammerVersion = "01.01.00"
                pbxOffsetPreatMode = 1758
                isCIO = False
            ' This case begins the 65471-byte layout, which SLX_824, CIO_64, CIO_PPT and CIO_160
            ' also use with small differences. Most starts are literals rather than chained
            ' values, the clsDN block sits at 1620, and the PREAT region moves to &H5F00.
            Case ID.TKX_ID

                ' Valores de la central CIO
                clsCentralName = "CIO 144"
                clsPrimerInterno = 100
                ' 100 + 144 gives 244, that is clsPrimerInterno plus this case's clsNUM_INTERNOS.
                clsPrimerInternoIP = 100 + 144
                clsXINT = 144
                clsNUM_INTERNOS = 144
                clsNUM_LU = 18
                clsNUM_GR_LU = 9
                clsNUM_GR_AT = 25
                clsNUM_GR_FPI = 8
                clsNUM_VIRTUALES = 100
                clsNUM_ANDROIDES = 64
                clsOFFSET_ANDROID = 4
                clsNUM_LG = 48
                clsNUM_PA = 4
                clsNUM_ANUN = 0


                ' Valores a escribir en el fichero de test
                clsINICIO_FPI = 4536
                clsPROG_DESVIOS = &H280     ' 640
                clsNUM_DESVIO = &H320       ' 800
                clsPROG_ESPECIAL1 = 960
                clsPROG_ESPECIAL2 = 961
                clsPROG_ESPECIAL3 = 962
                ' 960 + 480 = 1440, so clsNUM_FLEXIBLE depends on clsPROG_ESPECIAL1 being assigned
                ' first.
                clsNUM_FLEXIBLE = clsPROG_ESPECIAL1 + 480 ' 1440
                clsPROG_LU = &H640       ' 1600
                clsDN = 1620
                clsHORA_NOCTURNO = clsDN + 1    ' 1621
                clsDATOS_CENTRAL_1 = clsDN + 2  ' 1622
                clsDATOS_CENTRAL_2 = clsDN + 3  ' 1623
                clsDATOS_CENTRAL_3 = clsDN + 4  ' 1624
                clsDATOS_CENTRAL_4 = clsDN + 5  ' 1625
                clsDATOS_CENTRAL_5 = clsDN + 6  ' 1626
                ' Starting from clsDN = 1620, each setting takes the next address:
                ' clsNUM_OPERADORA 1627, the three hotline fields 1628 to 1630, clsPROGRAMADOR_2
                ' 1631, the two clave fields 1632 and 1633, and clsGRUPOS_LU 1634.
                clsNUM_OPERADORA = clsDN + 7
                clsAUX_HOTLINE1 = clsDN + 8
                clsAUX_HOTLINE2 = clsDN + 9
                clsAUX_HOTLINE3 = clsDN + 10
                clsPROGRAMADOR_2 = clsDN + 11
                clsCLAVE_TELEPROG1 = clsDN + 12
                clsCLAVE_TELEPROG2 = clsDN + 13
                clsGRUPOS_LU = clsDN + 14 ' 1634
                ' 1634 + 20 = 1654, which also equals the declared default.
                clsGRUPOS_ATENCION = clsGRUPOS_LU + 20
                clsDATOS_GRUPOS_LU = 2674
                ' These four starts are literals 160 apart and are not chained through clsXINT, so
                ' changing the counts in this case does not move them.
                clsALARMAS = 2694
                clsCAND_INT = 2854
                clsVIRTUALES = 3014
                clsCAND_VIRTUALES = 3174
                clsPASSWORD_ANDROID = 3494

                ' Starting from 4214, the table starts step by 20 up to clsP_T_RALL at 4374. Then
                ' come clsP_T_GRUPOS_RALL 4414, clsP_T_ELIMINA_DIG 4434 and clsP_T_AGREGA_DIG
                ' 4454, all below clsINICIO_FPI 4536.
                clsP_T_PER1 = 4214
                clsP_T_PER2 = clsP_T_PER1 + clsLON_TAB_PP
                clsP_T_PRO1 = clsP_T_PER2 + clsLON_TAB_PP
                clsP_T_PRO2 = clsP_T_PRO1 + clsLON_TAB_PP
                clsP_T_NAC = clsP_T_PRO2 + clsLON_TAB_PP
                clsP_T_INTNAC = clsP_T_NAC + clsLON_TAB_PP
                clsP_T_CELU = clsP_T_INTNAC + clsLON_TAB_PP
                clsP_T_NOGEO = clsP_T_CELU + clsLON_TAB_PP
                clsP_T_RALL = clsP_T_NOGEO + clsLON_TAB_PP
                clsP_T_GRUPOS_RALL = clsP_T_RALL + clsLON_TAB_RALL
                clsP_T_ELIMINA_DIG = clsP_T_GRUPOS_RALL + clsNUM_REG_TABLAS_RALL
                clsP_T_AGREGA_DIG = clsP_T_ELIMINA_DIG + clsNUM_REG_TABLAS_RALL
                clsPRIMER_INTELIGENTE = 20
                clsDATOS_LG = 3326

                clsDATOS_VOIP = 4134

                ' &H118E is 4494, so the three _LU_A_LU fields chained after it land at 4495, 4496
                ' and 4516.
                clsCOMANDO_CAPTURA = &H118E ' 3 bytes ( 2 Primeros es la lu que hace el acceso, el tercero el codigo)
                clsACCESO_LU_A_LU = clsCOMANDO_CAPTURA + 1 ' 1 byte ( 1 -> Igual LU , 0 -> Distinta lu )
                clsCODIGOS_LU_A_LU = clsACCESO_LU_A_LU + 1
                clsCID_LU_A_LU = clsCODIGOS_LU_A_LU + 20
                clsINI_VM_PORTS = &H6F8     '1784

                clsVERSION_NUM = &H701      '1793
                clsPOS_BASE3 = &H6FC        '1788
                clsPOS_BASE4 = &H7BC        '1980
                clsPOS_BASE5 = 0
                clsPOS_BASE6 = 2
                clsPOS_BASE7 = 4
                clsPOS_BASE8 = 6
                ' The agenda starts move to &H1200 and &H1400 (4608 and 5120), above clsINICIO_FPI
                ' 4536, and clsNUM_ENTRADAS_AGENDA_IND drops to 25.
                clsINICIO_AGENDA_GEN = &H1200 '4608
                clsINICIO_AGENDA_IND = &H1400 '5120
                clsNUM_ENTRADAS_AGENDA_IND = 25
                clsNUM_PAGINAS_AGENDA_IND = &H93 '147
                ' &H5F * &H100 = 95 * 256 = 24320. The duration block is separate, from &H7F00
                ' (32512) to 32563, close to the 32767 limit of the Short fields that hold it.
                clsINI_PREAT = (&H5F * &H100)       ' 24320
                clsINI_DUR_MSJ_PREAT = &H7F00     ' 32512
                clsFIN_DUR_MSJ_PREAT = 32563
                clsINICIO_LU_PREAT = (&H5F * &H100)   ' 24320
                clsFIN_LU_PREAT = clsINICIO_LU_PREAT + 19   ' 24339
                ' clsAUX_PRE takes 24340, the single address between the 20-address LU block
                ' (24320 to 24339) and the menu at &H5F15 (24341).
                clsAUX_PRE = clsFIN_LU_PREAT + 1
                clsINICIO_MENU_PREAT = &H5F15 '24341
                clsFIN_MENU_PREAT = clsINICIO_MENU_PREAT + 399 '24740
                clsINICIO_MENU_DEF_PREAT = clsFIN_MENU_PREAT + 1
                ' The menu ends at 24740, so the rest chains as default menu 24741 to 24828, fax
                ' 24829 to 24832, conf 24833 to 24844, and the announcer fields at 24845 and
                ' 24846.
                clsFIN_MENU_DEF_PREAT = clsINICIO_MENU_DEF_PREAT + (8 * 11) - 1
                clsINICIO_FAX_PRE = clsFIN_MENU_DEF_PREAT + 1
                clsFIN_FAX_PRE = clsINICIO_FAX_PRE + 3
                clsINICIO_CONF_PRE = clsFIN_FAX_PRE + 1
                clsFIN_CONF_PRE = clsINICIO_CONF_PRE + 11
                clsCONFIG_ANUNCIADOR = clsFIN_CONF_PRE + 1
                clsDUR_MSJ_ANUNCIADOR = clsCONFIG_ANUNCIADOR + 1
                clsPLACA_ENTSAL = &H5800
                ' The relay starts here are hex literals, but they equal the chained values of the
                ' TEKNA case: &H5810 = 22544, &H59A0 = 22944 and &H5C2A = 23594.
                clsINICIO_RELE_MODO = &H5800
                clsINICIO_RELE_FECHA = &H5810
                clsINICIO_RELE_DIA = &H59A0
                clsINICIO_ENT_RELE = &H5C2A
                clsINICIO_ENT_INT = &H5C4A  '23626
                clsINICIO_ENT_AGENDA = &H5C6A   '23658
                clsINICIO_ENT_NUMERO = &H5C8A '23690
                ' &H63E0 is 25568, moved up from the declared 7961.
                clsPREAT_MODE = &H63E0 ' 7 bytes

                ' 65345 is beyond the Short range, which is why the SM offsets are Integer. The
                ' serial and firmware offsets follow at 65353 and 65359, below clsFileLength
                ' 65471.
                pbxSMCodeNameOffset = 65345 'ANU_CIO
                pbxSMSerialNumberOffset = pbxSMCodeNameOffset + 8
                pbxSMFirmwareVersionOffset = pbxSMSerialNumberOffset + 6
                ' Extensiones de los ficheros.
                clsFileExtension = ".cio"
                clsFileLength = 65471

                ' Constante para devolver el nombre del programador
                clsProgrammerName = "NXPROG CIO"

                ' Constante para devolver el offset del primer byte del FW
                clsPreatFlagOffset = 7

                ' Filtro para abrir y salvar los ficheros.
                clsFileFilter = "Archivos CIO (*.cio)|*.cio|Todos los archivos (*.*)|*.*"

                ' Valores para las pruebas en bucle
                clsFactoryValue1 = &H3FFF
                clsFactoryValue2 = &HFFF
                clsFactoryValue3 = &HFFA
                clsFactoryValue4 = &H3FF
                clsFactoryValue5 = &H3FFF
                clsFactoryValue6 = &H3FFF

                ' Nombre completo de la PBX
                clsFullName = s_tkx

                ' Flag para el manual de ayuda
                clsMenuAIO = False
                clsIPints = 16   ' en la posicion 0 del BBDD de cada grupo hay una entrada por cada interno
                clsIPreals = 12
                pbxStringName = "CIO 144"
                ' Lugar donde busca la versión el programador antiguo
                pbxOffsetVersion = 11
                pbxProgrammerVersion = "02.06.00"
                pbxOffsetPreatMode = 1758
                ' isCIO is True for TKX_ID, CIO_64, CIO_PPT and CIO_160 and False in every other
                ' case, including SLX_824, whose layout otherwise follows TKX_ID.
                isCIO = True

            ' This case uses the same addresses as TKX_ID. It differs in the counts
            ' (clsNUM_INTERNOS 24, clsNUM_LU 10, clsNUM_GR_LU 8, clsNUM_VIRTUALES 50,
            ' clsNUM_ANDROIDES 12 with clsOFFSET_ANDROID 12), in clsPrimerInternoIP 124, in the
            ' names and file extension, and in isCIO False.
            Case ID.SLX_824
                ' Valores de la central SLX
                clsCentralName = "SLX 24"
                clsPrimerInterno = 100
                clsPrimerInternoIP = 100 + 24
                clsXINT = 24
                clsNUM_INTERNOS = 24
                clsNUM_LU = 10
                clsNUM_GR_LU = 8
                clsNUM_GR_AT = 25
                clsNUM_GR_FPI = 8
                clsNUM_VIRTUALES = 50
                clsNUM_ANDROIDES = 12
                clsOFFSET_ANDROID = 12
                clsNUM_LG = 36
                clsNUM_PA = 2
                clsNUM_ANUN = 0


                ' Valores a escribir en el fichero de test
                clsINICIO_FPI = 4536
                clsPROG_DESVIOS = &H280  ' 640
                clsNUM_DESVIO = &H320
                clsPROG_ESPECIAL1 = 960
                clsPROG_ESPECIAL2 = 961
                clsPROG_ESPECIAL3 = 962
                clsNUM_FLEXIBLE = clsPROG_ESPECIAL1 + 480
                clsPROG_LU = 1600
                clsDN = 1620
                clsHORA_NOCTURNO = clsDN + 1
                clsDATOS_CENTRAL_1 = clsDN + 2
                clsDATOS_CENTRAL_2 = clsDN + 3
                clsDATOS_CENTRAL_3 = clsDN + 4
                clsDATOS_CENTRAL_4 = clsDN + 5 '1625
                clsDATOS_CENTRAL_5 = clsDN + 6 '1626
                clsNUM_OPERADORA = clsDN + 7
                clsAUX_HOTLINE1 = clsDN + 8
                clsAUX_HOTLINE2 = clsDN + 9
                clsAUX_HOTLINE3 = clsDN + 10
                clsPROGRAMADOR_2 = clsDN + 11
                clsCLAVE_TELEPROG1 = clsDN + 12
                clsCLAVE_TELEPROG2 = clsDN + 13
                clsGRUPOS_LU = clsDN + 14 ' 1634
                clsGRUPOS_ATENCION = clsGRUPOS_LU + 20
                clsDATOS_GRUPOS_LU = 2674
                clsALARMAS = 2694
                clsCAND_INT = 2854
                clsVIRTUALES = 3014
                clsCAND_VIRTUALES = 3174
                clsPASSWORD_ANDROID = 3494

                clsP_T_PER1 = 4214
                clsP_T_PER2 = clsP_T_PER1 + clsLON_TAB_PP
                clsP_T_PRO1 = clsP_T_PER2 + clsLON_TAB_PP
                clsP_T_PRO2 = clsP_T_PRO1 + clsLON_TAB_PP
                clsP_T_NAC = clsP_T_PRO2 + clsLON_TAB_PP
                clsP_T_INTNAC = clsP_T_NAC + clsLON_TAB_PP
                clsP_T_CELU = clsP_T_INTNAC + clsLON_TAB_PP
                clsP_T_NOGEO = clsP_T_CELU + clsLON_TAB_PP
                clsP_T_RALL = clsP_T_NOGEO + clsLON_TAB_PP
                clsP_T_GRUPOS_RALL = clsP_T_RALL + clsLON_TAB_RALL
                clsP_T_ELIMINA_DIG = clsP_T_GRUPOS_RALL + clsNUM_REG_TABLAS_RALL
                clsP_T_AGREGA_DIG = clsP_T_ELIMINA_DIG + clsNUM_REG_TABLAS_RALL
                clsPRIMER_INTELIGENTE = 20
                clsDATOS_LG = 3326

                clsDATOS_VOIP = 4134

                clsCOMANDO_CAPTURA = &H118E ' 3 bytes ( 2 Primeros es la lu que hace el acceso, el tercero el codigo)
                clsACCESO_LU_A_LU = clsCOMANDO_CAPTURA + 1
                clsCODIGOS_LU_A_LU = clsACCESO_LU_A_LU + 1
                ' (4 * 5) is 20, the same offset the other 65471-byte cases write as a plain 20.
                clsCID_LU_A_LU = clsCODIGOS_LU_A_LU + (4 * 5) ' 20 bytes
                clsINI_VM_PORTS = &H6F8     '1784

                clsVERSION_NUM = &H701      '1793
                clsPOS_BASE3 = &H6FC        '1788
                clsPOS_BASE4 = &H7BC        '1980
                clsPOS_BASE5 = 0
                clsPOS_BASE6 = 2
                clsPOS_BASE7 = 4
                clsPOS_BASE8 = 6
                clsINICIO_AGENDA_GEN = &H1200 '4608
                clsINICIO_AGENDA_IND = &H1400 '5120
                clsNUM_ENTRADAS_AGENDA_IND = 25
                clsNUM_PAGINAS_AGENDA_IND = &H93 '147
                clsINI_PREAT = (&H5F * &H100)       ' 24320
                clsINI_DUR_MSJ_PREAT = &H7F00     ' 32512
                clsFIN_DUR_MSJ_PREAT = 32563
                clsINICIO_LU_PREAT = (&H5F * &H100)   ' 24320
                clsFIN_LU_PREAT = clsINICIO_LU_PREAT + 19   ' 24339
                clsAUX_PRE = clsFIN_LU_PREAT + 1
                clsINICIO_MENU_PREAT = &H5F15 '24341
                clsFIN_MENU_PREAT = clsINICIO_MENU_PREAT + 399 '24740
                clsINICIO_MENU_DEF_PREAT = clsFIN_MENU_PREAT + 1
                clsFIN_MENU_DEF_PREAT = clsINICIO_MENU_DEF_PREAT + (8 * 11) - 1
                clsINICIO_FAX_PRE = clsFIN_MENU_DEF_PREAT + 1
                clsFIN_FAX_PRE = clsINICIO_FAX_PRE + 3
                clsINICIO_CONF_PRE = clsFIN_FAX_PRE + 1
                clsFIN_CONF_PRE = clsINICIO_CONF_PRE + 11
                clsCONFIG_ANUNCIADOR = clsFIN_CONF_PRE + 1
                clsDUR_MSJ_ANUNCIADOR = clsCONFIG_ANUNCIADOR + 1
                clsPLACA_ENTSAL = &H5800
                clsINICIO_RELE_MODO = &H5800
                clsINICIO_RELE_FECHA = &H5810
                clsINICIO_RELE_DIA = &H59A0
                clsINICIO_ENT_RELE = &H5C2A
                clsINICIO_ENT_INT = &H5C4A  '23626
                clsINICIO_ENT_AGENDA = &H5C6A   '23658
                clsINICIO_ENT_NUMERO = &H5C8A '23690
                clsPREAT_MODE = &H63E0 ' 7 bytes

                pbxSMCodeNameOffset = 65345 'ANU_SLX
                pbxSMSerialNumberOffset = pbxSMCodeNameOffset + 8
                pbxSMFirmwareVersionOffset = pbxSMSerialNumberOffset + 6
                ' Extensiones de los ficheros.
                clsFileExtension = ".slx"
                clsFileLength = 65471

                ' Constante para devolver el nombre del programador
                clsProgrammerName = "NXPROG SLX"

                ' Constante para devolver el offset del primer byte del FW
                clsPreatFlagOffset = 7

                ' Filtro para abrir y salvar los ficheros.
                clsFileFilter = "Archivos SLX (*.slx)|*.slx|Todos los archivos (*.*)|*.*"

                ' Valores para las pruebas en bucle
                clsFactoryValue1 = &H3FFF
                clsFactoryValue2 = &HFFF
                clsFactoryValue3 = &HFFA
                clsFactoryValue4 = &H3FF
                clsFactoryValue5 = &H3FFF
                clsFactoryValue6 = &H3FFF

                ' Nombre completo de la PBX
                clsFullName = s_slx

                ' Flag para el manual de ayuda
                clsMenuAIO = False

                clsIPints = 16   ' en la posicion 0 del BBDD de cada grupo hay una entrada por cada interno
                clsIPreals = 12
                pbxStringName = "SLX 24"
                ' Lugar donde busca la versión el programador antiguo
                pbxOffsetVersion = 11
                pbxProgrammerVersion = "02.06.00"
                pbxOffsetPreatMode = 1758
                isCIO = False

            ' This case is identical to TKX_ID apart from clsXINT and clsNUM_INTERNOS (64), the
            ' names and clsFullName. Because the layout uses literals, the smaller count does not
            ' move any address.
            Case ID.CIO_64

                ' Valores de la central CIO
                clsCentralName = "CIO 64"
                clsPrimerInterno = 100
                clsPrimerInternoIP = 100 + 144
                clsXINT = 64
                clsNUM_INTERNOS = 64
                clsNUM_LU = 18
                clsNUM_GR_LU = 9
                clsNUM_GR_AT = 25
                clsNUM_GR_FPI = 8
                clsNUM_VIRTUALES = 100
                clsNUM_ANDROIDES = 64
                clsOFFSET_ANDROID = 4
                clsNUM_LG = 48
                clsNUM_PA = 4
                clsNUM_ANUN = 0


                ' Valores a escribir en el fichero de test
                clsINICIO_FPI = 4536
                clsPROG_DESVIOS = &H280     ' 640
                clsNUM_DESVIO = &H320
                clsPROG_ESPECIAL1 = 960
                clsPROG_ESPECIAL2 = 961
                clsPROG_ESPECIAL3 = 962
                clsNUM_FLEXIBLE = clsPROG_ESPECIAL1 + 480 ' 1440
                clsPROG_LU = 1600
                clsDN = 1620
                clsHORA_NOCTURNO = clsDN + 1    ' 1621
                clsDATOS_CENTRAL_1 = clsDN + 2  ' 1622
                clsDATOS_CENTRAL_2 = clsDN + 3  ' 1623
                clsDATOS_CENTRAL_3 = clsDN + 4  ' 1624
                clsDATOS_CENTRAL_4 = clsDN + 5  ' 1625
                clsDATOS_CENTRAL_5 = clsDN + 6  ' 1626
                clsNUM_OPERADORA = clsDN + 7
                clsAUX_HOTLINE1 = clsDN + 8
                clsAUX_HOTLINE2 = clsDN + 9
                clsAUX_HOTLINE3 = clsDN + 10
                clsPROGRAMADOR_2 = clsDN + 11
                clsCLAVE_TELEPROG1 = clsDN + 12
                clsCLAVE_TELEPROG2 = clsDN + 13
                clsGRUPOS_LU = clsDN + 14 ' 1634
                clsGRUPOS_ATENCION = clsGRUPOS_LU + 20
                clsDATOS_GRUPOS_LU = 2674
                clsALARMAS = 2694
                clsCAND_INT = 2854
                clsVIRTUALES = 3014
                clsCAND_VIRTUALES = 3174
                clsPASSWORD_ANDROID = 3494

                clsP_T_PER1 = 4214
                clsP_T_PER2 = clsP_T_PER1 + clsLON_TAB_PP
                clsP_T_PRO1 = clsP_T_PER2 + clsLON_TAB_PP
                clsP_T_PRO2 = clsP_T_PRO1 + clsLON_TAB_PP
                clsP_T_NAC = clsP_T_PRO2 + clsLON_TAB_PP
                clsP_T_INTNAC = clsP_T_NAC + clsLON_TAB_PP
                clsP_T_CELU = clsP_T_INTNAC + clsLON_TAB_PP
                clsP_T_NOGEO = clsP_T_CELU + clsLON_TAB_PP
                clsP_T_RALL = clsP_T_NOGEO + clsLON_TAB_PP
                clsP_T_GRUPOS_RALL = clsP_T_RALL + clsLON_TAB_RALL
                clsP_T_ELIMINA_DIG = clsP_T_GRUPOS_RALL + clsNUM_REG_TABLAS_RALL
                clsP_T_AGREGA_DIG = clsP_T_ELIMINA_DIG + clsNUM_REG_TABLAS_RALL
                clsPRIMER_INTELIGENTE = 20
                clsDATOS_LG = 3326

                clsDATOS_VOIP = 4134

                clsCOMANDO_CAPTURA = &H118E ' 3 bytes ( 2 Primeros es la lu que hace el acceso, el tercero el codigo)
                clsACCESO_LU_A_LU = clsCOMANDO_CAPTURA + 1 ' 1 byte ( 1 -> Igual LU , 0 -> Distinta lu )
                clsCODIGOS_LU_A_LU = clsACCESO_LU_A_LU + 1
                clsCID_LU_A_LU = clsCODIGOS_LU_A_LU + 20
                clsINI_VM_PORTS = &H6F8     '1784

                clsVERSION_NUM = &H701      '1793
                clsPOS_BASE3 = &H6FC        '1788
                clsPOS_BASE4 = &H7BC        '1980
                clsPOS_BASE5 = 0
                clsPOS_BASE6 = 2
                clsPOS_BASE7 = 4
                clsPOS_BASE8 = 6
                clsINICIO_AGENDA_GEN = &H1200 '4608
                clsINICIO_AGENDA_IND = &H1400 '5120
                clsNUM_ENTRADAS_AGENDA_IND = 25
                clsNUM_PAGINAS_AGENDA_IND = &H93 '147
                clsINI_PREAT = (&H5F * &H100)       ' 24320
                clsINI_DUR_MSJ_PREAT = &H7F00     ' 32512
                clsFIN_DUR_MSJ_PREAT = 32563
                clsINICIO_LU_PREAT = (&H5F * &H100)   ' 24320
                clsFIN_LU_PREAT = clsINICIO_LU_PREAT + 19   ' 24339
                clsAUX_PRE = clsFIN_LU_PREAT + 1
                clsINICIO_MENU_PREAT = &H5F15 '24341
                clsFIN_MENU_PREAT = clsINICIO_MENU_PREAT + 399 '24740
                clsINICIO_MENU_DEF_PREAT = clsFIN_MENU_PREAT + 1
                clsFIN_MENU_DEF_PREAT = clsINICIO_MENU_DEF_PREAT + (8 * 11) - 1
                clsINICIO_FAX_PRE = clsFIN_MENU_DEF_PREAT + 1
                clsFIN_FAX_PRE = clsINICIO_FAX_PRE + 3
                clsINICIO_CONF_PRE = clsFIN_FAX_PRE + 1
                clsFIN_CONF_PRE = clsINICIO_CONF_PRE + 11
                clsCONFIG_ANUNCIADOR = clsFIN_CONF_PRE + 1
                clsDUR_MSJ_ANUNCIADOR = clsCONFIG_ANUNCIADOR + 1
                clsPLACA_ENTSAL = &H5800
                clsINICIO_RELE_MODO = &H5800
                clsINICIO_RELE_FECHA = &H5810
                clsINICIO_RELE_DIA = &H59A0
                clsINICIO_ENT_RELE = &H5C2A
                clsINICIO_ENT_INT = &H5C4A  '23626
                clsINICIO_ENT_AGENDA = &H5C6A  '23658
                clsINICIO_ENT_NUMERO = &H5C8A '23690
                clsPREAT_MODE = &H63E0 ' 7 bytes

                pbxSMCodeNameOffset = 65345 'ANU_CIO
                pbxSMSerialNumberOffset = pbxSMCodeNameOffset + 8
                pbxSMFirmwareVersionOffset = pbxSMSerialNumberOffset + 6
                ' Extensiones de los ficheros.
                clsFileExtension = ".cio"
                clsFileLength = 65471

                ' Constante para devolver el nombre del programador
                clsProgrammerName = "NXPROG CIO"

                ' Constante para devolver el offset del primer byte del FW
                clsPreatFlagOffset = 7

                ' Filtro para abrir y salvar los ficheros.
                clsFileFilter = "Archivos CIO (*.cio)|*.cio|Todos los archivos (*.*)|*.*"

                ' Valores para las pruebas en bucle
                clsFactoryValue1 = &H3FFF
                clsFactoryValue2 = &HFFF
                clsFactoryValue3 = &HFFA
                clsFactoryValue4 = &H3FF
                clsFactoryValue5 = &H3FFF
                clsFactoryValue6 = &H3FFF

                ' Nombre completo de la PBX
                clsFullName = s_c64

                ' Flag para el manual de ayuda
                clsMenuAIO = False

                clsIPints = 16   ' en la posicion 0 del BBDD de cada grupo hay una entrada por cada interno
                clsIPreals = 12
                pbxStringName = "CIO 64"
                ' Lugar donde busca la versión el programador antiguo
                pbxOffsetVersion = 11
                pbxProgrammerVersion = "02.06.00"
                pbxOffsetPreatMode = 1758
                isCIO = True

            ' This case follows the TKX_ID addresses but sets the pulsador fields and uses
            ' clsDATOS_LG 3334 instead of 3326. It assigns none of clsPrimerInternoIP,
            ' clsDATOS_VOIP or clsPASSWORD_ANDROID, which keep earlier values.
            Case ID.CIO_PPT

                ' Valores de la central Passport CIO
                clsCentralName = "Passport CIO"
                clsPrimerInterno = 100
                clsXINT = 144
                clsNUM_INTERNOS = 144
                clsNUM_LU = 4   ' Pueden estar a 0
                clsNUM_GR_LU = 4   ' Pueden estar a 0
                clsNUM_GR_AT = 25
                clsNUM_GR_FPI = 8
                clsNUM_VIRTUALES = 100
                clsNUM_ANDROIDES = 0
                clsOFFSET_ANDROID = 0
                clsNUM_LG = 48
                clsNUM_PA = 0
                clsNUM_ANUN = 0


                ' Valores a escribir en el fichero de test
                clsNUM_ENTRADAS_PULSADORES = 48
                clsNUM_GR_PULS = 6 ' 0.15
                clsINICIO_PULSADORES = &H5280  ' 21120
                clsINICIO_FPI = 4536
                clsPROG_DESVIOS = &H280     ' No hay programacion de grupos atencion
                clsNUM_DESVIO = &H320
                clsPROG_ESPECIAL1 = 960
                clsPROG_ESPECIAL2 = 961
                clsPROG_ESPECIAL3 = 962
                clsNUM_FLEXIBLE = clsPROG_ESPECIAL1 + 480
                clsPROG_LU = 1600            ' LU condicionales
                clsDN = 1620                            ' 1620
                clsHORA_NOCTURNO = clsDN + 1            ' 1621
                clsDATOS_CENTRAL_1 = clsDN + 2          ' 1622
                clsDATOS_CENTRAL_2 = clsDN + 3          ' 1623
                clsDATOS_CENTRAL_3 = clsDN + 4          ' 1624
                clsDATOS_CENTRAL_4 = clsDN + 5          ' 1625
                clsDATOS_CENTRAL_5 = clsDN + 6          ' 1626
                clsNUM_OPERADORA = clsDN + 7            ' 1627
                clsAUX_HOTLINE1 = clsDN + 8             ' 1628
                clsAUX_HOTLINE2 = clsDN + 9             ' 1629
                clsAUX_HOTLINE3 = clsDN + 10
                clsPROGRAMADOR_2 = clsDN + 11           ' 1631
                clsCLAVE_TELEPROG1 = clsDN + 12         ' 1632
                clsCLAVE_TELEPROG2 = clsDN + 13         ' 1633
                clsGRUPOS_LU = clsDN + 14               ' 1634
                clsGRUPOS_ATENCION = clsGRUPOS_LU + 20  ' 1654
                clsDATOS_GRUPOS_LU = 2674
                clsALARMAS = 2694
                clsCAND_INT = 2854
                clsVIRTUALES = 3014
                clsCAND_VIRTUALES = 3174

                clsP_T_PER1 = 4214
                clsP_T_PER2 = clsP_T_PER1 + clsLON_TAB_PP
                clsP_T_PRO1 = clsP_T_PER2 + clsLON_TAB_PP
                clsP_T_PRO2 = clsP_T_PRO1 + clsLON_TAB_PP
                clsP_T_NAC = clsP_T_PRO2 + clsLON_TAB_PP
                clsP_T_INTNAC = clsP_T_NAC + clsLON_TAB_PP
                clsP_T_CELU = clsP_T_INTNAC + clsLON_TAB_PP
                clsP_T_NOGEO = clsP_T_CELU + clsLON_TAB_PP
                clsP_T_RALL = clsP_T_NOGEO + clsLON_TAB_PP
                clsP_T_GRUPOS_RALL = clsP_T_RALL + clsLON_TAB_RALL
                clsP_T_ELIMINA_DIG = clsP_T_GRUPOS_RALL + clsNUM_REG_TABLAS_RALL
                clsP_T_AGREGA_DIG = clsP_T_ELIMINA_DIG + clsNUM_REG_TABLAS_RALL

                clsPRIMER_INTELIGENTE = 20
                clsDATOS_LG = 3334
                clsCOMANDO_CAPTURA = &H118E ' 3 bytes ( 2 Primeros es la lu que hace el acceso, el tercero el codigo)
                clsACCESO_LU_A_LU = clsCOMANDO_CAPTURA + 1 ' 1 byte ( 1 -> Igual LU , 0 -> Distinta lu )
                clsCODIGOS_LU_A_LU = clsACCESO_LU_A_LU + 1
                clsCID_LU_A_LU = clsCODIGOS_LU_A_LU + 20
                clsINI_VM_PORTS = &H6F8     '1784

                clsVERSION_NUM = &H701      '1793
                clsPOS_BASE3 = &H6FC        '1788
                clsPOS_BASE4 = &H7BC        '1980
                clsPOS_BASE5 = 0
                clsPOS_BASE6 = 2
                clsPOS_BASE7 = 4
                clsPOS_BASE8 = 6
                clsINICIO_AGENDA_GEN = &H1200 '4608
                clsINICIO_AGENDA_IND = &H1400 '5120
                clsNUM_ENTRADAS_AGENDA_IND = 25
                clsNUM_PAGINAS_AGENDA_IND = &H93 '147
                clsINI_PREAT = (&H5F * &H100)       ' 24320
                clsINI_DUR_MSJ_PREAT = &H7F00     ' 32512
                clsFIN_DUR_MSJ_PREAT = 32563
                clsINICIO_LU_PREAT = (&H5F * &H100)   ' 24320
                clsFIN_LU_PREAT = clsINICIO_LU_PREAT + 19   ' 24339
                clsAUX_PRE = clsFIN_LU_PREAT + 1
                clsINICIO_MENU_PREAT = &H5F15 '24341
                clsFIN_MENU_PREAT = clsINICIO_MENU_PREAT + 399 '24740
                clsINICIO_MENU_DEF_PREAT = clsFIN_MENU_PREAT + 1
                clsFIN_MENU_DEF_PREAT = clsINICIO_MENU_DEF_PREAT + (8 * 11) - 1
                clsINICIO_FAX_PRE = clsFIN_MENU_DEF_PREAT + 1
                clsFIN_FAX_PRE = clsINICIO_FAX_PRE + 3
                clsINICIO_CONF_PRE = clsFIN_FAX_PRE + 1
                clsFIN_CONF_PRE = clsINICIO_CONF_PRE + 11
                clsCONFIG_ANUNCIADOR = clsFIN_CONF_PRE + 1
                clsDUR_MSJ_ANUNCIADOR = clsCONFIG_ANUNCIADOR + 1
                clsPLACA_ENTSAL = &H5800
                clsINICIO_RELE_MODO = &H5800
                clsINICIO_RELE_FECHA = &H5810
                clsINICIO_RELE_DIA = &H59A0
                clsINICIO_ENT_RELE = &H5C2A
                clsINICIO_ENT_INT = &H5C4A  '23626
                clsINICIO_ENT_AGENDA = &H5C6A  '23658
                clsINICIO_ENT_NUMERO = &H5C8A '23690
                clsPREAT_MODE = &H63E0 ' 7 bytes

                pbxSMCodeNameOffset = 65345 'ANU_CPP
                pbxSMSerialNumberOffset = pbxSMCodeNameOffset + 8
                pbxSMFirmwareVersionOffset = pbxSMSerialNumberOffset + 6
                ' Extensiones de los ficheros.
                clsFileExtension = ".cpp"
                clsFileLength = 65471

                ' Constante para devolver el nombre del programador
                clsProgrammerName = "NXPROG CPP"

                ' Constante para devolver el offset del primer byte del FW
                clsPreatFlagOffset = 7

                ' Filtro para abrir y salvar los ficheros.
                clsFileFilter = "Archivos CPP (*.cpp)|*.cpp|Todos los archivos (*.*)|*.*"

                ' Valores para las pruebas en bucle
                clsFactoryValue1 = &H3FFF
                clsFactoryValue2 = &HFFF
                clsFactoryValue3 = &HFFA
                clsFactoryValue4 = &H3FF
                clsFactoryValue5 = &H3FFF
                clsFactoryValue6 = &H3FFF

                ' Nombre completo de la PBX
                clsFullName = s_cpp

                ' Flag para el manual de ayuda
                clsMenuAIO = False

                ' clsIPints stays 0 here even though isCIO is True, and ipAllowed also returns
                ' False for CIO_PPT.
                clsIPints = 0
                clsIPreals = 0
                pbxStringName = "Passport CIO"
                ' Lugar donde busca la versión el programador antiguo
                pbxOffsetVersion = 11
                pbxProgrammerVersion = "02.06.00"
                pbxOffsetPreatMode = 1758
                isCIO = True

            ' This case uses the AVIU_412 scheme: clsDN 112, clsP_T_PER1 300, PREAT from 3200,
            ' clsPLACA_ENTSAL 3480 and SM offsets from 8001. With clsNUM_GR_LU 2 the chain gives
            ' clsGRUPOS_LU 125, clsALARMAS 127, clsCAND_INT 139, clsVIRTUALES 151 and
            ' clsCAND_VIRTUALES 201. The pulsador entries sit at 3600 and clsINICIO_FPI at 3700.
            Case ID.AVIU_PPT

                ' Valores de la central Passport 12
                clsCentralName = "Passport 12"
                clsPrimerInterno = 100
                clsXINT = 12
                clsNUM_INTERNOS = 12
                clsNUM_LU = 2
                clsNUM_GR_LU = 2
                clsNUM_GR_AT = 0
                clsNUM_GR_FPI = 4
                clsNUM_VIRTUALES = 50
                clsNUM_ANDROIDES = 0
                clsOFFSET_ANDROID = 0
                clsNUM_LG = 36
                clsNUM_PA = 0
                clsNUM_ANUN = 0

                ' Valores a escribir en el fichero de test
                clsNUM_ENTRADAS_PULSADORES = 24
                clsNUM_GR_PULS = 2
                clsINICIO_PULSADORES = &HE10 ' 3600
                clsINICIO_FPI = &HE74 ' 3700
                clsPROG_DESVIOS = &H30
                clsPROG_ESPECIAL1 = &H3C ' 60
                clsPROG_ESPECIAL2 = &H3D ' 61
                clsPROG_ESPECIAL3 = &H3E ' 62
                clsNUM_FLEXIBLE = &H60 'Nº LU
                clsPROG_LU = &H6C   ' Tipo de plan
                clsDN = &H70
                clsHORA_NOCTURNO = clsDN + 1
                clsDATOS_CENTRAL_1 = clsDN + 2
                clsDATOS_CENTRAL_2 = clsDN + 3
                clsDATOS_CENTRAL_3 = clsDN + 8
                clsNUM_OPERADORA = clsDN + 4
                clsPROGRAMADOR_2 = clsDN + 5
                clsCLAVE_TELEPROG1 = clsDN + 6
                clsCLAVE_TELEPROG2 = clsDN + 7

                clsPRIMER_INTELIGENTE = 6
                clsDATOS_LG = clsDN + 9                                 ' +1 byte de LG
                clsGRUPOS_LU = clsDATOS_LG + 4                          ' +2 byte de Grupo de atencion / Sentinel pass
                clsALARMAS = clsGRUPOS_LU + clsNUM_GR_LU
                clsCAND_INT = clsALARMAS + clsXINT
                clsVIRTUALES = clsCAND_INT + clsXINT
                clsCAND_VIRTUALES = clsVIRTUALES + clsNUM_VIRTUALES
                clsP_T_PER1 = &H12C  ' 300
                clsP_T_PER2 = clsP_T_PER1 + clsLON_TAB_PP
                clsP_T_PRO1 = clsP_T_PER2 + clsLON_TAB_PP
                clsP_T_PRO2 = clsP_T_PRO1 + clsLON_TAB_PP
                clsP_T_NAC = clsP_T_PRO2 + clsLON_TAB_PP
                clsP_T_INTNAC = clsP_T_NAC + clsLON_TAB_PP
                clsP_T_CELU = clsP_T_INTNAC + clsLON_TAB_PP
                clsP_T_NOGEO = clsP_T_CELU + clsLON_TAB_PP
                clsP_T_RALL = clsP_T_NOGEO + clsLON_TAB_PP
                clsP_T_GRUPOS_RALL = clsP_T_RALL + clsLON_TAB_RALL
                clsP_T_ELIMINA_DIG = clsP_T_GRUPOS_RALL + clsNUM_REG_TABLAS_RALL
                clsP_T_AGREGA_DIG = clsP_T_ELIMINA_DIG + clsNUM_REG_TABLAS_RALL
                ' Planes de teclas redefinibles

                clsVERSION_NUM = &H701  ' 1793
                clsPOS_BASE3 = clsVERSION_NUM + 47
                clsPOS_BASE4 = 2032
                clsPOS_BASE5 = 0
                clsPOS_BASE6 = 2
                clsPOS_BASE7 = 4
                clsPOS_BASE8 = 6

                clsINICIO_AGENDA_GEN = &H258    '600
                clsINICIO_AGENDA_IND = &H320    '800
                clsNUM_ENTRADAS_AGENDA_IND = 49
                clsNUM_PAGINAS_AGENDA_IND = 19
                clsCOMANDO_CAPTURA = &HC6C
                clsINI_PREAT = 32 * &H64        ' 3200
                clsINI_DUR_MSJ_PREAT = clsINI_PREAT
                clsFIN_DUR_MSJ_PREAT = clsINI_DUR_MSJ_PREAT + 32  ' 3232
                clsINICIO_MENU_PREAT = clsFIN_DUR_MSJ_PREAT   ' &HCA0 '3232
                clsFIN_MENU_PREAT = clsINICIO_MENU_PREAT + 199   '3431
                clsINICIO_MENU_DEF_PREAT = clsFIN_MENU_PREAT + 1 '3432
                clsFIN_MENU_DEF_PREAT = clsINICIO_MENU_DEF_PREAT + (4 * 11) - 1
                clsINICIO_FAX_PRE = clsFIN_MENU_DEF_PREAT + 1
                clsFIN_FAX_PRE = clsINICIO_FAX_PRE + 1
                clsINICIO_CONF_PRE = clsFIN_FAX_PRE + 1
                clsFIN_CONF_PRE = clsINICIO_CONF_PRE + 5
                clsPLACA_ENTSAL = &HD98
                clsINICIO_RELE_MODO = clsPLACA_ENTSAL   ' No hay rele de modo, en clsPlaca_EntSal esta el de lu condicional
                clsINICIO_RELE_FECHA = clsPLACA_ENTSAL + (8 * 2) ' 16 condicionales (2 bytes)
                clsINICIO_RELE_DIA = clsINICIO_RELE_FECHA + (clsNPRF * clsLRRF) '3896
                clsINICIO_ENT_RELE = clsINICIO_RELE_DIA + (clsNPDI * clsLRRD)   '4546
                clsINICIO_ENT_INT = 4578    '&H11E2
                clsINICIO_ENT_AGENDA = 4610 '&H1202
                clsINICIO_ENT_NUMERO = 4642 '&H1222

                pbxSMCodeNameOffset = 8001
                pbxSMSerialNumberOffset = pbxSMCodeNameOffset + 8
                pbxSMFirmwareVersionOffset = pbxSMSerialNumberOffset + 6
                ' Extensiones de los ficheros.
                clsFileExtension = ".app"
                clsFileLength = 8127

                ' Constante para devolver el nombre del programador
                clsProgrammerName = "NXPROG APP"

                ' Constante para devolver el offset del primer byte del FW
                clsPreatFlagOffset = 7

                ' Filtro para abrir y salvar los ficheros.
                clsFileFilter = "Archivos Passport 12 (*.app)|*.app|Todos los archivos (*.*)|*.*"

                ' Valores para las pruebas en bucle
                clsFactoryValue1 = &HFFF
                clsFactoryValue2 = &HFF
                clsFactoryValue3 = &H7FA
                clsFactoryValue4 = &H7C
                clsFactoryValue5 = &HFFF
                clsFactoryValue6 = &HFFF

                ' Nombre completo de la PBX
                clsFullName = s_app

                ' Flag para el manual de ayuda
                clsMenuAIO = False

                clsIPints = 0
                clsIPreals = 0
                pbxStringName = "Passport 12"
                ' Lugar donde busca la versión el programador antiguo
                pbxOffsetVersion = 11
                pbxProgrammerVersion = "01.01.00"
                pbxOffsetPreatMode = 1758
                isCIO = False

            ' This case uses the same addresses as TKX_ID, with clsXINT and clsNUM_INTERNOS set to
            ' 160. It does not assign clsPrimerInternoIP, and its clsIPints of 0 agrees with
            ' ipAllowed, which returns False for this id.
            Case ID.CIO_160

                ' Valores de la central CIO 160
                clsCentralName = "CIO 160"
                clsPrimerInterno = 100
                clsXINT = 160
                clsNUM_INTERNOS = 160
                clsNUM_LU = 18
                clsNUM_GR_LU = 9
                clsNUM_GR_AT = 25
                clsNUM_GR_FPI = 8
                clsNUM_VIRTUALES = 100
                clsNUM_ANDROIDES = 64
                clsOFFSET_ANDROID = 4
                clsNUM_LG = 48
                clsNUM_PA = 4
                clsNUM_ANUN = 0


                ' Valores a escribir en el fichero de test
                clsINICIO_FPI = 4536
                clsPROG_DESVIOS = &H280     ' 640
                clsNUM_DESVIO = &H320       ' 800
                clsPROG_ESPECIAL1 = 960
                clsPROG_ESPECIAL2 = 961
                clsPROG_ESPECIAL3 = 962
                clsNUM_FLEXIBLE = clsPROG_ESPECIAL1 + 480 ' 1440
                clsPROG_LU = &H640       ' 1600
                clsDN = 1620
                clsHORA_NOCTURNO = clsDN + 1    ' 1621
                clsDATOS_CENTRAL_1 = clsDN + 2  ' 1622
                clsDATOS_CENTRAL_2 = clsDN + 3  ' 1623 ' PPT (Traspaso directo)
                clsDATOS_CENTRAL_3 = clsDN + 4  ' 1624 ' PPT (CTB Disponible fuera de hora)
                clsDATOS_CENTRAL_4 = clsDN + 5  ' 1625
                clsDATOS_CENTRAL_5 = clsDN + 6  ' 1626
                clsNUM_OPERADORA = clsDN + 7
                clsAUX_HOTLINE1 = clsDN + 8
                clsAUX_HOTLINE2 = clsDN + 9
                clsAUX_HOTLINE3 = clsDN + 10
                clsPROGRAMADOR_2 = clsDN + 11
                clsCLAVE_TELEPROG1 = clsDN + 12
                clsCLAVE_TELEPROG2 = clsDN + 13
                clsGRUPOS_LU = clsDN + 14           ' 1634
                clsGRUPOS_ATENCION = clsGRUPOS_LU + 20  ' 1654
                clsDATOS_GRUPOS_LU = 2674
                clsALARMAS = 2694
                clsCAND_INT = 2854
                clsVIRTUALES = 3014
                clsCAND_VIRTUALES = 3174

                clsPASSWORD_ANDROID = 3494

                clsP_T_PER1 = 4214
                clsP_T_PER2 = clsP_T_PER1 + clsLON_TAB_PP
                clsP_T_PRO1 = clsP_T_PER2 + clsLON_TAB_PP
                clsP_T_PRO2 = clsP_T_PRO1 + clsLON_TAB_PP
                clsP_T_NAC = clsP_T_PRO2 + clsLON_TAB_PP
                clsP_T_INTNAC = clsP_T_NAC + clsLON_TAB_PP
                clsP_T_CELU = clsP_T_INTNAC + clsLON_TAB_PP
                clsP_T_NOGEO = clsP_T_CELU + clsLON_TAB_PP
                clsP_T_RALL = clsP_T_NOGEO + clsLON_TAB_PP
                clsP_T_GRUPOS_RALL = clsP_T_RALL + clsLON_TAB_RALL
                clsP_T_ELIMINA_DIG = clsP_T_GRUPOS_RALL + clsNUM_REG_TABLAS_RALL
                clsP_T_AGREGA_DIG = clsP_T_ELIMINA_DIG + clsNUM_REG_TABLAS_RALL

                clsPRIMER_INTELIGENTE = 20
                clsDATOS_LG = 3326

                clsDATOS_VOIP = 4134

                clsCOMANDO_CAPTURA = &H118E ' 3 bytes ( 2 Primeros es la lu que hace el acceso, el tercero el codigo)
                clsACCESO_LU_A_LU = clsCOMANDO_CAPTURA + 1 ' 1 byte ( 1 -> Igual LU , 0 -> Distinta lu )
                clsCODIGOS_LU_A_LU = clsACCESO_LU_A_LU + 1
                clsCID_LU_A_LU = clsCODIGOS_LU_A_LU + 20 ' 4516 -> 0x11A4
                clsINI_VM_PORTS = &H6F8     '1784

                clsVERSION_NUM = &H701      '1793
                clsPOS_BASE3 = &H6FC        '1788
                clsPOS_BASE4 = &H7BC        '1980
                clsPOS_BASE5 = 0
                clsPOS_BASE6 = 2
                clsPOS_BASE7 = 4
                clsPOS_BASE8 = 6
                clsINICIO_AGENDA_GEN = &H1200 '4608
                clsINICIO_AGENDA_IND = &H1400 '5120
                clsNUM_ENTRADAS_AGENDA_IND = 25
                clsNUM_PAGINAS_AGENDA_IND = &H93 '147
                clsINI_PREAT = (&H5F * &H100)       ' 24320
                clsINI_DUR_MSJ_PREAT = &H7F00     ' 32512
                clsFIN_DUR_MSJ_PREAT = 32563
                clsINICIO_LU_PREAT = (&H5F * &H100)   ' 24320
                clsFIN_LU_PREAT = clsINICIO_LU_PREAT + 19   ' 24339
                clsAUX_PRE = clsFIN_LU_PREAT + 1
                clsINICIO_MENU_PREAT = &H5F15 '24341
                clsFIN_MENU_PREAT = clsINICIO_MENU_PREAT + 399 '24740
                clsINICIO_MENU_DEF_PREAT = clsFIN_MENU_PREAT + 1
                clsFIN_MENU_DEF_PREAT = clsINICIO_MENU_DEF_PREAT + (8 * 11) - 1
                clsINICIO_FAX_PRE = clsFIN_MENU_DEF_PREAT + 1
                clsFIN_FAX_PRE = clsINICIO_FAX_PRE + 3
                clsINICIO_CONF_PRE = clsFIN_FAX_PRE + 1
                clsFIN_CONF_PRE = clsINICIO_CONF_PRE + 11
                clsCONFIG_ANUNCIADOR = clsFIN_CONF_PRE + 1
                clsDUR_MSJ_ANUNCIADOR = clsCONFIG_ANUNCIADOR + 1
                clsPLACA_ENTSAL = &H5800
                clsINICIO_RELE_MODO = &H5800
                clsINICIO_RELE_FECHA = &H5810
                clsINICIO_RELE_DIA = &H59A0
                clsINICIO_ENT_RELE = &H5C2A
                clsINICIO_ENT_INT = &H5C4A  '23626
                clsINICIO_ENT_AGENDA = &H5C6A   '23658
                clsINICIO_ENT_NUMERO = &H5C8A '23690
                clsPREAT_MODE = &H63E0 ' 7 bytes

                pbxSMCodeNameOffset = 65345
                pbxSMSerialNumberOffset = pbxSMCodeNameOffset + 8
                pbxSMFirmwareVersionOffset = pbxSMSerialNumberOffset + 6
                ' Extensiones de los ficheros.
                clsFileExtension = ".cio"
                clsFileLength = 65471

                ' Constante para devolver el nombre del programador
                clsProgrammerName = "NXPROG CIO"

                ' Constante para devolver el offset del primer byte del FW
                clsPreatFlagOffset = 7

                ' Filtro para abrir y salvar los ficheros.
                clsFileFilter = "Archivos CIO (*.cio)|*.cio|Todos los archivos (*.*)|*.*"

                ' Valores para las pruebas en bucle
                clsFactoryValue1 = &H3FFF
                clsFactoryValue2 = &HFFF
                clsFactoryValue3 = &HFFA
                clsFactoryValue4 = &H3FF
                clsFactoryValue5 = &H3FFF
                clsFactoryValue6 = &H3FFF

                ' Nombre completo de la PBX
                clsFullName = s_160

                ' Flag para el manual de ayuda
                clsMenuAIO = False
                clsIPints = 0
                clsIPreals = 0
                pbxStringName = "CIO 160"
                ' Lugar donde busca la versión el programador antiguo
                pbxOffsetVersion = 11
                pbxProgrammerVersion = "02.08.00"
                pbxOffsetPreatMode = 1758
                isCIO = True
            ' Reached for 0, -1 and any other id outside the enum. It mostly reuses the TEKNA
            ' layout but sets clsNUM_GR_AT 25, clsPreatFlagOffset 7 and its own programmer name
            ' and filter. It does not assign clsINI_PREAT, so that field keeps the previous
            ' model's value.
            Case Else   ' Cualquier valor no relevante
                ' Valores de la central generica

                clsCentralName = "Callavia_"
                clsPrimerInterno = 100
                clsXINT = 96
                clsNUM_INTERNOS = 96
                clsNUM_LU = 12
                clsNUM_GR_LU = 9
                clsNUM_GR_AT = 25
                clsNUM_GR_FPI = 0
                clsNUM_VIRTUALES = 100
                clsNUM_ANDROIDES = 0
                clsOFFSET_ANDROID = 0
                clsNUM_LG = 48
                clsNUM_PA = 4
                clsNUM_ANUN = 1

                ' Valores a escribir en el fichero de test
                clsPROG_DESVIOS = &H180 + &H0
                clsPROG_ESPECIAL1 = &H1E0 + &H0  ' 480
                clsPROG_ESPECIAL2 = &H1E0 + &H1  ' 481
                clsPROG_ESPECIAL3 = &H1E0 + &H2  ' 482
                clsNUM_FLEXIBLE = &H300 ' 768
                clsPROG_LU = &H360 'Nº LU
                clsDN = &H36C        ' Tipo de plan
                clsHORA_NOCTURNO = &H36C + &H1
                clsDATOS_CENTRAL_1 = &H36C + &H2
                clsDATOS_CENTRAL_2 = &H36C + &H3 ' 879
                clsDATOS_CENTRAL_3 = &H36C + &H4 ' 880
                clsNUM_OPERADORA = &H371
                clsPROGRAMADOR_2 = &H372
                clsCLAVE_TELEPROG1 = &H373    ' 883
                clsCLAVE_TELEPROG2 = &H374
                clsGRUPOS_LU = &H375          ' 885
                clsALARMAS = clsGRUPOS_LU + clsNUM_GR_LU
                clsCAND_INT = clsALARMAS + clsXINT
                clsVIRTUALES = clsCAND_INT + clsXINT
                clsCAND_VIRTUALES = clsVIRTUALES + clsNUM_VIRTUALES
                clsP_T_PER1 = clsCAND_VIRTUALES + clsNUM_VIRTUALES '&H506         '1286
                clsP_T_PER2 = clsP_T_PER1 + clsLON_TAB_PP '&H51A         '1306
                clsP_T_PRO1 = clsP_T_PER2 + clsLON_TAB_PP '&H52E         '1326
                clsP_T_PRO2 = clsP_T_PRO1 + clsLON_TAB_PP '&H542         '1346
                clsP_T_NAC = clsP_T_PRO2 + clsLON_TAB_PP  '&H556         '1366
                clsP_T_INTNAC = clsP_T_NAC + clsLON_TAB_PP ' &H56A       '1386
                clsP_T_CELU = clsP_T_INTNAC + clsLON_TAB_PP '&H57E       '1406
                clsP_T_NOGEO = clsP_T_CELU + clsLON_TAB_PP '&H592        '1426
                clsP_T_RALL = clsP_T_NOGEO + clsLON_TAB_PP  '&H5A6       '1446
                clsP_T_GRUPOS_RALL = clsP_T_RALL + clsLON_TAB_RALL '&H5CE     '1486
                clsP_T_ELIMINA_DIG = clsP_T_GRUPOS_RALL + clsNUM_REG_TABLAS_RALL
                clsP_T_AGREGA_DIG = clsP_T_ELIMINA_DIG + clsNUM_REG_TABLAS_RALL
                clsPRIMER_INTELIGENTE = 20
                clsDATOS_LG = 1566
                clsINI_VM_PORTS = &H6F8     '1784

                clsVERSION_NUM = &H701      '1793
                clsPOS_BASE3 = &H6FC        '1788
                clsPOS_BASE4 = &H7BC        '1980
                clsPOS_BASE5 = 0
                clsPOS_BASE6 = 2
                clsPOS_BASE7 = 4
                clsPOS_BASE8 = 6
                clsINICIO_AGENDA_GEN = &H800 '2048
                clsINICIO_AGENDA_IND = &HA00 '2560
                clsNUM_ENTRADAS_AGENDA_IND = &H31
                clsNUM_PAGINAS_AGENDA_IND = &H93 '147
                clsINI_DUR_MSJ_PREAT = &H5380
                clsFIN_DUR_MSJ_PREAT = clsINI_DUR_MSJ_PREAT + 51
                clsINICIO_LU_PREAT = &H5400
                clsFIN_LU_PREAT = &H540B
                clsINICIO_MENU_PREAT = &H540C
                clsFIN_MENU_PREAT = clsINICIO_MENU_PREAT + 399
                clsINICIO_MENU_DEF_PREAT = clsFIN_MENU_PREAT + 1
                clsFIN_MENU_DEF_PREAT = clsINICIO_MENU_DEF_PREAT + (8 * 11) - 1
                clsINICIO_FAX_PRE = clsFIN_MENU_DEF_PREAT + 1
                clsFIN_FAX_PRE = clsINICIO_FAX_PRE + 3
                clsINICIO_CONF_PRE = clsFIN_FAX_PRE + 1
                clsFIN_CONF_PRE = clsINICIO_CONF_PRE + 11
                clsCONFIG_ANUNCIADOR = clsFIN_CONF_PRE + 1
                clsDUR_MSJ_ANUNCIADOR = clsCONFIG_ANUNCIADOR + 1
                clsPLACA_ENTSAL = &H5800
                clsINICIO_RELE_MODO = clsPLACA_ENTSAL
                clsINICIO_RELE_FECHA = clsPLACA_ENTSAL + 16
                clsINICIO_RELE_DIA = clsINICIO_RELE_FECHA + (clsNPRF * clsLRRF)
                clsINICIO_ENT_RELE = clsINICIO_RELE_DIA + (clsNPDI * clsLRRD)
                clsINICIO_ENT_INT = 23626
                clsINICIO_ENT_AGENDA = 23658
                clsINICIO_ENT_NUMERO = 23690

                ' Extensiones de los ficheros.
                clsFileExtension = ".tkn"
                clsFileLength = 50000
                ' Constante para devolver el nombre del programador
                clsProgrammerName = "NXPROG PBX"
                ' Constante para devolver el offset del primer byte del FW
                clsPreatFlagOffset = 7
                ' Filtro para abrir y salvar los ficheros.
                clsFileFilter = "Archivos Callavia_ (*.tkn)|*.tkn|Todos los archivos (*.*)|*.*"
                ' Valores para las pruebas en bucle
                clsFactoryValue1 = &H3FFF
                clsFactoryValue2 = &HFFF
                clsFactoryValue3 = &HFFA
                clsFactoryValue4 = &H3FF
                clsFactoryValue5 = &H3FFF
                clsFactoryValue6 = &H3FFF

                clsFullName = s_c64
                ' Flag para el manual de ayuda
                clsMenuAIO = False

                clsIPints = 0
                clsIPreals = 0
                pbxStringName = "Callavia_"
                ' Lugar donde busca la versión el programador antiguo
                pbxOffsetVersion = 18
                pbxProgrammerVersion = "02.01.00"
                pbxOffsetPreatMode = 1758
                isCIO = False
        End Select
        ' Visualiza en el titulo de la ventana la central y el puerto configurado
        Call frmMain.setInfoOnTitleBar(pbxStringName, clsPortName)
    End Function

    ' Funcion para asignar la IP en caso de ser una PBX IP
    Public Shared Function setIPParameters(ByVal ipints As Short, ByVal pbxID As Integer) As Boolean
        ' The pbxID parameter shadows the shared field of the same name, so the check uses the id
        ' passed in, not the active model. If that id is not IP-capable, or the IP switch is off,
        ' clsIPints is forced to 0 whatever was passed, and clsIPreals is left alone.
        If ipAllowed(pbxID) Then
            clsIPints = ipints
        Else
            clsIPints = 0
        End If
    End Function

    ' Funcion para asignar el puerto de comunicaciones en la ventana principal
    Public Shared Function setPortParameters(ByVal Num_puerto As Short) As Boolean
        ' Port 0 selects USB, and any other number becomes a COM name built from that number: for
        ' example, 3 gives clsPortName "COM3" and clsUSBmode False. clsPortID keeps the raw number
        ' in both cases.
        clsPortID = Num_puerto
        If Num_puerto = 0 Then
            clsUSBmode = True
            clsPortName = "USB"
        Else
            clsUSBmode = False
            clsPortName = "COM" & Num_puerto.ToString
        End If

    End Function

    'Funcion para devolver el puerto en el que esta abierto el programador
    Public Shared Function getPortName() As String
        ' getPortName reports only the port kind, taken from clsUSBmode, without the number that
        ' clsPortName carries. After setPortParameters(3) it returns "COM" while clsPortName is
        ' "COM3".
        Dim ret_port As String = ""
        If clsUSBmode = True Then
            ret_port = "USB"
        Else
            ret_port = "COM"
        End If
        getPortName = ret_port
        Exit Function
    End Function

    ' Funcion para devolver el identificador de la central que esta abierta
    Public Shared Function getPbxID() As Integer
        ' getPbxID returns whatever setPbxID last stored, including ids outside the enum, and 0
        ' before any call.
        getPbxID = pbxID
    End Function

    ''' <summary>
    ''' setPbxID sets clsProgrammerName per model, and isValidProgrammerName compares against the
    ''' same field, so both reflect the active model.
    ''' </summary>
    Public Shared Function getProgrammerName() As String
        getProgrammerName = clsProgrammerName
    End Function

    ''' <summary>
    ''' getFilter returns the open/save dialog filter that setPbxID assigned, written as
    ''' description|pattern pairs in the format used by the .NET file dialogs.
    ''' </summary>
    Public Shared Function getFilter() As String
        getFilter = clsFileFilter
    End Function

    ''' <summary>
    ''' isValidSMCodeName makes an exact, case-sensitive comparison against eight fixed
    ''' four-character codes, each ending in a hyphen. The empty value left by clearSMdata, or any
    ''' other text, yields False. The Ifs are independent, but the codes are distinct, so at most
    ''' one matches.
    ''' </summary>
    Public Shared Function isValidSMCodeName() As Boolean
        Dim ret_valid As Boolean = False
        If pbxSMCodeName = "412-" Then ret_valid = True
        If pbxSMCodeName = "A4H-" Then ret_valid = True
        If pbxSMCodeName = "CIO-" Then ret_valid = True
        If pbxSMCodeName = "SLX-" Then ret_valid = True
        If pbxSMCodeName = "208-" Then ret_valid = True
        If pbxSMCodeName = "28H-" Then ret_valid = True
        If pbxSMCodeName = "APC-" Then ret_valid = True
        If pbxSMCodeName = "12H-" Then ret_valid = True

        isValidSMCodeName = ret_valid

    End Function

    ''' <summary>
    ''' clearSMdata empties the code name, serial number and firmware strings, so isValidSMCodeName
    ''' returns False until a new code name is stored. The license string, the flags and the offsets
    ''' are kept, and the function returns True.
    ''' </summary>
    Public Shared Function clearSMdata() As Boolean
        Dim ret_clear As Boolean = True
        pbxSMCodeName = ""
        pbxSMSerialNumber = ""
        pbxSMFirmwareVersion = ""
        clearSMdata = ret_clear
    End Function

    ' Funcion para chequear el nombre del programador desde el fichero al que le estamos metiendo los datos,
    ' por ejemplo para meter un STO dentro de un TKN
    Public Shared Function isValidProgrammerName(ByVal stoProgrammerName As String) As Boolean
        ' The parameter shadows the shared stoProgrammerName, so the shared field is neither read
        ' nor written here. A name equal to the active clsProgrammerName is accepted. The next
        ' line adds one cross-model pairing that works only while CIO_PPT is active.
        Dim ret_valid As Boolean = False
        If stoProgrammerName = clsProgrammerName Then ret_valid = True
        ' And evaluates both sides, so stoProgrammerName.Equals runs even when the model check
        ' fails. The argument therefore must not be Nothing, or a NullReferenceException is
        ' raised.
        If clsProgrammerName.Equals("NXPROG CPP") And stoProgrammerName.Equals("NXPROG CIO") Then ret_valid = True
        isValidProgrammerName = ret_valid
    End Function

    ' Funcion para borrar el nombre y version del programador cada vez que se lee uno nuevo.
    Public Shared Function clearSTOdata() As Boolean
        ' clearSTOdata resets only the name and version; stoDateSent and stoTimeSent keep their
        ' values, and the function returns True.
        Dim ret_clear As Boolean = True
        ' Inicializamos el nombre y la version del programador para leer correctamente
        stoProgrammerName = ""
        stoProgrammerVersion = ""
        clearSTOdata = ret_clear
    End Function

    Public Shared Function updateProgrammerVersion(ByVal strVersion As String) As Boolean
        Dim strSubVersion As String = ""
        Dim strReturnVersion As String = ""
        If String.IsNullOrEmpty(strVersion) Then
            ' Str puts a leading space before a non-negative number, and VB.Trim removes it before
            ' padding. With an application version of 2.8.6 the result is "02.08.06". A component
            ' of three digits such as 123 is kept whole, and the revision number is not used.
            strSubVersion = VB.Trim(Str(My.Application.Info.Version.Major))
            ' PadLeft pads a single digit with one zero and adds nothing for two or more digits.
            strReturnVersion = strReturnVersion & strSubVersion.PadLeft(2, "0"c) & "."

            strSubVersion = VB.Trim(Str(My.Application.Info.Version.Minor))
            strReturnVersion = strReturnVersion & strSubVersion.PadLeft(2, "0"c) & "."

            strSubVersion = VB.Trim(Str(My.Application.Info.Version.Build))
            strReturnVersion = strReturnVersion & strSubVersion.PadLeft(2, "0"c)

            stoProgrammerVersion = strReturnVersion
        Else
            ' A non-empty argument is stored exactly as given; its shape is not checked against
            ' the two-digit dotted form built above.
            stoProgrammerVersion = strVersion
        End If
    End Function

    ' Introducido en la V.2.8.6
    ' Funcion para devolver el significado de una variable por programa que se quiere mostrar por pantalla o alarmas
    ' Por ejemplo para Preat (Si es 0 externo, si es 1 multiempresa, si es 2 normal)
    Public Shared Function getMeaningOf(value As Integer, variable As String) As String
        ' The variable name is compared ordinally and case-sensitively, and only "clsPreatMode" is
        ' recognised. Any other name returns "Default" whatever the value, as does a value outside
        ' 0 to 2; for example, getMeaningOf(2, "clsPREAT_MODE") gives "Default". A Nothing
        ' variable raises NullReferenceException from Equals.
        Dim ret_str As String = "Default"
        If variable.Equals("clsPreatMode") Then
            Select Case value
                Case 0
                    ret_str = "Externo"
                Case 1
                    ret_str = "Multiempresa"
                Case 2
                    ret_str = "Normal"
                Case Else
                    ret_str = "Default"
            End Select
        End If
        getMeaningOf = ret_str
    End Function

End Class
