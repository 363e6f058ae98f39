Option Explicit On

' Copia la configuración del interno elegido en el árbol (sus registros, ver registros_interno)
' a los internos que se marcan; los números base y flexible de cada interno no cambian.
Public Class frmContextInterno
    Private origen As Integer               ' índice (desde 0) del interno que se copia
    Private indices As New List(Of Integer) ' índice de cada renglón de la lista

    ''' <summary>
    ''' The list is rebuilt on each showing, so the source is whatever node is selected at that
    ''' moment. Hiding the form does nothing.
    ''' </summary>
    Private Sub frmContextInterno_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        Dim interno As clsInterno

        If Not Me.Visible Then Exit Sub
        interno = Central.Internos(fMainForm.getSelectedNode())
        ' Miclave_num counts from 1, while registros_interno expects an index counting from 0.
        origen = interno.Miclave_num - 1
        ' Substring(6) drops the first six characters of Nombre and throws if the name is shorter.
        Label1.Text = "Copiar la configuración del interno " & Trim(interno.Nombre.Substring(6)) & _
                      " a los internos marcados" & vbCrLf & "(sus números base y flexible no cambian)."
        CheckedListBox1.Items.Clear()
        indices.Clear()
        For Each interno In Central.Internos
            If interno.Miclave_num - 1 <> origen Then
                CheckedListBox1.Items.Add(Trim(interno.Nombre.Substring(6)) & " [" & interno.calcular_propiedad(2, 1) & "]")
                ' Because the source is left out, the row number differs from the index after it,
                ' so indices maps each row back.
                indices.Add(interno.Miclave_num - 1)
            End If
        Next
    End Sub

    Private Sub Todos_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Todos_Button.Click
        For i As Integer = 0 To CheckedListBox1.Items.Count - 1
            CheckedListBox1.SetItemChecked(i, True)
        Next
    End Sub

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim desde() As Integer = registros_interno(origen)
        Dim hasta() As Integer

        If CheckedListBox1.CheckedIndices.Count = 0 Then
            MessageBox.Show("Marque los internos que recibirán la configuración.", "Programador Callavia", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' For one central, registros_interno returns the same layout for every index, so desde(j)
        ' and hasta(j) are matching words. For example, copying from 0 to 2 moves
        ' PROG_INTERNOS+0..3 to PROG_INTERNOS+8..11.
        For Each renglon As Integer In CheckedListBox1.CheckedIndices
            hasta = registros_interno(indices(renglon))
            For j As Integer = 0 To UBound(desde)
                ' Two bytes are exactly one word, so each register is copied whole.
                Array.Copy(mem, 2 * desde(j), mem, 2 * hasta(j), 2)
            Next
        Next
        ' The copy counts as an edit, so the program is marked modified and is no longer the
        ' factory or central copy.
        actualiza_origen(False)
        MessageBox.Show("La configuración ha sido copiada a " & CheckedListBox1.CheckedIndices.Count & " internos.", "Programador Callavia", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ' Setting DialogResult closes the dialog when it is shown modally.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

End Class
