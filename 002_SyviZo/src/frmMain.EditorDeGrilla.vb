' Places an in-place editor over a cell of the ListaPropiedades property grid, and colors status
' nodes of the tree view. GridEdit asks editar_propiedad to start an edit. That call fills
' edicion_prop with the editor kind, the choices and the limits. GridEdit then shows Combo1,
' Combo2 or Text1 over the cell, keeps it in Editor and records the cell in fila_en_edicion and
' col_en_edicion. Key handlers filter what is typed, and Enter or Escape hides the editor; leaving
' the editor or scrolling the grid runs editor_lost_focus, which saves through editar_propiedad
' unless sale_con_escape is set and then redraws the grid.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Its click handler is also run by GridEdit when the property is edited as an hour.
	''' </summary>
	Public WithEvents mnucentralEHPC As System.Windows.Forms.ToolStripMenuItem
	''' <summary>
	''' Controls the grid editor places over a cell: Combo1 for a fixed list, Combo2 for an editable
	''' list or a time, and Text1 for free text; the one in use is kept in Editor.
	''' </summary>
	Public WithEvents Combo2 As System.Windows.Forms.ComboBox
	Public WithEvents Combo1 As System.Windows.Forms.ComboBox
	Public WithEvents Text1 As System.Windows.Forms.TextBox
	
	''' <summary>
	''' Recolors the nodes under the key diss of the first root node by Index. 0 grays all of them;
	''' 1 enables only diss and anun, and the disa nodes keep the color they had; 2 enables diss,
	''' disa 0 with its msje children and anun, and grays disa 1 to disa 3 with theirs. Any other
	''' Index changes no color. The keys diss, disa 0 to disa 3 and anun must exist, since a missing
	''' key yields Nothing and the ForeColor assignment then throws.
	''' </summary>
	Public Sub updateTreeViewStatus(ByRef Index As Short)
		Dim nodo As TreeNode
		
        Dim n As TreeNode 'nodo recurrente (dependiendo del tipo de equipo,
		
		
        ' An empty tree has no first root node to index, so the method returns before the tree is
        ' hidden.
        If tvTreeView.Nodes.Count = 0 Then
            Exit Sub
        End If
		
		tvTreeView.Visible = False
		
		Select Case Index
			'//rojo
			Case 0
				'desconexión remota
				nodo = tvTreeView.Nodes(0).Nodes("diss")
				' mlDisabledColor and mlEnabledColor are OLE color values, so FromOle converts
				' them to a Color.
				nodo.ForeColor = System.Drawing.ColorTranslator.FromOle(mlDisabledColor)
				
				nodo = tvTreeView.Nodes(0).Nodes("diss").Nodes("disa 0")
				nodo.ForeColor = System.Drawing.ColorTranslator.FromOle(mlDisabledColor)
				For	Each n In nodo.Nodes 
					With n 
						' InStr returning 1 means the node name starts with msje; other children
						' of the disa node keep their color.
						If InStr(.Name, "msje") = 1 Then
							.ForeColor = System.Drawing.ColorTranslator.FromOle(mlDisabledColor)
						End If
					End With
				Next	n 
				
				nodo = tvTreeView.Nodes(0).Nodes("diss").Nodes("disa 1")
				nodo.ForeColor = System.Drawing.ColorTranslator.FromOle(mlDisabledColor)
				For	Each n In nodo.Nodes 
					With n 
						If InStr(.Name, "msje") = 1 Then
							.ForeColor = System.Drawing.ColorTranslator.FromOle(mlDisabledColor)
						End If
					End With
				Next	n 
				
				nodo = tvTreeView.Nodes(0).Nodes("diss").Nodes("disa 2")
				nodo.ForeColor = System.Drawing.ColorTranslator.FromOle(mlDisabledColor)
				For	Each n In nodo.Nodes 
					With n 
						If InStr(.Name, "msje") = 1 Then
							.ForeColor = System.Drawing.ColorTranslator.FromOle(mlDisabledColor)
						End If
					End With
				Next	n 
				
				nodo = tvTreeView.Nodes(0).Nodes("diss").Nodes("disa 3")
				nodo.ForeColor = System.Drawing.ColorTranslator.FromOle(mlDisabledColor)
				For	Each n In nodo.Nodes 
					With n 
						If InStr(.Name, "msje") = 1 Then
							.ForeColor = System.Drawing.ColorTranslator.FromOle(mlDisabledColor)
						End If
					End With
				Next	n 
				
				nodo = tvTreeView.Nodes(0).Nodes("diss").Nodes("anun")
				nodo.ForeColor = System.Drawing.ColorTranslator.FromOle(mlDisabledColor)
				
				'//amarillo
			Case 1
				'desconexión remota
				nodo = tvTreeView.Nodes(0).Nodes("diss")
				nodo.ForeColor = System.Drawing.ColorTranslator.FromOle(mlEnabledColor)
				
				nodo = tvTreeView.Nodes(0).Nodes("diss").Nodes("disa 0")
				For	Each n In nodo.Nodes 
					With n 
						If InStr(.Name, "msje") = 1 Then
						End If
					End With
				Next	n 
				
				nodo = tvTreeView.Nodes(0).Nodes("diss").Nodes("disa 1")
				For	Each n In nodo.Nodes 
					With n 
						If InStr(.Name, "msje") = 1 Then
						End If
					End With
				Next	n 
				
				nodo = tvTreeView.Nodes(0).Nodes("diss").Nodes("disa 2")
				For	Each n In nodo.Nodes 
					With n 
						If InStr(.Name, "msje") = 1 Then
						End If
					End With
				Next	n 
				
				nodo = tvTreeView.Nodes(0).Nodes("diss").Nodes("disa 3")
				For	Each n In nodo.Nodes 
					With n 
						If InStr(.Name, "msje") = 1 Then
						End If
					End With
				Next	n 
				
				nodo = tvTreeView.Nodes(0).Nodes("diss").Nodes("anun")
				nodo.ForeColor = System.Drawing.ColorTranslator.FromOle(mlEnabledColor)
				
				'//Verde
			Case 2
				'desconexión remota
				nodo = tvTreeView.Nodes(0).Nodes("diss")
				nodo.ForeColor = System.Drawing.ColorTranslator.FromOle(mlEnabledColor)
				
				nodo = tvTreeView.Nodes(0).Nodes("diss").Nodes("disa 0")
				nodo.ForeColor = System.Drawing.ColorTranslator.FromOle(mlEnabledColor)
				For	Each n In nodo.Nodes 
					With n 
						If InStr(.Name, "msje") = 1 Then
							.ForeColor = System.Drawing.ColorTranslator.FromOle(mlEnabledColor)
						End If
					End With
				Next	n 
				
				nodo = tvTreeView.Nodes(0).Nodes("diss").Nodes("disa 1")
				nodo.ForeColor = System.Drawing.ColorTranslator.FromOle(mlDisabledColor)
				For	Each n In nodo.Nodes 
					With n 
						If InStr(.Name, "msje") = 1 Then
							.ForeColor = System.Drawing.ColorTranslator.FromOle(mlDisabledColor)
						End If
					End With
				Next	n 
				
				nodo = tvTreeView.Nodes(0).Nodes("diss").Nodes("disa 2")
				nodo.ForeColor = System.Drawing.ColorTranslator.FromOle(mlDisabledColor)
				For	Each n In nodo.Nodes 
					With n 
						If InStr(.Name, "msje") = 1 Then
							.ForeColor = System.Drawing.ColorTranslator.FromOle(mlDisabledColor)
						End If
					End With
				Next	n 
				
				nodo = tvTreeView.Nodes(0).Nodes("diss").Nodes("disa 3")
				nodo.ForeColor = System.Drawing.ColorTranslator.FromOle(mlDisabledColor)
				For	Each n In nodo.Nodes 
                    With n
                        If InStr(.Name, "msje") = 1 Then
                            .ForeColor = System.Drawing.ColorTranslator.FromOle(mlDisabledColor)
                        End If
                    End With
                Next	n 
                nodo = tvTreeView.Nodes(0).Nodes("diss").Nodes("anun")
                nodo.ForeColor = System.Drawing.ColorTranslator.FromOle(mlEnabledColor)
		End Select
		tvTreeView.Visible = True
	End Sub
	
	''' <summary>
	''' Clears the grid before Mostrar_propiedades fills it for the node whose key is nodoName; the
	''' tree's click handler does the same with the clicked node's Name.
	''' </summary>
	Public Sub updateInfoOnListView(ByVal nodoName As String)
		ListaPropiedades.Clear()
		Mostrar_propiedades(nodoName)
	End Sub
	
	Private Sub tvtreeview_NodeClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvTreeView.NodeMouseClick
		Dim Node As System.Windows.Forms.TreeNode = eventArgs.Node
		ListaPropiedades.Clear()
		Mostrar_propiedades(Node.Name)
	End Sub
	
	''' <summary>
	''' While a time is being edited, Combo2 works in overwrite mode: each digit key replaces the
	''' character at the caret and the caret moves on, and index 2 is never overwritten.
	''' Combo2_KeyPress drops every character in this mode, so this handler is the only place the
	''' text changes. Example: text 12:34 with the caret at 1 and the key 5 gives 15:34, with the
	''' caret at 3.
	''' </summary>
	Private Sub Combo2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Combo2.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		Dim i, j As Short
		Dim nuevo As String
		
		nuevo = ""
		If Not editando_horario Then Exit Sub
		
		' Collapses any selection, so a digit overwrites one character instead of acting on the
		' selection.
		Combo2.SelectionLength = 0
		
		' Delete is cancelled, so the time keeps its fixed layout.
		If KeyCode = Keys.Delete Then eventArgs.Handled = True
		' Backspace only moves the caret left; nothing is deleted, because KeyPress discards the
		' character.
		If KeyCode = Keys.Back Then
			If Combo2.SelectionStart > 0 Then
				Combo2.SelectionStart = Combo2.SelectionStart - 1
			End If
		End If
		If KeyCode >= 48 And KeyCode <= 58 Then
			' A caret at index 2 is moved past it, so a digit typed there lands at index 3.
			If Combo2.SelectionStart = 2 Then Combo2.SelectionStart = 3
			' Rebuilds the five characters, taking the typed digit at the caret and the old text
			' everywhere else; past the end of a shorter text, Mid returns an empty string.
			For i = 0 To 4
				If i = Combo2.SelectionStart Then
					nuevo = nuevo & Chr(KeyCode)
				Else
					nuevo = nuevo & Mid(Combo2.Text, i + 1, 1)
				End If
			Next 
			j = Combo2.SelectionStart
			Combo2.Text = nuevo
			' After index 1 the caret jumps two places, over index 2; elsewhere it advances one.
			If j <> 1 Then
				Combo2.SelectionStart = j + 1
			Else
				Combo2.SelectionStart = j + 2
			End If
		End If
	End Sub
	
	''' <summary>
	''' Rejected characters and characters beyond Long_maxima become 0 and are marked handled. The
	''' length limit applies only when Long_maxima is not 0. It does not apply to backspace, or
	''' while text is selected, since the typed character then replaces the selection. Example: with
	''' Long_maxima 4 and text 1234, typing 5 with no selection is blocked, but is allowed when 34
	''' is selected.
	''' </summary>
	Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If Not tecla_permitida(KeyAscii) Then
			KeyAscii = 0
		End If
		
		If edicion_prop.Long_maxima <> 0 Then
			If KeyAscii <> 8 Then
				If Text1.SelectionLength <= 0 Then
					If Text1.SelectionStart = edicion_prop.Long_maxima Or VB.Len(Text1.Text) = edicion_prop.Long_maxima Then
						KeyAscii = 0
					End If
				End If
			End If
		End If
