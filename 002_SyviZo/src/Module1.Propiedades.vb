Option Strict Off
Option Explicit On

Partial Module Module1
    ' Motor de propiedades de la grilla. Cada propiedad es un descriptor "Nombre,TIPO,dir,paso,..."
    ' que arman las clases de la central (clsInterno, clsCentral, ...). dir es una posición de
    ' palabra de mem (byte bajo primero) y el dueño num usa la palabra dir + paso * (num - 1);
    ' con paso 0 la dirección es absoluta y num puede valer 0.

    ' Caracteres de los dígitos guardados en nibbles, con el valor de su posición: * # P Q de
    ' agendas y tablas son &HA..&HD. &HF es vacío.
    Private Const CAR_DIGITOS As String = "0123456789*#PQ"

    Public Function lee_nombre_prop(ByVal prop As String) As String
        If prop = "" Then Return ""
        Return Split(prop, ",")(0)
    End Function

    Public Function calcula_valor_prop(ByVal prop As String, ByVal num As Short) As String
        Dim c() As String
        Dim pos, v, i As Integer
        Dim s As String
        Dim codigos() As Integer
        Dim textos() As String

        calcula_valor_prop = ""
        If prop = "" Then Exit Function
        c = Split(prop, ",")
        pos = posicion(c, num)
        Select Case c(1)
            Case "L", "L_AT", "L_MP", "N"
                v = valor_lista(c, num)
                If MostrarPropNum Then Return CStr(v)
                opciones_lista(c, codigos, textos)
                i = Array.IndexOf(codigos, v)
                If i >= 0 Then Return textos(i)
                Return edicion_prop.Cadena_No_asignado
            Case "F"
                Return CStr(campo(c, 2) + campo(c, 3) * (num - 1))
            Case "FL", "FLN"
                s = lee_nibbles(c, pos)
                If s = "FFF" Then Return edicion_prop.Cadena_No_asignado
                Return s
            Case "IF"
                ' Se guarda el índice del interno destino y se muestra su número flexible
                v = lee_bits(pos, campo(c, 4), campo(c, 5))
                If es_interno(v) Then s = de_num_int_a_flex(v) Else s = "151515"
                If s = "151515" Then Return edicion_prop.Cadena_No_asignado
                Return s
            Case "I", "I_NA", "I_VM_NA"
                ' Se guarda el índice del interno y se muestra su número base
                v = lee_bits(pos, campo(c, 4), campo(c, 5))
                If v = codigo_no_asignado(c) Then Return edicion_prop.Cadena_No_asignado
                Return CStr(clsPBX.clsPrimerInterno + v)
            Case "H"
                s = lee_nibbles(c, pos)
                If Not hora_valida(s) Then Return edicion_prop.Cadena_No_asignado
                Return Left(s, 2) & ":" & Right(s, 2)
            Case "D", "DE", "DI"
                Return lee_digitos(pos, campo(c, 4))
            Case "IPD"
                s = lee_digitos(pos, 12)
                If Not s Like StrDup(12, "#") Then Return edicion_prop.Cadena_No_asignado
                Return CInt(Mid(s, 1, 3)) & "." & CInt(Mid(s, 4, 3)) & "." & CInt(Mid(s, 7, 3)) & "." & CInt(Mid(s, 10, 3))
            Case "DMP"
                Return CStr(lee_bits(pos, campo(c, 4), campo(c, 5)))
            Case "TXT", "T"
                ' Un carácter por palabra, en el byte bajo, hasta un 0 o &HFF (T: campo 3 caracteres)
                For i = 0 To If(c(1) = "T", campo(c, 3), campo(c, 4)) - 1
                    v = mem(2 * (pos + i))
                    If v = 0 Or v = &HFF Then Exit For
                    calcula_valor_prop &= Chr(v)
                Next
            Case "INF", "INH"
                ' El texto va entre el campo 2 y el último, aunque tuviera comas
                Return String.Join(",", c, 3, Math.Max(0, UBound(c) - 3))
        End Select
    End Function

    Public Sub analiza_edicion_propiedad(ByVal valor As String, ByVal prop As String, ByVal num As Short, ByVal fila_de_tabla As Boolean)
        Dim c() As String
        Dim actual As String
        Dim codigos() As Integer
        Dim textos() As String

        With edicion_prop
            ' GridEdit solo limpia Editor: todo lo demás se fija aquí en cada llamada
            .Editor = Editor_de_propiedades.NO_EDITABLE
            .Lista = New String() {""}
            .indice = 0
            .Long_maxima = 0
            .Admite_car_agenda = False
            .Admite_asterisco = False
            .Edita_hora = False
            If prop = "" Then Exit Sub
            c = Split(prop, ",")
            actual = calcula_valor_prop(prop, num)
            If actual = .Cadena_No_asignado Then actual = ""
            Select Case c(1)
                Case "L", "L_AT", "L_MP", "N"
                    ' fila_de_tabla (filas de tablas de internos) deja escribir el número en la lista
                    opciones_lista(c, codigos, textos)
                    .Lista = textos
                    .indice = Array.IndexOf(codigos, valor_lista(c, num))
                    .Editor = If(fila_de_tabla, Editor_de_propiedades.LISTA_EDITABLE, Editor_de_propiedades.LISTA_FIJA)
                Case "H"
                    ' Combo2 sobrescribe 5 caracteres; "No asignado" queda elegido si no hay hora
                    .Editor = Editor_de_propiedades.LISTA_EDITABLE
                    .Edita_hora = True
                    .Long_maxima = 5
                    .Lista = New String() {If(actual = "", "00:00", actual), .Cadena_No_asignado}
                    .indice = If(actual = "", 1, 0)
                Case "FL", "FLN", "IF", "I", "I_NA", "I_VM_NA", "D", "DE", "DI", "IPD", "T"
                    .Editor = Editor_de_propiedades.TEXT_BOX
                    ' fila_de_tabla (tablas de números, códigos y RALL) admite * como comodín
                    .Admite_asterisco = fila_de_tabla And (c(1) = "D" Or c(1) = "DI")
                    .Long_maxima = If(c(1) = "T", campo(c, 3), If(c(1).StartsWith("D") Or c(1) = "IPD", campo(c, 4), 3))
                    If c(1) = "IPD" Then actual = lee_digitos(posicion(c, num), 12)
                    ' La tecla que abrió el editor empieza el texto
                    If valor Like "#" Or (valor = "*" And .Admite_asterisco) Then actual = valor
                    .Lista = New String() {actual}
            End Select
        End With
    End Sub

    Public Sub guarda_propiedad(ByVal valor As String, ByVal prop As String, ByVal num As Short)
        Dim c() As String
        Dim pos, lo, hi, i, k, anterior As Integer
        Dim codigos() As Integer
        Dim textos() As String

        With edicion_prop
            .Resultado = RESULTADOS_EDICION.VALIDO
            .modifico_flexible = False
            If prop = "" Then Exit Sub
            c = Split(prop, ",")
            pos = posicion(c, num)
            lo = campo(c, 4)
            hi = bit_alto(c)
            valor = Trim(valor)
            Select Case c(1)
                Case "L", "L_AT", "L_MP", "N"
                    If valor = "" Then Exit Sub
                    opciones_lista(c, codigos, textos)
                    i = Array.IndexOf(textos, valor)
                    If i < 0 Then
                        .Resultado = If(c(1) = "L_AT", RESULTADOS_EDICION.BASE_NO_VALIDO, RESULTADOS_EDICION.VALOR_NO_VALIDO)
                    ElseIf c(1) = "L_MP" Then
                        cambia_modo_preatencion(If(codigos(i) = 255, 2, 1))
                    Else
                        escribe_bits(pos, lo, hi, codigos(i))
                    End If
                Case "FL", "FLN"
                    anterior = lee_palabra(pos)
                    If c(1) = "FLN" And (valor = "" Or valor = .Cadena_No_asignado) Then
                        escribe_nibbles(c, pos, "FFF")
                    ElseIf valor Like "###" Then
                        escribe_nibbles(c, pos, valor)
                    Else
                        .Resultado = RESULTADOS_EDICION.FLEXIBLE_NO_VALIDO
                    End If
                    .modifico_flexible = (lee_palabra(pos) <> anterior)
                Case "IF"
                    If valor = "" Or valor = .Cadena_No_asignado Then
                        escribe_bits(pos, lo, hi, mascara(lo, hi))
                    ElseIf Not valor Like "###" Then
                        .Resultado = RESULTADOS_EDICION.FLEXIBLE_NO_VALIDO
                    Else
                        k = interno_de_flexible(valor)
                        If k < 0 Or k > mascara(lo, hi) Then
                            .Resultado = RESULTADOS_EDICION.FLEXIBLE_INEXISTENTE
                        ElseIf k = num - 1 Then
                            .Resultado = RESULTADOS_EDICION.DESVIO_A_SI_MISMO
                        ElseIf esta_desviado(c, k) Then
                            .Resultado = RESULTADOS_EDICION.DESVIO_A_DESVIADO
                        Else
                            escribe_bits(pos, lo, hi, k)
                        End If
                    End If
                Case "I", "I_NA", "I_VM_NA"
                    k = Val(valor) - clsPBX.clsPrimerInterno
                    If c(1) <> "I" And (valor = "" Or valor = .Cadena_No_asignado) Then
                        escribe_bits(pos, lo, hi, codigo_no_asignado(c))
                    ElseIf valor Like "###" AndAlso es_interno(k) AndAlso k <= mascara(lo, hi) AndAlso k <> codigo_no_asignado(c) Then
                        escribe_bits(pos, lo, hi, k)
                    Else
                        .Resultado = RESULTADOS_EDICION.BASE_NO_VALIDO
                    End If
                Case "H"
                    If valor = "" Or valor = .Cadena_No_asignado Then
                        escribe_nibbles(c, pos, "FFFF")
                    ElseIf valor Like "##?##" AndAlso hora_valida(Left(valor, 2) & Right(valor, 2)) Then
                        escribe_nibbles(c, pos, Left(valor, 2) & Right(valor, 2))
                    Else
                        .Resultado = RESULTADOS_EDICION.HORARIO_NO_VALIDO
                    End If
                Case "D", "DE", "DI"
                    ' Campo 4: cantidad de dígitos
                    valor = UCase(valor)
                    If c(1) = "DE" And Not valor Like StrDup(lo, "#") Then
                        .Resultado = RESULTADOS_EDICION.CLAVE_6_DIGITOS
                    ElseIf c(1) = "DI" And Len(valor) > 0 And Len(valor) < 4 Then
                        .Resultado = RESULTADOS_EDICION.MINIMO_4_DIGITOS
                    ElseIf Len(valor) > lo OrElse Not escribe_digitos(pos, lo, valor) Then
                        .Resultado = RESULTADOS_EDICION.VALOR_NO_VALIDO
                    End If
                Case "T"
                    ' Un carácter por palabra en los bits lo..hi y, si el texto es más corto que el
                    ' largo (campo 3), el código de fin (campo 6)
                    For i = 0 To Math.Min(Len(valor), campo(c, 3) - 1)
                        escribe_bits(pos + i, lo, hi, If(i < Len(valor), Asc(Mid(valor, i + 1, 1)), campo(c, 6)))
                    Next
                Case "IPD"
                    ' 12 dígitos sin puntos, ningún grupo mayor que 255
                    k = 0
                    For i = 1 To 10 Step 3
                        If Val(Mid(valor, i, 3)) > 255 Then k = 1
                    Next
                    If k = 0 And valor Like StrDup(12, "#") Then
                        escribe_digitos(pos, 12, valor)
                    Else
                        .Resultado = RESULTADOS_EDICION.IP_NO_VALIDA
                    End If
            End Select
        End With
    End Sub

    ' Número flexible del interno de índice index (base 0): el valor decimal de cada uno de sus
    ' tres nibbles, así que "151515" si no tiene.
    Public Function de_num_int_a_flex(ByVal index As Short) As String
        Dim lo As Integer
        de_num_int_a_flex = ""
        For lo = 8 To 0 Step -4
            de_num_int_a_flex &= CStr(lee_bits(clsPBX.clsNUM_FLEXIBLE + index, lo, lo + 3))
        Next
    End Function

    '----------------------------------------------------------------------------------------------
    ' Auxiliares
    '----------------------------------------------------------------------------------------------

    ' Campo numérico i del descriptor (los arma Str, con un espacio delante); 0 si falta
    Private Function campo(ByVal c() As String, ByVal i As Integer) As Integer
        If i > UBound(c) Then Return 0
        Return CInt(Val(c(i)))
    End Function

    ' N y T (relés) están en la palabra del campo 2: su campo 3 no es un paso por dueño
    Private Function posicion(ByVal c() As String, ByVal num As Short) As Integer
        If c(1) = "N" Or c(1) = "T" Then Return campo(c, 2)
        Return campo(c, 2) + campo(c, 3) * (num - 1)
    End Function

    Private Function lee_palabra(ByVal pos As Integer) As Integer
        Return mem(2 * pos) + 256 * CInt(mem(2 * pos + 1))
    End Function

    Private Sub escribe_palabra(ByVal m() As Byte, ByVal pos As Integer, ByVal valor As Integer)
        m(2 * pos) = valor And &HFF
        m(2 * pos + 1) = (valor >> 8) And &HFF
    End Sub

    ' Máscara de los bits lo..hi (inclusivos, desde el bit 0). El hi 16 de L_AT no molesta: la
    ' palabra solo tiene 16 bits.
    Private Function mascara(ByVal lo As Integer, ByVal hi As Integer) As Integer
        Return (1 << (hi - lo + 1)) - 1
    End Function

    Private Function lee_bits(ByVal pos As Integer, ByVal lo As Integer, ByVal hi As Integer) As Integer
        Return (lee_palabra(pos) >> lo) And mascara(lo, hi)
    End Function

    ' Lectura-modificación-escritura: los demás bits de la palabra no cambian
    Private Sub escribe_bits(ByVal pos As Integer, ByVal lo As Integer, ByVal hi As Integer, ByVal valor As Integer)
        Dim m As Integer = mascara(lo, hi) << lo
        escribe_palabra(mem, pos, (lee_palabra(pos) And Not m) Or ((valor << lo) And m))
    End Sub

    ' Nibbles de los pares lo,hi desde el campo 4 (FL, H), en hexadecimal: "123", "FFF"
    Private Function lee_nibbles(ByVal c() As String, ByVal pos As Integer) As String
        Dim i As Integer
        lee_nibbles = ""
        For i = 4 To UBound(c) - 1 Step 2
            lee_nibbles &= Hex(lee_bits(pos, campo(c, i), campo(c, i + 1)))
        Next
    End Function

    Private Sub escribe_nibbles(ByVal c() As String, ByVal pos As Integer, ByVal cifras As String)
        Dim i As Integer
        For i = 0 To Len(cifras) - 1
            escribe_bits(pos, campo(c, 4 + 2 * i), campo(c, 5 + 2 * i), Convert.ToInt32(Mid(cifras, i + 1, 1), 16))
        Next
    End Sub

    ' Cadenas de dígitos (D, DE, DI, IPD): 4 nibbles por palabra, el más significativo primero
    Private Function lee_digitos(ByVal pos As Integer, ByVal n As Integer) As String
        Dim i, d As Integer
        lee_digitos = ""
        For i = 0 To n - 1
            d = lee_bits(pos + i \ 4, 12 - 4 * (i Mod 4), 15 - 4 * (i Mod 4))
            If d >= Len(CAR_DIGITOS) Then Exit For
            lee_digitos &= Mid(CAR_DIGITOS, d + 1, 1)
        Next
    End Function

    ' Escribe exactamente n nibbles (los que sobran, &HF); False sin tocar mem si hay un carácter
    ' que no es un dígito
    Private Function escribe_digitos(ByVal pos As Integer, ByVal n As Integer, ByVal texto As String) As Boolean
        Dim i, d As Integer
        For i = 1 To Len(texto)
            If InStr(CAR_DIGITOS, Mid(texto, i, 1)) = 0 Then Return False
        Next
        For i = 0 To n - 1
            d = &HF
            If i < Len(texto) Then d = InStr(CAR_DIGITOS, Mid(texto, i + 1, 1)) - 1
            escribe_bits(pos + i \ 4, 12 - 4 * (i Mod 4), 15 - 4 * (i Mod 4), d)
        Next
        Return True
    End Function

    ' "hhmm" con hh <= 23 y mm <= 59
    Private Function hora_valida(ByVal s As String) As Boolean
        Return s Like "####" AndAlso Val(Left(s, 2)) <= 23 AndAlso Val(Right(s, 2)) <= 59
    End Function

    ' Listas: pares código,texto desde el campo 6 (L, L_AT, L_MP). Un campo final suelto se ignora.
    ' N: los nombres van desde el campo 8, tras el 7 vacío, y su código es su posición desde 0.
    Private Sub opciones_lista(ByVal c() As String, ByRef codigos() As Integer, ByRef textos() As String)
        Dim i, n As Integer
        n = If(c(1) = "N", UBound(c) - 8, (UBound(c) - 5) \ 2 - 1)
        ReDim codigos(n), textos(n)
        For i = 0 To n
            codigos(i) = If(c(1) = "N", i, campo(c, 6 + 2 * i))
            textos(i) = c(If(c(1) = "N", 8 + i, 7 + 2 * i))
        Next
    End Sub

    ' L_MP no está en mem: refleja el modo de preatención (2 normal = 255, 1 multiempresa = 0)
    Private Function valor_lista(ByVal c() As String, ByVal num As Short) As Integer
        If c(1) = "L_MP" Then Return If(clsPBX.clsPreatMode = 2, 255, 0)
        Return lee_bits(posicion(c, num), campo(c, 4), bit_alto(c))
    End Function

    ' Último bit del campo (campo 5). N (relés) lleva su código en el byte bajo, como los
    ' caracteres de T.
    Private Function bit_alto(ByVal c() As String) As Integer
        If c(1) = "N" Then Return 7
        Return campo(c, 5)
    End Function

    ' Como al leer el archivo: ModoPreatencion acompaña al modo 2, y el árbol se rehace
    Private Sub cambia_modo_preatencion(ByVal modo As Short)
        If modo = clsPBX.clsPreatMode Then Exit Sub
        ModoPreatencion = (modo = 2)
        frmMain.changePreat(modo)
    End Sub

    ' Código de "no asignado" de I_NA / I_VM_NA (campo 6); I no tiene, se usa el campo lleno de unos
    Private Function codigo_no_asignado(ByVal c() As String) As Integer
        If c(1) = "I" Then Return mascara(campo(c, 4), campo(c, 5))
        Return campo(c, 6)
    End Function

    ' ¿k (base 0) es un interno? Los IP siguen a los analógicos, 80 posiciones más allá en el
    ' modelo 8 (como arma las claves clsCentral).
    Private Function es_interno(ByVal k As Integer) As Boolean
        Dim nn As Integer = clsPBX.clsNUM_INTERNOS
        If clsPBX.pbxID = clsPBX.ID.CIO_64 Then nn = nn + 80
        Return (k >= 0 And k < clsPBX.clsNUM_INTERNOS) Or (k >= nn And k < nn + clsPBX.clsIPints)
    End Function

    ' Índice del interno con ese número flexible, -1 si ninguno
    Private Function interno_de_flexible(ByVal flexible As String) As Integer
        Dim k As Integer
        For k = 0 To clsPBX.clsNUM_INTERNOS + 80 + clsPBX.clsIPints
            If es_interno(k) AndAlso de_num_int_a_flex(k) = flexible Then Return k
        Next
        Return -1
    End Function

    ' ¿El interno k tiene desvío? Con el número en los bits 0-6 el tipo va en los bits 7-9 de la
    ' misma palabra (0 = sin desvío); con el número en palabra propia (CIO) el tipo son los bits
    ' 0-9 de PROG_DESVIOS (127 = sin desvío).
    Private Function esta_desviado(ByVal c() As String, ByVal k As Integer) As Boolean
        If campo(c, 5) < 15 Then Return lee_bits(campo(c, 2) + campo(c, 3) * k, 7, 9) <> 0
        Return lee_bits(clsPBX.clsPROG_DESVIOS + k, 0, 9) <> 127
    End Function

    ' Tablas de varias columnas (relés, entradas, mensajes DISA): la fila 0 de la grilla lleva en
    ' negrita los nombres de una fila de p y las filas 1..filas (si falta, una por fila de p) los
    ' valores de cada descriptor. Con numerar, la grilla muestra p(fila - 1, columna - 1) y la
    ' columna 0 numera los registros desde 1.
    Public Sub Mostrar_tabla(ByRef ListaProp As AxMSFlexGridLib.AxMSFlexGrid, ByVal p(,) As String, ByVal num As Short, Optional ByVal numerar As Boolean = False, Optional ByVal filas As Short = -1)
        Dim i, j, d As Short
        d = If(numerar, 1, 0)
        If filas < 0 Then filas = UBound(p, 1) + d
        With ListaProp
            .Cols = UBound(p, 2) + 1 + d
            .Rows = filas + 1
            For i = 0 To filas
                .Row = i
                For j = 0 To .Cols - 1
                    .Col = j
                    If i = 0 Then
                        .set_ColWidth(j, VB6.PixelsToTwipsX(.Width) / .Cols)
                        .CellFontBold = True
                        .Text = If(j < d, "Registro", lee_nombre_prop(p(1 - d, j - d)))
                    Else
                        .CellAlignment = 1
                        .Text = If(j < d, CStr(i), calcula_valor_prop(p(i - d, j - d), num))
                    End If
                Next j
            Next i
        End With
    End Sub

    ' Edición de una celda de tabla: prop es su descriptor y num su dueño
    Public Sub edita_descriptor(ByVal accion As Acciones_de_edicion, ByVal valor As String, ByVal prop As String, ByVal num As Short)
        Select Case accion
            Case Acciones_de_edicion.Iniciar_edicion
                analiza_edicion_propiedad(valor, prop, num, False)
            Case Acciones_de_edicion.Guardar_edicion
                guarda_propiedad(valor, prop, num)
        End Select
    End Sub

    ' Registros de las entradas del módulo E/S: la fila i de p es la entrada i, la columna 0 la
    ' numera y cada columna j muestra como número la palabra inicio + largo * (i - 1) + j - 1.
    ' Sin entrada (relés), p(i, j) es la palabra inicio + largo * i + j, desde p(0, 0).
    Public Sub arma_tabla_registros(ByVal p(,) As String, ByVal inicio As Integer, ByVal largo As Integer, Optional ByVal entrada As Boolean = True)
        Dim i, j, d As Short
        d = If(entrada, 1, 0)
        For i = d To UBound(p, 1)
            If entrada Then p(i, 0) = "Entrada,F," & Str(i) & ",0"
            For j = d To UBound(p, 2)
                p(i, j) = "Reg." & Str(j - d) & ",DMP," & Str(inicio + largo * (i - d) + j - d) & ",0,0,15"
            Next j
        Next i
    End Sub

End Module
