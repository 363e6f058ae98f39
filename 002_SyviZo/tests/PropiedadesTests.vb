Option Strict Off
Option Explicit On

' Motor de propiedades (Module1.Propiedades.vb): lectura, escritura y rechazo por tipo de descriptor, con
' los descriptores que arman las clases del programa. mem y clsPBX son globales: estas pruebas
' no deben correr en paralelo con otras que los usen (misma colección).
<Collection("mem")>
Public Class PropiedadesTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this constructor resets the shared globals
    ''' every time. Every byte of mem becomes &amp;HFF, so each word reads &amp;HFFFF, the unset
    ''' value the "No asignado" assertions rely on. Numeric display goes back off, and model 1 is
    ''' selected, which matters because some tests leave MostrarPropNum True or switch to model 5.
    ''' </summary>
    Public Sub New()
        ' UBound is inclusive, so the last byte is set too.
        For i = 0 To UBound(mem)
            mem(i) = &HFF
        Next
        edicion_prop.Cadena_No_asignado = "No asignado"
        MostrarPropNum = False
        clsPBX.setPbxID(1)
    End Sub

    ' Interno i (base 0) del modelo actual, con los descriptores de clsInterno (num = i + 1)
    Private Shared Function Interno(ByVal i As Integer) As clsInterno
        Dim x As New clsInterno
        ' Str(4) gives " 4" with a leading space, so the key is "intn 4", the same form as tree
        ' node names such as "intn 1".
        x.Miclave = "intn" & Str(i)
        x.crear_propiedades()
        Return x
    End Function

    ''' <summary>
    ''' The outcome is read from the shared edicion_prop, so it must be taken right after the call,
    ''' before another edit overwrites it.
    ''' </summary>
    Private Shared Function Guardar(ByVal x As clsInterno, ByVal fila As Short, ByVal valor As String) As RESULTADOS_EDICION
        x.editar_propiedad(Acciones_de_edicion.Guardar_edicion, valor, fila)
        Return edicion_prop.Resultado
    End Function

    ''' <summary>
    ''' vbNullChar opens the editor without a typed character. When a digit is passed instead, the
    ''' flexible-number test checks that it becomes the editor's first text.
    ''' </summary>
    Private Shared Sub Iniciar(ByVal x As clsInterno, ByVal fila As Short, Optional ByVal tecla As String = vbNullChar)
        x.editar_propiedad(Acciones_de_edicion.Iniciar_edicion, tecla, fila)
    End Sub

    <Fact>
    Public Sub Lista_L_cambia_solo_sus_bits_y_rechaza_un_texto_desconocido()
        Dim x = Interno(4)                              ' p(5) Tonos de aviso, bit 10; p(3) tipo de desvío, bits 7-9
        ' &H200 puts 4 in bits 7-9 ((&H200 >> 7) And 7 = 4) and leaves bit 10 clear, so tones read
        ' "Sin tonos".
        Poner(clsPBX.clsPROG_DESVIOS + 4, &H200)       ' tipo 4: sin opción en la Tekna
        Assert.Equal("Sin tonos", x.calcular_propiedad(5, 1))
        Assert.Equal("No asignado", x.calcular_propiedad(3, 1))
        Iniciar(x, 3)
        Assert.Equal(Editor_de_propiedades.LISTA_FIJA, edicion_prop.Editor)
        ' -1 means the stored desvío type matches no entry in the fixed list.
        Assert.Equal(-1, edicion_prop.indice)

        ' Setting bit 10 gives &H200 Or &H400 = &H600, so bits 7-9 still hold 4.
        Assert.Equal(RESULTADOS_EDICION.VALIDO, Guardar(x, 5, "Con tonos"))
        Assert.Equal(&H600, Palabra(clsPBX.clsPROG_DESVIOS + 4))
        Iniciar(x, 5)
        Assert.Equal({"Sin tonos", "Con tonos"}, edicion_prop.Lista)
        ' Index 1 is "Con tonos", the value just saved.
        Assert.Equal(1, edicion_prop.indice)
        MostrarPropNum = True
        ' In numeric mode the bit value itself is shown.
        Assert.Equal("1", x.calcular_propiedad(5, 1))
        MostrarPropNum = False

        ' An unknown text is rejected before anything is written, so the word stays &H600.
        Assert.Equal(RESULTADOS_EDICION.VALOR_NO_VALIDO, Guardar(x, 5, "Quizás"))
        Assert.Equal(&H600, Palabra(clsPBX.clsPROG_DESVIOS + 4))
    End Sub

    <Fact>
    Public Sub Lista_L_AT_de_grupo_se_escribe_por_numero_base()
        clsPBX.setPbxID(5)
        Dim prop = "Interno posición  1,L_AT," & Str(clsPBX.clsGRUPOS_ATENCION) & ",12,0,16,65535,No asignada" & New clsGrupoAt().getInternosList()
        Dim pos = clsPBX.clsGRUPOS_ATENCION + 12       ' grupo 2
        Assert.Equal("No asignada", calcula_valor_prop(prop, 2))
        analiza_edicion_propiedad("1", prop, 2, True)
        Assert.Equal(Editor_de_propiedades.LISTA_EDITABLE, edicion_prop.Editor)

        ' The word receives the position of base number 102, that is 2, not the number itself.
        guarda_propiedad("102", prop, 2)
        Assert.Equal(2, Palabra(pos))
        Assert.Equal("102", calcula_valor_prop(prop, 2))
        ' A number outside the base range is refused and the earlier 2 stays.
        guarda_propiedad("999", prop, 2)
        Assert.Equal(RESULTADOS_EDICION.BASE_NO_VALIDO, edicion_prop.Resultado)
        Assert.Equal(2, Palabra(pos))

        Dim fpi As New clsGrupoFpi With {.Miclave = "gfpi 0"}     ' frente de portero: también el 100
        ' MostrarPropiedades runs first so that the class has its row descriptors; without it the
        ' row has no descriptor, as the last checks of the read-only test show.
        fpi.MostrarPropiedades(New AxMSFlexGridLib.AxMSFlexGrid)
        fpi.editar_propiedad(Acciones_de_edicion.Guardar_edicion, "100", 1)
        Assert.Equal(RESULTADOS_EDICION.VALIDO, edicion_prop.Resultado)
        ' The FPI group accepts 100 as a member, and the whole word at INICIO_FPI is checked.
        Assert.Equal(&HAE00, Palabra(clsPBX.clsINICIO_FPI))
    End Sub

    <Fact>
    Public Sub Modo_de_preatencion_refleja_el_modo_y_no_la_memoria()
        ' Address -1: the value comes from clsPBX.clsPreatMode, not from mem, so filling mem with
        ' &HFF has no effect here.
        Dim prop = "Modo de Preatención,L_MP,-1,0,0,7,0,MultiEmpresa,255,Normal"
        clsPBX.clsPreatMode = 1
        Assert.Equal("MultiEmpresa", calcula_valor_prop(prop, 0))
        clsPBX.clsPreatMode = 2
        Assert.Equal("Normal", calcula_valor_prop(prop, 0))
        MostrarPropNum = True
        ' The number listed before the chosen text is shown (255 before "Normal"). MostrarPropNum
        ' stays True, and the next constructor turns it off.
        Assert.Equal("255", calcula_valor_prop(prop, 0))
    End Sub

    <Fact>
    Public Sub Tipos_de_solo_lectura_muestran_su_texto_y_no_se_editan()
        Dim x = Interno(4)
        Assert.Equal("104", x.calcular_propiedad(1, 1))     ' F: Número base
        Iniciar(x, 1, "5")
        ' A typed key does not open an editor on a read-only type.
        Assert.Equal(Editor_de_propiedades.NO_EDITABLE, edicion_prop.Editor)

        Assert.Equal("", calcula_valor_prop("Fecha (última enviada),INF,0,,0", 0))
        ' INH returns its fixed text whatever row index is given.
        Assert.Equal("No programable", calcula_valor_prop("Hot line,INH,0,No programable,0", 5))
        ' TXT reads one character from the low byte of each word and stops at a zero word: "V",
        ' "2", then 0 gives "V2".
        Poner(clsPBX.clsVERSION_NUM, Asc("V"))
        Poner(clsPBX.clsVERSION_NUM + 1, Asc("2"))
        Poner(clsPBX.clsVERSION_NUM + 2, 0)
        Dim txt = "Versión de software (central inteligente),TXT," & Str(clsPBX.clsVERSION_NUM) & ",0,12"
        Assert.Equal("V2", calcula_valor_prop(txt, 0))
        ' Bits 8-15 of &H2AFF are &H2A = 42. The low byte &HFF does not take part.
        Poner(clsPBX.clsINI_DUR_MSJ_PREAT + 13, &H2AFF)
        Assert.Equal("42", calcula_valor_prop("Duración mensaje 02 (seg.),DMP," & Str(clsPBX.clsINI_DUR_MSJ_PREAT) & ",13,8,15", 2))

        ' Filas aún sin descriptor (GrupoAt antes de MostrarPropiedades)
        Assert.Equal("", calcula_valor_prop(Nothing, 1))
        ' A row without a descriptor gives an empty value and NO_EDITABLE instead of failing.
        analiza_edicion_propiedad("1", Nothing, 1, False)
        Assert.Equal(Editor_de_propiedades.NO_EDITABLE, edicion_prop.Editor)
    End Sub

    <Fact>
    Public Sub Numero_flexible_exige_3_digitos_y_avisa_el_cambio()
        Dim x = Interno(2)
        ' The three low nibbles hold the digits 1, 2, 3, and the high nibble is F.
        Poner(clsPBX.clsNUM_FLEXIBLE + 2, &HF123)
        Assert.Equal("123", x.calcular_propiedad(2, 1))
        ' An untouched word (&HFFFF) reads as "151515", which these tests use as the empty marker.
        Assert.Equal("151515", de_num_int_a_flex(3))
        Assert.Equal("No asignado", Interno(3).calcular_propiedad(2, 1))
        Iniciar(x, 2, "7")
        Assert.Equal(Editor_de_propiedades.TEXT_BOX, edicion_prop.Editor)
        ' The typed "7" becomes the editor's first text, and entries are limited to 3 characters.
        Assert.Equal("7", edicion_prop.Lista(0))
        Assert.Equal(3, edicion_prop.Long_maxima)

        Assert.Equal(RESULTADOS_EDICION.VALIDO, Guardar(x, 2, "456"))
        Assert.True(edicion_prop.modifico_flexible)
        Assert.Equal("456", de_num_int_a_flex(2))
        ' A 2-digit number is refused, and the change flag goes back to False while the word keeps
        ' &HF456.
        Assert.Equal(RESULTADOS_EDICION.FLEXIBLE_NO_VALIDO, Guardar(x, 2, "45"))
        Assert.False(edicion_prop.modifico_flexible)
        Assert.Equal(&HF456, Palabra(clsPBX.clsNUM_FLEXIBLE + 2))

        ' FLN (internos IP) admite quedar sin número
        guarda_propiedad("", "Número flexible,FLN," & Str(clsPBX.clsNUM_FLEXIBLE) & ",1,8,11,4,7,0,3", 3)
        ' Saving an empty FLN value cleared the "456" written above, back to the empty marker.
        Assert.Equal("151515", de_num_int_a_flex(2))
    End Sub

    <Fact>
    Public Sub Numero_de_desvio_se_escribe_por_flexible_del_destino()
        For k = 0 To clsPBX.clsNUM_INTERNOS - 1               ' flexibles 200 + k, sin desvío
            ' Each digit pair goes in its own nibble: for k = 15, &HF200 + 1*16 + 5 = &HF215,
            ' flexible 215. The 127 in bits 0-6 means no desvío.
            Poner(clsPBX.clsNUM_FLEXIBLE + k, &HF200 + (k \ 10) * 16 + k Mod 10)
            Poner(clsPBX.clsPROG_DESVIOS + k, 127)
        Next
        ' Bit 7 set gives interno 16 (flexible 216) a desvío of its own, so it cannot be a target.
        Poner(clsPBX.clsPROG_DESVIOS + 16, 127 + (1 << 7))  ' el 116 tiene desvío inmediato
        Dim x = Interno(0)                                     ' p(4): bits 0-6 de PROG_DESVIOS
        Assert.Equal("No asignado", x.calcular_propiedad(4, 1))

        Assert.Equal(RESULTADOS_EDICION.VALIDO, Guardar(x, 4, "215"))
        ' "215" is stored as 15, the index of the interno holding that flexible.
        Assert.Equal(15, Palabra(clsPBX.clsPROG_DESVIOS))
        Assert.Equal("215", x.calcular_propiedad(4, 1))
        Assert.Equal(RESULTADOS_EDICION.FLEXIBLE_NO_VALIDO, Guardar(x, 4, "2x5"))
        Assert.Equal(RESULTADOS_EDICION.FLEXIBLE_INEXISTENTE, Guardar(x, 4, "999"))
        Assert.Equal(RESULTADOS_EDICION.DESVIO_A_SI_MISMO, Guardar(x, 4, "200"))
        Assert.Equal(RESULTADOS_EDICION.DESVIO_A_DESVIADO, Guardar(x, 4, "216"))
        ' None of the four rejected numbers changed the stored 15.
        Assert.Equal(15, Palabra(clsPBX.clsPROG_DESVIOS))
    End Sub

    <Fact>
    Public Sub Interno_por_numero_base_guarda_su_indice()
        clsPBX.setPbxID(5)
        Dim prop = "Puerto VoiceMail #1 (num. base),I_VM_NA," & Str(clsPBX.clsINI_VM_PORTS) & ",0,0,7,255"
        ' The low byte &HFF is unset, and the high byte &HAA belongs to something else.
        Poner(clsPBX.clsINI_VM_PORTS, &HAAFF)
        Assert.Equal("No asignado", calcula_valor_prop(prop, 0))

        guarda_propiedad("105", prop, 1)
        ' "105" becomes index 5 in the low byte, and the high byte &HAA is kept.
        Assert.Equal(&HAA05, Palabra(clsPBX.clsINI_VM_PORTS))
        Assert.Equal("105", calcula_valor_prop(prop, 0))
        guarda_propiedad("099", prop, 1)
        Assert.Equal(RESULTADOS_EDICION.BASE_NO_VALIDO, edicion_prop.Resultado)
        guarda_propiedad("", prop, 1)
        ' An empty entry writes &HFF back to the low byte only.
        Assert.Equal(&HAAFF, Palabra(clsPBX.clsINI_VM_PORTS))
    End Sub

    <Fact>
    Public Sub Hora_se_edita_en_hh_mm_y_rechaza_horas_imposibles()
        Dim x = Interno(1)                                     ' p(22) Despertador
        Assert.Equal("No asignado", x.calcular_propiedad(22, 1))
        Iniciar(x, 22)
        Assert.Equal(Editor_de_propiedades.LISTA_EDITABLE, edicion_prop.Editor)
        Assert.True(edicion_prop.Edita_hora)
        ' The list offers a starting time and the unset text. Index 1 selects "No asignado"
        ' because the word is &HFFFF.
        Assert.Equal({"00:00", "No asignado"}, edicion_prop.Lista)
        Assert.Equal(1, edicion_prop.indice)

        Assert.Equal(RESULTADOS_EDICION.VALIDO, Guardar(x, 22, "07:30"))
        ' Hours and minutes go in as digit nibbles: 07:30 gives &H0730.
        Assert.Equal(&H730, Palabra(clsPBX.clsALARMAS + 1))
        Assert.Equal("07:30", x.calcular_propiedad(22, 1))
        Assert.Equal(RESULTADOS_EDICION.HORARIO_NO_VALIDO, Guardar(x, 22, "24:00"))
        ' Choosing "No asignado" writes &HFFFF over the whole word.
        Assert.Equal(RESULTADOS_EDICION.VALIDO, Guardar(x, 22, "No asignado"))
        Assert.Equal(&HFFFF, Palabra(clsPBX.clsALARMAS + 1))
    End Sub

    <Fact>
    Public Sub Digitos_D_de_tabla_admiten_comodin_y_rechazan_letras()
        Dim t As New clsT_numeros
        t.crear_propiedades(clsPBX.clsP_T_PER1, 10)
        t.editar_propiedad(Acciones_de_edicion.Iniciar_edicion, vbNullChar, 2)
        Assert.True(edicion_prop.Admite_asterisco)
        ' Up to 8 characters, with "*" allowed as a wildcard.
        Assert.Equal(8, edicion_prop.Long_maxima)

        t.editar_propiedad(Acciones_de_edicion.Guardar_edicion, "011*5", 2)
        ' Shifting out the low nibble leaves the digits 0, 1, 1 from the three high nibbles.
        Assert.Equal(&H11, Palabra(clsPBX.clsP_T_PER1 + 2) >> 4)       ' "011" en los nibbles altos
        Assert.Equal("011*5", t.calcular_propiedad(2))
        t.editar_propiedad(Acciones_de_edicion.Guardar_edicion, "12a", 2)
        Assert.Equal(RESULTADOS_EDICION.VALOR_NO_VALIDO, edicion_prop.Resultado)
        ' The rejected "12a" left the stored number as it was.
        Assert.Equal("011*5", t.calcular_propiedad(2))
    End Sub

    <Fact>
    Public Sub Clave_DE_y_codigos_DI_piden_su_cantidad_de_digitos()
        Dim clave = "Clave de teleprogramación,DE," & Str(clsPBX.clsCLAVE_TELEPROG1) & ",0,6"
        ' &HFF12 fills the second word so the test can show that its low byte survives the save.
        Poner(clsPBX.clsCLAVE_TELEPROG2, &HFF12)
        guarda_propiedad("123456", clave, 1)
        ' The six digits fill four nibbles of the first word and the high byte of the second:
        ' &H1234, then &H56.
        Assert.Equal(&H1234, Palabra(clsPBX.clsCLAVE_TELEPROG1))
        Assert.Equal(&H5612, Palabra(clsPBX.clsCLAVE_TELEPROG2))   ' el byte bajo no es de la clave
        guarda_propiedad("12345", clave, 1)
        ' Five digits are refused with a result specific to this type.
        Assert.Equal(RESULTADOS_EDICION.CLAVE_6_DIGITOS, edicion_prop.Resultado)

        Dim t As New clsT_codigos
        t.crear_propiedades(clsPBX.clsCODIGOS_LU_A_LU, 10)
        t.editar_propiedad(Acciones_de_edicion.Guardar_edicion, "123", 1)
        ' DI codes need at least 4 digits, so "123" is refused.
        Assert.Equal(RESULTADOS_EDICION.MINIMO_4_DIGITOS, edicion_prop.Resultado)
        t.editar_propiedad(Acciones_de_edicion.Guardar_edicion, "1234", 1)
        Assert.Equal("1234", t.calcular_propiedad(1))
        ' The refused 5-digit key left "123456" stored.
        Assert.Equal("123456", calcula_valor_prop(clave, 0))
    End Sub

    <Fact>
    Public Sub Direccion_IP_se_escribe_en_12_digitos_y_se_muestra_con_puntos()
        clsPBX.setPbxID(5)
        Dim v As New clsVoIP
        v.Miclave = "voic 0"
        ' Three digits per octet: "001" is shown as 1, and leading zeros are dropped on display.
        v.editar_propiedad(Acciones_de_edicion.Guardar_edicion, "192168001231", 1)
        Assert.Equal("192.168.1.231", v.calcular_propiedad(1))
        v.editar_propiedad(Acciones_de_edicion.Iniciar_edicion, vbNullChar, 1)
        ' The editor gets back the 12-digit form, not the dotted one.
        Assert.Equal("192168001231", edicion_prop.Lista(0))
        v.editar_propiedad(Acciones_de_edicion.Guardar_edicion, "192168001256", 1)
        ' Octet 256 is out of range, and the address stays as before.
        Assert.Equal(RESULTADOS_EDICION.IP_NO_VALIDA, edicion_prop.Resultado)
        Assert.Equal("192.168.1.231", v.calcular_propiedad(1))
    End Sub

    <Fact>
    Public Sub Reles_N_lista_nombres_por_posicion_y_T_guarda_un_caracter_por_palabra()
        Dim r As New clsReleConf                       ' fila = relé; columnas Descripcion, Interruptor, Modo
        Dim grilla As New AxMSFlexGridLib.AxMSFlexGrid
        Dim celda = Function(fila As Short, col As Short)
                        ' MostrarPropiedades runs on every read so the grid shows the current mem.
                        r.MostrarPropiedades(grilla)
                        grilla.Row = fila
                        grilla.Col = col
                        Return grilla.Text
                    End Function
        Assert.Equal("No asignado", celda(1, 2))
        r.editar_propiedad(Acciones_de_edicion.Guardar_edicion, "42", 1, 0)
        Assert.Equal("42", celda(1, 0))
        ' '4' (&H34) goes in the low byte, and the high byte keeps &HFF.
        Assert.Equal(&HFF34, Palabra(1000))
        Assert.Equal(&HFFFF, Palabra(1002))            ' el código de fin tras "42"

        r.editar_propiedad(Acciones_de_edicion.Guardar_edicion, "CONMUTADO", 2, 2)
        ' The Modo text is stored as its list position, 2, in the low byte.
        Assert.Equal(&HFF02, Palabra(1003))
        r.editar_propiedad(Acciones_de_edicion.Iniciar_edicion, vbNullChar, 1, 1)
        Assert.Equal(Editor_de_propiedades.LISTA_FIJA, edicion_prop.Editor)
        Assert.Equal("Travesía", edicion_prop.Lista(1))
        ' -1 because the current Interruptor value matches no list entry.
        Assert.Equal(-1, edicion_prop.indice)
        Poner(1001, &HFF02)
        ' Low byte 2 selects list entry 2, "Jardín".
        Assert.Equal("Jardín", celda(1, 1))
        Assert.Equal("CONMUTADO", celda(2, 2))
        MostrarPropNum = True
        Assert.Equal("2", celda(2, 2))
        r.editar_propiedad(Acciones_de_edicion.Guardar_edicion, "Otro", 2, 2)
        Assert.Equal(RESULTADOS_EDICION.VALOR_NO_VALIDO, edicion_prop.Resultado)
        ' The unknown text is refused, and the word keeps &HFF02.
        Assert.Equal(&HFF02, Palabra(1003))
    End Sub

End Class