SALIDA: 
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	''' <summary>
	''' Filters as Text1_KeyPress does, except that while a time is being edited every character is
	''' dropped, because Combo2_KeyDown has already written the digit.
	''' </summary>
	Private Sub Combo2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo2.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If Not tecla_permitida(KeyAscii) Then
			KeyAscii = 0
		End If
		
		If Not editando_horario Then
			If edicion_prop.Long_maxima <> 0 Then
				If KeyAscii <> 8 Then
					If Combo2.SelectionLength <= 0 Then
						If Combo2.SelectionStart = edicion_prop.Long_maxima Or VB.Len(Combo2.Text) = edicion_prop.Long_maxima Then
							KeyAscii = 0
						End If
					End If
				End If
			End If
		Else 
			KeyAscii = 0
		End If
SALIDA: 
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	''' <summary>
	''' Digits always pass. Any other character passes only if it is backspace, one of * # P Q p q
	''' when Admite_car_agenda is set, or * when Admite_asterisco is set. Example: # with
	''' Admite_car_agenda off returns False, and so does the letter a. Enter and Escape are rejected
	''' too, which discards only their character; the KeyUp handlers still see those keys.
	''' </summary>
	Private Function tecla_permitida(ByRef KeyAscii As Short) As Boolean
		tecla_permitida = True
		
		If KeyAscii < 48 Or KeyAscii > 57 Then 'si es un número no hay restricción
			If edicion_prop.Admite_car_agenda Then
				If Chr(KeyAscii) = "*" Then Exit Function
				If Chr(KeyAscii) = "#" Then Exit Function
				If Chr(KeyAscii) = "P" Then Exit Function
				If Chr(KeyAscii) = "Q" Then Exit Function
				If Chr(KeyAscii) = "p" Then Exit Function
				If Chr(KeyAscii) = "q" Then Exit Function
			End If
			If KeyAscii <> 8 Then
				If Not (edicion_prop.Admite_asterisco And KeyAscii = 42) Then tecla_permitida = False
			End If
		End If
