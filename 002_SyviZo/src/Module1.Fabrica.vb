Option Strict Off
Option Explicit On

Partial Module Module1
    ' Programas de fábrica
    ' ====================
    ' Los datos de fábrica de cada central viajan dentro del programa (recurso incrustado
    ' "fabrica<pbxID>.txt", leído con APP.GetResource). Toda palabra de memoria que el archivo
    ' no nombra queda sin programar (&HFFFF). Las líneas que no empiezan con P o F son comentarios.
    '   P <palabra> <valor> [<cantidad>]         desde la palabra (hex), <cantidad> palabras
    '                                            (decimal, 1 si falta) con ese valor (hex)
    '   F <palabra> <cantidad> <primer número>   números flexibles: desde la palabra (hex),
    '                                            <cantidad> internos numerados desde
    '                                            <primer número> (decimal); cada palabra
    '                                            guarda los 3 dígitos en los nibbles 8-11,
    '                                            4-7 y 0-3 (descriptor FL) y F en el resto.
    ' Las posiciones son de palabra: la palabra p ocupa mem(2p) (byte bajo) y mem(2p+1).

    ' Imagen de memoria del programa de fábrica de la central actual
    Private Function lee_fabrica() As Byte()
        Dim img(UBound(mem)) As Byte
        Dim campos() As String
        Dim linea As String
        Dim i As Integer

        For i = 0 To UBound(img)
            img(i) = &HFF
        Next
        Dim datos As IO.Stream = APP.GetResource("fabrica" & clsPBX.pbxID & ".txt")
        If datos Is Nothing Then Return img
        Using lector As New IO.StreamReader(datos)
            Do
                linea = lector.ReadLine()
                If linea Is Nothing Then Exit Do
                campos = linea.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                If linea.StartsWith("P ") Then
                    For i = 0 To If(campos.Length > 3, CInt(campos(3)), 1) - 1
                        escribe_palabra(img, CInt("&H" & campos(1)) + i, CInt("&H" & campos(2)))
                    Next
                ElseIf linea.StartsWith("F ") Then
                    ' El número decimal leído como hexadecimal da sus tres nibbles: 123 -> &H123
                    For i = 0 To CInt(campos(2)) - 1
                        escribe_palabra(img, CInt("&H" & campos(1)) + i, &HF000 Or CInt("&H" & (CInt(campos(3)) + i)))
                    Next
                End If
            Loop
        End Using
        Return img
    End Function

    ' Copia a mem las palabras desde..desde+cantidad-1 de la imagen de fábrica
    Private Sub copia_palabras(ByVal img() As Byte, ByVal desde As Integer, ByVal cantidad As Integer)
        Array.Copy(img, 2 * desde, mem, 2 * desde, 2 * cantidad)
    End Sub

    ' Marca el programa como modificado (o recién cargado de fábrica) y lo muestra en la barra de estado
    Public Sub actualiza_origen(ByVal de_fabrica As Boolean)
        Estado.Central = False
        Estado.Modificada = Not de_fabrica
        If de_fabrica Then
            Estado.Programa = ORIGEN_PROGRAMA.OP_FABRICA
            Estado.Archivo = ""
        End If
        If Not fMainForm Is Nothing Then fMainForm.updateStatusBar()
    End Sub

    ' Carga en mem el programa de fábrica completo de la central seleccionada (clsPBX.pbxID)
    Public Sub Programa_de_fabrica()
        Array.Copy(lee_fabrica(), mem, mem.Length)
        actualiza_origen(True)
    End Sub

    ' Vuelve a fábrica solo la placa de entradas/salidas: tablas de relés y de entradas
    Public Sub prog_fabrica_PES()
        Dim fin As Integer = clsPBX.clsINICIO_ENT_NUMERO + clsPBX.clsNUMRELES * clsPBX.clsLREN
        copia_palabras(lee_fabrica(), clsPBX.clsPLACA_ENTSAL, fin - clsPBX.clsPLACA_ENTSAL)
        actualiza_origen(False)
    End Sub

    ' Vuelve a fábrica la configuración de un interno (índice desde 0), sin tocar su número flexible
    Public Sub cargaConfInterno(ByVal index As Integer)
        Dim img() As Byte = lee_fabrica()
        For Each palabra As Integer In registros_interno(index)
            copia_palabras(img, palabra, 1)
        Next
        actualiza_origen(False)
    End Sub

    ' Palabras de memoria con la configuración de un interno (índice desde 0): registros del
    ' interno, desvíos y programación especial. No incluye sus números base ni flexible.
    Public Function registros_interno(ByVal index As Integer) As Integer()
        Dim r As New List(Of Integer)
        Dim i As Integer
        For i = 0 To 3
            r.Add(clsPBX.clsPROG_INTERNOS + 4 * index + i)
        Next
        r.Add(clsPBX.clsPROG_DESVIOS + index)
        ' Solo estas centrales guardan el número de desvío en su propia tabla
        Select Case clsPBX.pbxID
            Case clsPBX.ID.TKX_ID, clsPBX.ID.SLX_824, clsPBX.ID.CIO_64, clsPBX.ID.CIO_PPT, clsPBX.ID.CIO_160
                r.Add(clsPBX.clsNUM_DESVIO + index)
        End Select
        For i = 0 To 2
            r.Add(clsPBX.clsPROG_ESPECIAL1 + 3 * index + i)
        Next
        r.Add(clsPBX.clsALARMAS + index)
        r.Add(clsPBX.clsCAND_INT + index)
        Return r.ToArray()
    End Function

End Module
