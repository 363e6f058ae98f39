' Shows and edits the properties of whichever configuration item is selected in the tree, choosing
' the target object from the first four characters of its node key. Mostrar_propiedades stores the
' key in Clave_nodo_visible and fills the ListaPropiedades grid from it; editar_propiedad later
' reads that same field to route grid edits, so an item must be displayed before it can be edited.
' Category nodes with no properties get a title and an explanatory text frame from
' showFrameNoDatos instead. validateSettings concatenates the text returned by the validators and
' shows it, or a no-problems message, in one message box.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Microsoft.VisualBasic.Interaction
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form
    '***************************************************************************
    '  Este formulario es el formulario principal de la aplicación
    '***************************************************************************

    Public WithEvents Label2 As System.Windows.Forms.Label

    ''' <summary>
    ''' Routes an edit from the grid to the item selected in Mostrar_propiedades, using the prefix
    ''' of Clave_nodo_visible rather than any argument to pick the target. For most item types an
    ''' edit in column 0 is ignored; the cases from "tral" down are forwarded for any column. The
    ''' arguments are passed ByRef down to the target, so changes it makes to accion or valor reach
    ''' the caller.
    ''' </summary>
    Private Sub editar_propiedad(ByRef accion As Acciones_de_edicion, ByRef valor As String, ByRef fila As Short, ByRef columna As Short)
        ' Reset on every call, as Mostrar_propiedades also does, so the shared edicion_prop
        ' carries this text whatever ran before.
        edicion_prop.Cadena_No_asignado = "No asignado"
        'Decidir corresponde a que clave nodo se pulsa
        Select Case Strings.Left(Clave_nodo_visible, 4)
            Case "cent"
                If columna = 0 Then Exit Sub
                Central.editar_propiedad(accion, valor, fila, 0)
            Case "intn"
                If columna = 0 Then Exit Sub
                ' Only this case and the display of "intn"/"ipin" pass a page number, taken from
                ' the selected tab's Index minus one (Index 1 gives page 0); it must match the
                ' page shown when the grid was filled.
                Central.Internos(Clave_nodo_visible).editar_propiedad(accion, valor, fila, tabPropiedades.SelectedItem.Index - 1)
            Case "grat"
                If columna = 0 Then Exit Sub
                Central.Grupos_de_at(Clave_nodo_visible).editar_propiedad(accion, valor, fila)
            Case "gfpi"
                If columna = 0 Then Exit Sub
                Central.Grupos_de_fpi(Clave_nodo_visible).editar_propiedad(accion, valor, fila)
            Case "puls"
                If columna = 0 Then Exit Sub
                ' Grupos_de_puls and the DISA messages also receive the column, unlike the other
                ' keyed collections above.
                Central.Grupos_de_puls(Clave_nodo_visible).editar_propiedad(accion, valor, fila, columna)
            Case "ivir"
                If columna = 0 Then Exit Sub
                Central.InternosVirtuales(Clave_nodo_visible).editar_propiedad(accion, valor, fila)
            Case "iand"
                If columna = 0 Then Exit Sub
                Central.InternosAndroides(Clave_nodo_visible).editar_propiedad(accion, valor, fila)
            Case "lurn"
                If columna = 0 Then Exit Sub
                Central.Externos(Clave_nodo_visible).editar_propiedad(accion, valor, fila)
            Case "lucb"
                If columna = 0 Then Exit Sub
                Central.Lualus(Clave_nodo_visible).editar_propiedad(accion, valor, fila)
            Case "lutb"
                If columna = 0 Then Exit Sub
                Central.Lua_tablas(Clave_nodo_visible).editar_propiedad(accion, valor, fila)
            Case "voic"
                If columna = 0 Then Exit Sub
                Central.VoIPs(Clave_nodo_visible).editar_propiedad(accion, valor, fila)
            Case "grlu"
                If columna = 0 Then Exit Sub
                Central.Grupos_de_lu(Clave_nodo_visible).editar_propiedad(accion, valor, fila)
            Case "ageg"
                If columna = 0 Then Exit Sub
                Central.AgendaGeneral.editar_propiedad(accion, valor, fila)
            Case "tbpp"
                If columna = 0 Then Exit Sub
                Central.Tablas_de_perm_proh(Clave_nodo_visible).editar_propiedad(accion, valor, fila)
            Case "tanu"
                If columna = 0 Then Exit Sub
                Central.Tablas_de_numeracion(Clave_nodo_visible).editar_propiedad(accion, valor, fila)
            Case "disa"
                If columna = 0 Then Exit Sub
                Central.DISAs(Clave_nodo_visible).editar_propiedad(accion, valor, fila)
            Case "msje"
                If columna = 0 Then Exit Sub
                ' Message items are stored inside their DISA's colMsjs collection, so the owning
                ' DISA key is first derived from the message number.
                Dim myParentTag As String = getParentTag(Clave_nodo_visible)
                Central.DISAs(myParentTag).colMsjs(Clave_nodo_visible).editar_propiedad(accion, valor, fila, columna)
            Case "anun"
                If columna = 0 Then Exit Sub
                Central.Anunciador.editar_propiedad(accion, valor, fila)
            Case "agin"
                If columna = 0 Then Exit Sub
                ' A personal agenda is reached through its interno: the four-character prefix is
                ' swapped, so "agin7" looks up Central.Internos("intn7").
                Central.Internos("intn" & Strings.Right(Clave_nodo_visible, Len(Clave_nodo_visible) - 4)).MiAgenda.editar_propiedad(accion, valor, fila)
            ' From here on there is no column 0 check; these objects receive the column and handle
            ' it themselves.
            Case "tral"
                Central.Tabla_de_rall.editar_propiedad(accion, valor, fila, columna)
            Case "remo" ' Relés
                Central.ReleConf.editar_propiedad(accion, valor, fila, columna)
            Case "refe"
                Central.ReleFecha.editar_propiedad(accion, valor, fila, columna)
            Case "redi"
                Central.ReleDia.editar_propiedad(accion, valor, fila, columna)
            Case "enre" ' Entradas de Relé
                Central.EntradaRele.editar_propiedad(accion, valor, fila, columna)
            Case "enin"
                Central.EntradaInterno.editar_propiedad(accion, valor, fila, columna)
            Case "enag"
                Central.EntradaAgenda.editar_propiedad(accion, valor, fila, columna)
            Case "ennu"
                Central.EntradaNumero.editar_propiedad(accion, valor, fila, columna)
            ' Any prefix not listed, including category nodes and "ipin", marks the edit as not
            ' editable.
            Case Else
                edicion_prop.Editor = Editor_de_propiedades.NO_EDITABLE
        End Select
    End Sub
    ''' <summary>
    ''' Maps a message key to the key of the DISA that owns it, in blocks of 26 numbers taken from
    ''' the text after the first four characters. For example "msje30" gives 30, which falls in 26
    ''' to 51 and returns "disa 1"; 0 to 25 gives "disa 0", 52 to 77 "disa 2", above 77 "disa 3". A
    ''' key with another prefix or a negative number returns an empty string, and a suffix
    ''' Convert.ToInt32 cannot parse throws.
    ''' </summary>
    Private Function getParentTag(ByRef st As String) As String
        Dim idx As String = Strings.Right(st, Len(st) - 4)
        Dim tagtype As String = Strings.Left(st, 4)
        Dim parentTag As String = ""
        If tagtype = "msje" Then
            If Convert.ToInt32(idx) >= 0 And Convert.ToInt32(idx) <= 25 Then parentTag = "disa 0"
            If Convert.ToInt32(idx) > 25 And Convert.ToInt32(idx) <= 51 Then parentTag = "disa 1"
            If Convert.ToInt32(idx) > 51 And Convert.ToInt32(idx) <= 77 Then parentTag = "disa 2"
            If Convert.ToInt32(idx) > 77 Then parentTag = "disa 3"
        End If
        Return (parentTag)
    End Function
    ''' <summary>
    ''' Fills the property grid and title for node key st; an empty st re-shows the current node.
    ''' The grid and tab strip are hidden while refilling and the grid is shown again at the end,
    ''' and the cursor cell is kept when the same node is refreshed. Any exception is caught and
    ''' ends the method without a message.
    ''' </summary>
    Private Sub Mostrar_propiedades(ByRef st As String)
        Try
            edicion_prop.Cadena_No_asignado = "No asignado"
            Dim old_col As Short
            Dim old_row As Short
            ' The current cell is saved before refilling so it can be restored when the same node
            ' is shown again.
            old_col = ListaPropiedades.Col
            old_row = ListaPropiedades.Row
            fraNoDatos.Visible = False
            If st = "" Then st = Clave_nodo_visible
            ' The previous key is kept so the end of the method can tell a refresh from a change
            ' of node.
            Dim old_node_visible As String = Clave_nodo_visible
            Clave_nodo_visible = st

            Dim tagtype As String
            If st <> "" Then
                tagtype = Strings.Left(st, 4)
            Else
                tagtype = ""
            End If

            ListaPropiedades.Visible = False
            ' The tab strip stays hidden except for "intn" and "ipin", whose properties are split
            ' across pages.
            tabPropiedades.Visible = False

            Select Case tagtype
                Case "cent"
                    Central.MostrarPropiedades(ListaPropiedades)
                    _lblTitle_0.Text = " " & Central.Nombre
                    ' After the central's properties are listed, UpdateProperties is called on the
                    ' same grid, which no other item type does.
                    Central.UpdateProperties(ListaPropiedades)
                Case "intn"
                    tabPropiedades.Visible = True

                    _lblTitle_0.Text = " " & Central.Internos(st).Nombre
                    ' The page is chosen the same way as in editar_propiedad, from the selected
                    ' tab's Index minus one.
                    Central.Internos(st).MostrarPropiedades(ListaPropiedades, tabPropiedades.SelectedItem.Index - 1)
                Case "ipin"
                    tabPropiedades.Visible = True
                    ' "ipin" items are shown here, but editar_propiedad has no "ipin" case, so
                    ' edits to them are marked not editable.
                    _lblTitle_0.Text = " " & Central.InternosIP(st).Nombre
                    Central.InternosIP(st).MostrarPropiedades(ListaPropiedades, tabPropiedades.SelectedItem.Index - 1)
                Case "grat"
                    Central.Grupos_de_at(st).MostrarPropiedades(ListaPropiedades)
                    _lblTitle_0.Text = " " & Central.Grupos_de_at(st).Nombre
                Case "gfpi"
                    Central.Grupos_de_fpi(st).MostrarPropiedades(ListaPropiedades)
                    _lblTitle_0.Text = " " & Central.Grupos_de_fpi(st).Nombre
                Case "puls"
                    Central.Grupos_de_puls(st).MostrarPropiedades(ListaPropiedades)
                    _lblTitle_0.Text = " " & Central.Grupos_de_puls(st).Nombre
                Case "ivir"
                    Central.InternosVirtuales(st).MostrarPropiedades(ListaPropiedades)
                    _lblTitle_0.Text = " " & Central.InternosVirtuales(st).Nombre
                Case "iand"
                    Central.InternosAndroides(st).MostrarPropiedades(ListaPropiedades)
                    _lblTitle_0.Text = " " & Central.InternosAndroides(st).Nombre
                Case "lurn"
                    Central.Externos(st).MostrarPropiedades(ListaPropiedades)
                    _lblTitle_0.Text = " " & Central.Externos(st).Nombre
                Case "lucb"
                    Central.Lualus(st).MostrarPropiedades(ListaPropiedades)
                    _lblTitle_0.Text = " " & Central.Lualus(st).Nombre
                Case "lutb"
                    Central.Lua_tablas(st).MostrarPropiedades(ListaPropiedades)
                    _lblTitle_0.Text = " " & Central.Lua_tablas(st).Nombre
                Case "voic"
                    Central.VoIPs(st).MostrarPropiedades(ListaPropiedades)
                    _lblTitle_0.Text = " " & Central.VoIPs(st).Nombre
                Case "grlu"
                    Central.Grupos_de_lu(st).MostrarPropiedades(ListaPropiedades)
                    _lblTitle_0.Text = " " & Central.Grupos_de_lu(st).Nombre
                Case "ageg"
                    Central.AgendaGeneral.MostrarPropiedades(ListaPropiedades)
                    _lblTitle_0.Text = " " & Central.AgendaGeneral.Nombre
                Case "tbpp"
                    Central.Tablas_de_perm_proh(st).MostrarPropiedades(ListaPropiedades)
                    _lblTitle_0.Text = " " & Central.Tablas_de_perm_proh(st).Nombre
                Case "tanu"
                    Central.Tablas_de_numeracion(st).MostrarPropiedades(ListaPropiedades)
                    _lblTitle_0.Text = " " & Central.Tablas_de_numeracion(st).Nombre
                Case "tral"
                    Central.Tabla_de_rall.MostrarPropiedades(ListaPropiedades)
                    _lblTitle_0.Text = " " & Central.Tabla_de_rall.Nombre
                Case "disa"
                    Central.DISAs(st).MostrarPropiedades(ListaPropiedades)
                    _lblTitle_0.Text = " " & Central.DISAs(st).Nombre
                Case "msje"
                    Dim myParentTag As String = getParentTag(st)
                    ' The title joins the owning DISA's name and the message's name, both found
                    ' through the key from getParentTag.
                    _lblTitle_0.Text = " " & Central.DISAs(myParentTag).Nombre & ": " & Central.DISAs(myParentTag).colMsjs(st).Nombre
                    Central.DISAs(myParentTag).colMsjs(st).MostrarPropiedades(ListaPropiedades)
                Case "anun"
                    Central.Anunciador.MostrarPropiedades(ListaPropiedades)
                    _lblTitle_0.Text = " " & Central.Anunciador.Nombre
                Case "agin"
                    ' The personal agenda is reached through the interno with the same suffix, as
                    ' in editar_propiedad.
                    Central.Internos("intn" & Strings.Right(st, Len(st) - 4)).MiAgenda.MostrarPropiedades(ListaPropiedades)
                    _lblTitle_0.Text = " " & Central.Internos("intn" & Strings.Right(st, Len(st) - 4)).MiAgenda.Nombre
                Case "remo"
                    _lblTitle_0.Text = " " & Central.ReleConf.Nombre
                    Central.ReleConf.MostrarPropiedades(ListaPropiedades)
                Case "refe"
                    _lblTitle_0.Text = " " & Central.ReleFecha.Nombre
                    Central.ReleFecha.MostrarPropiedades(ListaPropiedades)
                Case "redi"
                    _lblTitle_0.Text = " " & Central.ReleDia.Nombre
                    Central.ReleDia.MostrarPropiedades(ListaPropiedades)
                Case "enre"
                    _lblTitle_0.Text = " " & Central.EntradaRele.Nombre
                    Central.EntradaRele.MostrarPropiedades(ListaPropiedades)
                Case "enin"
                    _lblTitle_0.Text = " " & Central.EntradaInterno.Nombre
                    Central.EntradaInterno.MostrarPropiedades(ListaPropiedades)
                Case "enag"
                    _lblTitle_0.Text = " " & Central.EntradaAgenda.Nombre
                    Central.EntradaAgenda.MostrarPropiedades(ListaPropiedades)
                Case "ennu"
                    _lblTitle_0.Text = " " & Central.EntradaNumero.Nombre
                    Central.EntradaNumero.MostrarPropiedades(ListaPropiedades)
                ' Category nodes and unknown keys land here: a title is chosen from the prefix,
                ' the grid is emptied, and the explanatory frame is shown in its place. A prefix
                ' with no title line keeps the previous title text.
                Case Else
                    If tagtype = "ints" Then _lblTitle_0.Text = "Líneas internas"
                    If tagtype = "ipis" Then _lblTitle_0.Text = "Líneas internos IP"
                    If tagtype = "gats" Then _lblTitle_0.Text = "Grupos de atención (internos)"
                    If tagtype = "ivis" Then _lblTitle_0.Text = "Internos virtuales"
                    If tagtype = "ians" Then _lblTitle_0.Text = "Internos Android"
                    If tagtype = "voip" Then _lblTitle_0.Text = "VoIP"
                    ' On these four PBX models the urban lines category also covers door entry
                    ' units, so its title says so.
                    If clsPBX.pbxID = clsPBX.ID.CIO_160 Or clsPBX.pbxID = clsPBX.ID.TKX_ID Or clsPBX.pbxID = clsPBX.ID.CIO_64 Or clsPBX.pbxID = clsPBX.ID.SLX_824 Then
                        If tagtype = "lurs" Then _lblTitle_0.Text = "Líneas urbanas y porteros"
                    Else
                        If tagtype = "lurs" Then _lblTitle_0.Text = "Líneas urbanas"
                    End If
                    If tagtype = "ggfp" Then _lblTitle_0.Text = "Frentes de porteros inteligentes"
                    If tagtype = "gpls" Then _lblTitle_0.Text = "Pulsadores"
                    If tagtype = "glus" Then _lblTitle_0.Text = "Conexión a Centrex"
                    If tagtype = "tnus" Then _lblTitle_0.Text = "Tablas de numeración"
                    If tagtype = "tpps" Then _lblTitle_0.Text = "Tablas de permitidos y prohibidos"
                    If tagtype = "diss" Then _lblTitle_0.Text = "Preatendedores y DISAs"
                    If tagtype = "ples" Then _lblTitle_0.Text = "Módulo de 8 I/O"
                    If tagtype = "lual" Then _lblTitle_0.Text = "Modo LU-a-LU"

                    'mostrar la frase 'Seleccione un elemento esta categoría para configurar sus parámetros
                    ListaPropiedades.Clear()
                    ' The grid is cut to two rows and the saved cell forced to (1,1) so the
                    ' restore step below stays within the emptied grid.
                    ListaPropiedades.Rows = 2
                    old_row = 1
                    old_col = 1
                    ' The full key is passed, not its prefix, so showFrameNoDatos matches keys
                    ' such as "gats" exactly.
                    showFrameNoDatos(st)
                    fraNoDatos.Visible = True
            End Select
            ' A new node starts at cell (1,1); refreshing the same node, for example after an
            ' edit, puts the cursor back on the previous cell.
            If Clave_nodo_visible <> old_node_visible Then
                ListaPropiedades.Col = 1
                ListaPropiedades.Row = 1
            Else
                ListaPropiedades.Col = old_col
                ListaPropiedades.Row = old_row
            End If
            ListaPropiedades.Visible = True
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Writes the explanatory text for a category node into Label2: a category name found in the
    ''' tree, a standard hint, and an extra note for some categories. For "enll" the name is built
    ''' from the interno number instead, and the text is coloured differently.
    ''' </summary>
    Public Sub showFrameNoDatos(nodoname As String)
        Dim NombreCat As String = ""
        Dim numero_interno As Integer = -1
        If nodoname.Equals("enll") Then
            ' The interno number comes from Clave_nodo_visible, not from nodoname: the text after
            ' the fifth character plus PrimerInterno, so a suffix of 3 with PrimerInterno 20 shows
            ' "Int. 23".
            numero_interno = Integer.Parse(Clave_nodo_visible.Substring(5)) + PrimerInterno
            NombreCat = "Entrada de llamadas (Int. " & numero_interno.ToString & ")"
        ElseIf nodoname.Equals("cent") Then
            NombreCat = tvTreeView.Nodes(0).Text
        ElseIf nodoname.Equals("ipis") Then
            ' IP interno categories sit under the node keyed "voip" anywhere in the tree; Find
            ' returning no node makes the (0) index throw.
            NombreCat = tvTreeView.Nodes.Find("voip", True)(0).Nodes(nodoname).Text
        Else
            ' Other categories are looked up among the children of the root node by key; a key not
            ' found there gives Nothing and reading Text throws.
            NombreCat = tvTreeView.Nodes(0).Nodes(nodoname).Text
        End If
        Dim frase As String = ""
        Dim extra As String = ""

        Dim fraseReducida As String =
                   "Desde el panel izquierdo, seleccione un elemento" &
                   vbNewLine &
                   "de esta categoría para configurar sus parámetros." & vbNewLine
        frase = vbNewLine & "Categoría: " & NombreCat & vbNewLine & vbNewLine
        If nodoname.Equals("enll") Then
            ' The "enll" text replaces the standard hint as well, pointing the user to the
            ' attention groups.
            extra = "La configuración de los internos encargados" & vbNewLine & "de recibir las llamadas entrantes" & vbNewLine & "está determinada por los Grupos de Atención." & vbNewLine & vbNewLine
            fraseReducida =
                "Los Grupos de Atención contienen los internos" & vbNewLine &
                "que reciben las llamadas de las líneas urbanas" & vbNewLine &
                "y de los porteros."
        End If
        If (nodoname.Equals("gats")) Then
            extra = "Agrupe los internos encargados de recibir las llamadas" & vbNewLine & "de las líneas urbanas y de los porteros." & vbNewLine & vbNewLine
        End If
        ' Three categories get a note that right-clicking their items opens further functions.
        If (nodoname.Equals("ints") Or nodoname.Equals("ipis") Or nodoname.Equals("diss")) Then
            extra = vbNewLine &
                "Con el botón secundario del mouse," & vbNewLine &
                "sobre los elementos de esta categoría," & vbNewLine &
                "se accede a funciones adicionales."
        End If
        If nodoname.Equals("cent") Then
            extra = vbNewLine &
                "Para cambiar el equipo que está programando" & vbNewLine &
                "desde el menú, utilice la opción:" & vbNewLine &
                "Seleccionar la central inteligente."
        End If
        ' The order of the parts varies: for "gats" and "enll" the extra note comes before the
        ' hint, for all other keys after it.
        If nodoname.Equals("gats") Then
            frase = frase & extra & fraseReducida
        ElseIf nodoname.Equals("enll") Then
            frase = frase & extra & fraseReducida
        Else
            frase = frase & fraseReducida & extra
        End If
        Label2.Text = frase
        ' Dark cyan marks the "enll" text; every other category uses dark blue.
        If nodoname.Equals("enll") Then
            Label2.ForeColor = Color.DarkCyan
        Else
            Label2.ForeColor = Color.DarkBlue
        End If
    End Sub
    Private Sub muestra_flexibles()
        Dim interno As clsInterno
        For Each interno In Central.Internos
        Next interno
    End Sub
    ''' <summary>
    ''' Runs overridePreat first, then joins the text returned by validateConfig and
    ''' validateVMPorts; an empty result means nothing was reported. The shown text always ends with
    ''' the number of internos, taken from arrayBaseMax.
    ''' </summary>
    Public Function validateSettings() As Boolean
        Dim tempString As String = "" ' Salidas de múltiples funciones validadoras
        overridePreat()
        tempString = tempString & validateConfig()
        tempString = tempString & validateVMPorts()
        Dim myIcon As MessageBoxIcon
        If tempString = "" Then
            tempString = "No se detectan inconsistencias" & vbNewLine &
                "en la configuración actual." & vbNewLine
            myIcon = MessageBoxIcon.Information
        Else
            myIcon = MessageBoxIcon.Exclamation
        End If
        ' The interno count is appended whether or not problems were found.
        tempString = tempString & vbNewLine & vbNewLine &
                     "Sistema PBX: " & arrayBaseMax.ToString & " internos." & vbNewLine

        MessageBox.Show(tempString, "Validación de configuración", MessageBoxButtons.OK, myIcon)
    End Function
    ''' <summary>
    ''' Compares every pair of the first arrayBaseMax entries of arrayFlex and returns one line per
    ''' duplicate, naming the base of the other entry. Each match is seen from both sides: with
    ''' arrayFlex {10, 11, 10}, i=0 finds j=2 and i=2 finds j=0, giving two lines citing
    ''' arrayBase(2) and arrayBase(0). Three equal values give six lines; no duplicates returns an
    ''' empty string.
    ''' </summary>
    Public Function validateConfig() As String
        Dim myReturnString As String = ""
        Dim myflex As Integer = 0
        Dim i As Integer = 0
        Dim j As Integer = 0
        myflex = 0
        For i = 0 To arrayBaseMax - 1
            myflex = arrayFlex(i)
            For j = 0 To arrayBaseMax - 1
                ' An entry is skipped only against itself, so equal values at different positions
                ' are always reported.
                If j = i Then
                ElseIf myflex = arrayFlex(j) Then
                    myReturnString = myReturnString & "FLEXIBLE " & arrayFlex(j).ToString & " repetido en BASE " & arrayBase(j).ToString & vbNewLine
                End If
            Next j
        Next i
        Return myReturnString
    End Function
    ''' <summary>
    ''' Reads one byte of test data for a voice mail port from PBX memory. Each port has a block of
    ''' clsTEST_ENTRANTES_OFFSET bytes after clsTEST_ENTRANTES_BASE, shifted back by
    ''' clsTEST_DATA_OFFSET, and offset counts two-byte steps within it, so offset 3 on port 1 reads
    ''' BASE + OFFSET - DATA_OFFSET + 6.
    ''' </summary>
    Public Function getVMPortData(vm_port As Integer, offset As Integer) As Integer
        Dim absolute_address As Integer = 0
        absolute_address = clsPBX.clsTEST_ENTRANTES_BASE + clsPBX.clsTEST_ENTRANTES_OFFSET * vm_port - clsPBX.clsTEST_DATA_OFFSET + offset * 2
        ' A negative address is not read; -1 is returned instead, which callers can tell apart
        ' from a byte value.
        If absolute_address >= 0 Then
            Return getByteFromMem(absolute_address)
        Else
            Return -1
        End If
    End Function
End Class