SALIDA: 
		
	End Function
	
	''' <summary>
	''' The three KeyUp handlers share editor_key_up; Shift holds the modifier bits taken from the
	''' upper word of KeyData.
	''' </summary>
	Private Sub Combo1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Combo1.KeyUp
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		editor_key_up(KeyCode, Shift)
	End Sub
	
	Private Sub Combo2_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Combo2.KeyUp
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		editor_key_up(KeyCode, Shift)
	End Sub
	
	Private Sub Text1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyUp
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		editor_key_up(KeyCode, Shift)
	End Sub
	
	''' <summary>
	''' Enter or Escape hides and disables the editor; the save or discard then happens in
	''' editor_lost_focus, which the Leave events run.
	''' </summary>
	Private Sub editor_key_up(ByRef KeyCode As Short, ByRef Shift As Short)
		If Editor Is Nothing Then Exit Sub
		
		' Set by the grid's KeyPress right after GridEdit, so the first key-up after opening,
		' which comes from the key that opened the editor, is consumed here and does not close the
		' editor.
		If Comenzando_a_editar Then
			Comenzando_a_editar = False
			Exit Sub
		End If
		
		Select Case KeyCode
			Case System.Windows.Forms.Keys.Escape
				' The flag tells editor_lost_focus, which runs when the editor loses focus, to
				' drop the value instead of saving it. It is set first: hiding the focused editor
				' can already move the focus.
				sale_con_escape = True
				Editor.Visible = False
				Editor.Enabled = False
			' Moving the focus to the grid raises Leave while sale_con_escape is False, so the
			' value is stored.
			Case System.Windows.Forms.Keys.Enter
				Editor.Visible = False
				Editor.Enabled = False
				ListaPropiedades.Focus()
		End Select
	End Sub
	
	Private Sub Combo1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.Leave
		editor_lost_focus()
	End Sub
	
	Private Sub Combo2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.Leave
		editor_lost_focus()
	End Sub
	
	Private Sub Text1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Leave
		editor_lost_focus()
	End Sub
	
	''' <summary>
	''' Unless Escape was pressed, saves the text of the control matching edicion_prop.Editor
	''' through editar_propiedad with Guardar_edicion and the cell recorded by GridEdit. An invalid
	''' result hides the editor, moves the grid to column 0 and shows the message for that result; a
	''' valid one marks the data modified. In both cases the editor is then hidden, the grid is
	''' rebuilt for Clave_nodo_visible and the Escape flag is cleared for the next edit.
	''' </summary>
	Private Sub editor_lost_focus()
		Dim accion As Acciones_de_edicion
		Dim texto_editado As String
		
		' Until an editor has been assigned, there is nothing to save.
		If Editor Is Nothing Then Exit Sub
		
		If Not sale_con_escape Then '⇔//esta es la validación cuando se lleva con enter el valor en la grilla
			
			' Chosen by edicion_prop.Editor, not by Editor, so the text comes from the control
			' GridEdit set up for this property kind.
			Select Case edicion_prop.Editor
				Case Editor_de_propiedades.LISTA_FIJA
					'//cause que al pasar de linea con esta foc se lleve el valor
					accion = Acciones_de_edicion.Guardar_edicion
					texto_editado = Combo1.Text
					editar_propiedad(accion, texto_editado, fila_en_edicion, col_en_edicion)
				Case Editor_de_propiedades.TEXT_BOX
					'//cause que al pasar de linea con esta foc se lleve el valor
					accion = Acciones_de_edicion.Guardar_edicion
					texto_editado = Text1.Text
					editar_propiedad(accion, texto_editado, fila_en_edicion, col_en_edicion)
				Case Editor_de_propiedades.LISTA_EDITABLE
					accion = Acciones_de_edicion.Guardar_edicion
					texto_editado = Combo2.Text
					editar_propiedad(accion, texto_editado, fila_en_edicion, col_en_edicion)
			End Select
			
			If edicion_prop.Resultado <> RESULTADOS_EDICION.VALIDO Then 
				Editor.Visible = False
				ListaPropiedades.Col = 0
				MsgBox(msg_de_error(edicion_prop.Resultado), MsgBoxStyle.Exclamation, "Error de Edición")
			Else
				' Estado.Central is cleared and Modificada set before Actualiza_estado runs with
				' the new state.
				Estado.Central = False
				Estado.Modificada = True
				Actualiza_estado()
			End If
		End If
		
		Editor.Visible = False
		Editor.Enabled = False
		
		' Runs after both a save and a discard; muestra_flexibles follows only when the edit set
		' modifico_flexible.
		Mostrar_propiedades(Clave_nodo_visible)
		If edicion_prop.modifico_flexible Then
			muestra_flexibles()
		End If
		
		sale_con_escape = False 'esta es una bandera para el evento change del fexgrid, cuando se selecciona con el mouse
		'un nuevo valor
		
		If ListaPropiedades.Enabled Then ListaPropiedades.Focus() 'se deja el foco en la grilla cuando se hace con enter
	End Sub
	
	Private Sub ListaPropiedades_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListaPropiedades.DblClick
		' Key 0 means the editor opens with no typed first character.
		GridEdit(0)
	End Sub
	
	Private Sub ListaPropiedades_KeyUpEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSFlexGridLib.DMSFlexGridEvents_KeyUpEvent) Handles ListaPropiedades.KeyUpEvent
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	Private Sub ListaPropiedades_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles ListaPropiedades.KeyPressEvent
		GridEdit(eventArgs.keyAscii)
		Comenzando_a_editar = True
	End Sub
	
	''' <summary>
	''' Asks editar_propiedad, with Iniciar_edicion and the typed character, to describe the current
	''' cell, then acts on edicion_prop.Editor. A fixed value gets a message, and a time goes to the
	''' mnucentralEHPC handler. Any other kind gets an in-place control, filled from
	''' edicion_prop.Lista and placed over the cell.
	''' </summary>
	Public Sub GridEdit(ByRef KeyAscii As Short)
		Dim j As Short
		
		If ListaPropiedades.Col = 0 Then Exit Sub 'no se edita la primer columna
		
		' Reset first, so that if editar_propiedad sets no kind, none of the cases below matches a
		' kind left from an earlier edit.
		edicion_prop.Editor = Editor_de_propiedades.SIN_EDITOR
		' Row and Col are in parentheses, so they are passed as values, and even a ByRef parameter
		' of editar_propiedad cannot move the grid's current cell.
		editar_propiedad(Acciones_de_edicion.Iniciar_edicion, Chr(KeyAscii), (ListaPropiedades.Row), (ListaPropiedades.Col))
		
		If edicion_prop.Editor = Editor_de_propiedades.NO_EDITABLE Then
			MessageBox.Show("El valor de esta propiedad" & vbCrLf & "no es editable, sino que esta" & vbCrLf & "determinado por el sistema" & vbCrLf & "y los parámetros de configuración.", "Programador Callavia", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
			Exit Sub
		End If
		
		If edicion_prop.Editor = Editor_de_propiedades.EDICION_HORA Then
			mnucentralEHPC_Click(mnucentralEHPC, New System.EventArgs())
			Exit Sub
		End If
		
		'⇔////ahora configuro el editor para mostrarlo en la grilla
		fila_en_edicion = ListaPropiedades.Row
		col_en_edicion = ListaPropiedades.Col
		' Turns the digit-overwrite handling in Combo2's KeyDown and KeyPress on for a time, and
		' off for every other editor.
		editando_horario = edicion_prop.Edita_hora
		
		Select Case edicion_prop.Editor
			Case Editor_de_propiedades.LISTA_FIJA
				Combo1.Items.Clear()
				' Lista holds the choices from index 0 to UBound, and indice selects the current
				' one.
				For j = 0 To UBound(edicion_prop.Lista)
					Combo1.Items.Add((edicion_prop.Lista(j)))
				Next 
				Combo1.SelectedIndex = edicion_prop.indice
				Editor = Combo1
				'//aqui alinea con la fila actual de la grilla
				Editor.Top = VB6.TwipsToPixelsY(ListaPropiedades.CellTop + VB6.PixelsToTwipsY(ListaPropiedades.Top) - 50)
			Case Editor_de_propiedades.TEXT_BOX
				Text1.Text = edicion_prop.Lista(0)
				Editor = Text1
				' The text box also takes the cell's height, and unlike the combos it is not
				' shifted up.
				Editor.Height = VB6.TwipsToPixelsY(ListaPropiedades.CellHeight)
				Editor.Top = VB6.TwipsToPixelsY(ListaPropiedades.CellTop + VB6.PixelsToTwipsY(ListaPropiedades.Top))
			Case Editor_de_propiedades.LISTA_EDITABLE
				Combo2.Items.Clear()
				For j = 0 To UBound(edicion_prop.Lista)
					Combo2.Items.Add((edicion_prop.Lista(j)))
				Next 
				Combo2.SelectedIndex = edicion_prop.indice
				Editor = Combo2
                'aqui alinea con la fila actual de la grilla
                Editor.Top = VB6.TwipsToPixelsY(ListaPropiedades.CellTop + VB6.PixelsToTwipsY(ListaPropiedades.Top) - 50)
        End Select
        'posiciona el editor
        If Editor Is Nothing Then Exit Sub
        Editor.Enabled = True
        ' Kept hidden while its position and width are set, then shown.
        Editor.Visible = False
        Editor.Left = VB6.TwipsToPixelsX(ListaPropiedades.CellLeft + VB6.PixelsToTwipsX(ListaPropiedades.Left))
        ' The last column is narrowed by 60 twips, or by 280 when a vertical scroll bar is
        ' expected. Example: a last cell 2000 twips wide with a scroll bar gives an editor 1720
        ' twips wide.
        If Not hay_scrollbars_verticales() Then
            If ListaPropiedades.Col + 1 = ListaPropiedades.Cols Then
                Editor.Width = VB6.TwipsToPixelsX(ListaPropiedades.CellWidth - 60)
            Else
                Editor.Width = VB6.TwipsToPixelsX(ListaPropiedades.CellWidth)
            End If
        Else
            If ListaPropiedades.Col + 1 = ListaPropiedades.Cols Then
                Editor.Width = VB6.TwipsToPixelsX(ListaPropiedades.CellWidth - 280)
            Else
                Editor.Width = VB6.TwipsToPixelsX(ListaPropiedades.CellWidth)
            End If
        End If

        Editor.Visible = True
        Editor.Focus()
        ' Combo1 is a fixed list and its caret is not moved. For the other editors, SelectionStart
        ' is set through late binding with CObj, as Control has no such property.
        If Not Editor Is Combo1 Then
            If (KeyAscii >= 48 And KeyAscii <= 57) Or KeyAscii = 42 Then
                If Not editando_horario Then
                    ' The key that opened the editor is its first character: the caret goes after it.
                    CObj(Editor).SelectionStart = Len(Editor.Text)
                End If
            End If
        End If
    End Sub
	
	''' <summary>
	''' Estimates the height of all rows as Rows times the height of row 1, plus 66 twips, and
	''' compares it with the grid's height in twips, so rows of other heights are not counted
	''' exactly. Example: 20 rows of 240 twips need 4866 twips, more than a grid 4500 twips high, so
	''' the result is True.
	''' </summary>
	Private Function hay_scrollbars_verticales() As Boolean
		Dim nrw As Short
		Dim rh As Short
		Dim grd_ht As Short
		Dim req_ht As Integer
		
		nrw = ListaPropiedades.Rows
		rh = ListaPropiedades.get_RowHeight(1)
		grd_ht = VB6.PixelsToTwipsY(ListaPropiedades.Height)
		
		' Copied into the Integer first so the product is taken in Integer: 200 rows of 240 twips
		' give 48000, which is beyond the range of Short.
		req_ht = nrw
		req_ht = req_ht * rh
		req_ht = req_ht + (33 * 2)
		
		If req_ht > grd_ht Then
			hay_scrollbars_verticales = True
		Else
			hay_scrollbars_verticales = False
		End If
	End Function
	
	Private Sub ListaPropiedades_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListaPropiedades.Scroll
		' The editor is placed once from the cell's position and does not follow a scroll, so
		' scrolling saves the pending value and closes the editor. With no editor open there is
		' nothing to save.
		If Editor Is Nothing OrElse Not Editor.Visible Then Exit Sub
		sale_con_escape = False 'lleva el valor también
		editor_lost_focus()
	End Sub
End Class
