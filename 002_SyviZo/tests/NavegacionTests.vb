Option Strict Off
Option Explicit On

Imports System.Linq

' Recorrer el árbol (trabajo 3): cada clase de nodo, tocada con el mouse, llena la grilla con sus
' propiedades, o muestra el panel "sin datos" si es una categoría; las extensiones con sus tres
' pestañas. Mostrar_propiedades calla sus errores y deja la grilla oculta: eso es lo que se mira.
' Editar en la grilla (trabajo 4) y ver los valores numéricos (trabajo 5).
<Collection("mem")>
Public Class NavegacionTests

    Private Shared Function Nodos(ByVal lista As TreeNodeCollection) As IEnumerable(Of TreeNode)
        Return lista.Cast(Of TreeNode).SelectMany(Function(n) {n}.Concat(Nodos(n.Nodes)))
    End Function

    ' Lo que muestra la grilla: las celdas de la primera fila de datos, o "sin datos"
    Private Shared Function Mostrado(ByVal f As frmMain) As String
        If f.fraNoDatos.Visible Then Return "sin datos"
        If Not f.ListaPropiedades.Visible Then Return ""
        Dim textos As New List(Of String)
        With f.ListaPropiedades
            .Row = 1
            For j = 0 To .Cols - 1
                .Col = j
                textos.Add(.Text)
            Next
        End With
        Return String.Join("|", textos).Trim("|"c)
    End Function

    <Theory>
    <InlineData(1)>
    <InlineData(4)>
    <InlineData(5)>
    <InlineData(7)>
    Public Sub Cada_clase_de_nodo_llena_la_grilla_o_muestra_su_categoria(ByVal modelo As Integer)
        Dim vacios As New List(Of String)
        Dim clases As New HashSet(Of String)
        Dim pestanas As New List(Of String)
        Dim vistos = EnUI(Sub()
                              Dim f = Principal()
                              frmMain.saveAndChangePBX(modelo)
                              ' los dos primeros nodos de cada clase (las 4 letras de la clave)
                              For Each grupo In Nodos(f.tvTreeView.Nodes).GroupBy(Function(n) Left(n.Name, 4))
                                  clases.Add(grupo.Key)
                                  For Each n In grupo.Take(2)
                                      Tocar(f, n)
                                      If Mostrado(f) = "" Then vacios.Add(n.Name & " " & n.Text)
                                  Next
                              Next
                              ' las pestañas de un interno: general, entrantes, salientes
                              Dim interno = Nodos(f.tvTreeView.Nodes).First(Function(n) Left(n.Name, 4) = "intn")
                              Tocar(f, interno)
                              pestanas.Add(Mostrado(f))
                              For x = 0 To f.tabPropiedades.Width Step 4
                                  Dim antes = f.tabPropiedades.SelectedItem.Index
                                  Evento(f.tabPropiedades, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, x, 5, 0))
                                  If f.tabPropiedades.SelectedItem.Index <> antes Then pestanas.Add(Mostrado(f))
                              Next
                              Evento(f.tabPropiedades, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 2, 5, 0))
                          End Sub)
        Assert.Empty(vistos)
        Assert.Empty(vacios)
        Assert.Contains("intn", clases)
        Assert.Contains("cent", clases)
        Assert.Equal(3, pestanas.Count)
        Assert.Equal(3, pestanas.Distinct().Count())
    End Sub

    Private Shared Sub Tocar(ByVal f As frmMain, ByVal n As TreeNode)
        Evento(f.tvTreeView, "OnNodeMouseClick", New TreeNodeMouseClickEventArgs(n, MouseButtons.Left, 1, 0, 0))
    End Sub

    ' La fila con esa etiqueta, con su celda de valor como celda actual
    Private Shared Function Fila(ByVal f As frmMain, ByVal etiqueta As String) As Short
        With f.ListaPropiedades
            .Col = 0
            For n As Short = 1 To .Rows - 1
                .Row = n
                If .Text = etiqueta Then
                    .Col = 1
                    Return n
                End If
            Next
        End With
        Throw New ArgumentException(etiqueta)
    End Function

    ' Doble clic en la columna de valores de la fila con esa etiqueta; devuelve la fila
    Private Shared Function Editar(ByVal f As frmMain, ByVal etiqueta As String) As Short
        Editar = Fila(f, etiqueta)
        Evento(f.ListaPropiedades, "OnDoubleClick", EventArgs.Empty)
    End Function

    Private Shared Function Valor(ByVal f As frmMain, ByVal fila As Short) As String
        f.ListaPropiedades.Row = fila
        f.ListaPropiedades.Col = 1
        Return f.ListaPropiedades.Text
    End Function

    <Fact>
    Public Sub Edicion_en_la_grilla_guarda_y_marca_el_cambio_y_rechaza_lo_no_valido_o_no_editable()
        Dim servicio, numero As String
        Dim hora As Integer
        Dim vistos = EnUI(Sub()
                              Dim f = Principal()
                              frmMain.saveAndChangePBX(1)
                              Tocar(f, f.tvTreeView.Nodes("cent"))
                              Estado.Modificada = False
                              Dim fila = Editar(f, "Servicio")                ' lista fija
                              Assert.True(f.Combo1.Visible)
                              f.Combo1.Text = "Diurno"
                              f.ListaPropiedades.Focus()                      ' deja el editor
                              servicio = Valor(f, fila)
                              f.mnuVerNum.PerformClick()                      ' Ver > Mostrar valores numéricos
                              numero = Valor(f, fila)
                              f.mnuVerNum.PerformClick()
                              Assert.Equal("Diurno", Valor(f, fila))
                              Editar(f, "Hora de conmutación a nocturno")     ' hh:mm
                              Assert.True(f.Combo2.Visible)
                              Dim supr As New KeyEventArgs(Keys.Delete)
                              Evento(f.Combo2, "OnKeyDown", supr)
                              Assert.True(supr.Handled)                       ' Supr no borra en el horario
                              f.Combo2.Text = "25:00"
                              f.ListaPropiedades.Focus()
                              hora = Palabra(clsPBX.clsHORA_NOCTURNO)
                              ' desplazar la grilla con el editor ya cerrado no vuelve a guardar
                              Evento(f.ListaPropiedades, "OnMouseWheel", New MouseEventArgs(MouseButtons.None, 0, 0, 0, -120))
                              Editar(f, "Versión de software (central inteligente)")
                          End Sub)
        Assert.Equal("Diurno", servicio)
        Assert.Equal(0, mem(2 * clsPBX.clsDN))
        Assert.True(Estado.Modificada)
        Assert.Equal("0", numero)
        Assert.Equal(&HFFFF, hora)
        Assert.Equal(2, vistos.Count)
        Assert.Contains("El horario ingresado no es válido", vistos(0))
        Assert.Contains("no es editable", vistos(1))
    End Sub

    <Fact>
    Public Sub Internos_virtuales_y_Android_agregados_sin_clave_quedan_todos()
        Dim virtuales As New colInternosVirtuales, androides As New colInternosAndroides
        virtuales.Add() : virtuales.Add()
        androides.Add() : androides.Add()
        Assert.Equal(2, virtuales.Count)
        Assert.Equal(2, androides.Count)
    End Sub

    <Fact>
    Public Sub La_cifra_tecleada_sobre_la_celda_empieza_el_valor_y_las_siguientes_se_agregan()
        Dim vistos = EnUI(Sub()
                              Dim f = Principal()
                              frmMain.saveAndChangePBX(1)
                              Tocar(f, f.tvTreeView.Nodes("cent"))
                              Editar(f, "Hora de conmutación a nocturno")     ' un horario antes no cambia nada
                              f.ListaPropiedades.Focus()
                              Tocar(f, Nodos(f.tvTreeView.Nodes).First(Function(n) n.Name = "intn 1"))   ' Int. 101
                              Fila(f, "Candado")
                              Evento(f.ListaPropiedades, "OnKeyPress", New KeyPressEventArgs("5"c))
                              f.Text1.SelectedText = "678"                    ' lo que hacen las teclas siguientes
                              f.ListaPropiedades.Focus()
                          End Sub)
        Assert.Empty(vistos)
        Assert.Equal(&H5678, Palabra(clsPBX.clsCAND_INT + 1))
    End Sub

End Class
