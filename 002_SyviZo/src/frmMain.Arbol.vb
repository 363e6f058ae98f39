' Builds the configuration tree in tvTreeView for the PBX model that clsPBX reports. It creates a
' fresh clsCentral, adds category nodes under one root, then fills each category from the
' central's collections. Every child is attached by looking up its parent's key with
' Nodes.Find(key, True)(0). Find returns an empty array when no node has that key, so indexing it
' throws, and each fill loop depends on its category having been added earlier whenever the
' collection has items. Collapsing the selected node refreshes its property view through
' Mostrar_propiedades.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' The order matters: category nodes first, then the children of each category.
	''' </summary>
	Public Sub CrearArbol()
		' Read once here; it decides whether internos beyond the physical count are listed under
		' "ipis".
		Dim enableIP As Boolean = clsBehavior.s_enable.s_ip_functions
		Dim MiNodo As System.Windows.Forms.TreeNode
        Dim Etiquetas As String = ""

        tvTreeView.ShowRootLines = True
		
		Central = New clsCentral
		' Root key "cent" holds every category added below; the searches for it include all
		' levels.
		MiNodo = tvTreeView.Nodes.Add("cent",Central.Nombre)
        MiNodo = tvTreeView.Nodes.Find("cent", True)(0).Nodes.Add("ints", "Líneas internas")
        ' Attention groups get a category only on CIO models or SLX_824.
        If clsPBX.isCIO Or clsPBX.getPbxID() = clsPBX.ID.SLX_824 Then
            MiNodo = tvTreeView.Nodes.Find("cent", True)(0).Nodes.Add("gats", "Grupos de atención (internos)")
        End If
        ' Chooses the label of "lurs" and whether "gpls" exists. CIO_PPT and AVIU_PPT list
        ' Pulsadores separately. Other CIO models and SLX_824 combine lines and porteros under one
        ' node. All remaining models get "ivis" here instead.
        If clsPBX.isCIO Or clsPBX.pbxID = clsPBX.ID.SLX_824 Then
            If clsPBX.pbxID = clsPBX.ID.CIO_PPT Then
                MiNodo = tvTreeView.Nodes.Find("cent", True)(0).Nodes.Add("lurs", "Líneas urbanas")
                MiNodo = tvTreeView.Nodes.Find("cent", True)(0).Nodes.Add("ggfp", "Frentes de porteros inteligentes")
                MiNodo = tvTreeView.Nodes.Find("cent", True)(0).Nodes.Add("gpls", "Pulsadores")
            Else
                MiNodo = tvTreeView.Nodes.Find("cent", True)(0).Nodes.Add("lurs", "Líneas urbanas y porteros")
                MiNodo = tvTreeView.Nodes.Find("cent", True)(0).Nodes.Add("ggfp", "Frentes de porteros inteligentes")
            End If
        ElseIf clsPBX.pbxID = clsPBX.ID.AVIU_PPT Then
            MiNodo = tvTreeView.Nodes.Find("cent", True)(0).Nodes.Add("lurs", "Líneas urbanas")
            MiNodo = tvTreeView.Nodes.Find("cent", True)(0).Nodes.Add("ggfp", "Frentes de porteros inteligentes")
            MiNodo = tvTreeView.Nodes.Find("cent", True)(0).Nodes.Add("gpls", "Pulsadores")
        Else
            MiNodo = tvTreeView.Nodes.Find("cent", True)(0).Nodes.Add("ivis", "Internos virtuales")
            MiNodo = tvTreeView.Nodes.Find("cent", True)(0).Nodes.Add("lurs", "Líneas urbanas")
        End If
        MiNodo = tvTreeView.Nodes.Find("cent", True)(0).Nodes.Add("glus", "Conexión a Centrex")
        MiNodo = tvTreeView.Nodes.Find("cent", True)(0).Nodes.Add("ageg", "Agenda general")
        MiNodo = tvTreeView.Nodes.Find("cent", True)(0).Nodes.Add("tnus", "Tablas de numeración")
        MiNodo = tvTreeView.Nodes.Find("cent", True)(0).Nodes.Add("tpps", "Tablas permitidos y prohibidos")
        MiNodo = tvTreeView.Nodes.Find("cent", True)(0).Nodes.Add("tral", "Tabla de RALL")

        ' Preatendedor nodes appear only when clsPreatVM is False. The label mentions the
        ' anunciador when there is at least one, otherwise it depends on clsNUM_PA. The three AVIU
        ' models use the singular form.
        If clsPBX.clsPreatVM = False Then
            If clsPBX.clsNUM_ANUN > 0 Then
                MiNodo = tvTreeView.Nodes.Find("cent",True)(0).Nodes.Add("diss","Preatendedores y anunciador ")
            Else
                If clsPBX.pbxID = clsPBX.ID.AVIU_412 Or clsPBX.pbxID = clsPBX.ID.AVIU_PPT Or clsPBX.pbxID = clsPBX.ID.AVIU_208 Then
                    If clsPBX.clsNUM_PA > 0 Then
                        MiNodo = tvTreeView.Nodes.Find("cent", True)(0).Nodes.Add("diss", "Preatendedor ")
                    End If
                Else
                    If clsPBX.clsNUM_PA > 0 Then
                        MiNodo = tvTreeView.Nodes.Find("cent", True)(0).Nodes.Add("diss", "Preatendedores ")
                    End If
                End If
            End If
        End If
		' This exclusion list must stay identical to the one further down that adds the relay
		' subnodes under "ples". That code looks "ples" up by key.
		If clsPBX.pbxID <> clsPBX.ID.AVIU_412 And clsPBX.pbxID <> clsPBX.ID.AVIU_208 And clsPBX.pbxID <> clsPBX.ID.CIO_160 And clsPBX.pbxID <> clsPBX.ID.TKX_ID And clsPBX.pbxID <> clsPBX.ID.CIO_64 And clsPBX.pbxID <> clsPBX.ID.SLX_824 And clsPBX.pbxID <> clsPBX.ID.CIO_PPT And clsPBX.pbxID <> clsPBX.ID.AVIU_PPT Then
            MiNodo = tvTreeView.Nodes.Find("cent", True)(0).Nodes.Add("ples", "Módulo de 8 I/O")
        End If
		' This model list must match the later one that fills "lual".
		If clsPBX.pbxID = clsPBX.ID.AVIU_412 or clsPBX.pbxID = clsPBX.ID.CIO_160 Or clsPBX.pbxID = clsPBX.ID.TKX_ID Or clsPBX.pbxID = clsPBX.ID.CIO_64 Or clsPBX.pbxID = clsPBX.ID.SLX_824 Then
            MiNodo = tvTreeView.Nodes.Find("cent", True)(0).Nodes.Add("lual", "Modo LU-a-LU")
        End If
		'ojo si tiene internos ip
		If clsPBX.pbxID = clsPBX.ID.CIO_160 Or clsPBX.pbxID = clsPBX.ID.TKX_ID Or clsPBX.pbxID = clsPBX.ID.CIO_64 Or clsPBX.pbxID = clsPBX.ID.SLX_824 Or clsPBX.pbxID = clsPBX.ID.CIO_PPT Or clsPBX.pbxID = clsPBX.ID.AVIU_PPT Then
            MiNodo = tvTreeView.Nodes.Find("cent", True)(0).Nodes.Add("ivis", "Internos virtuales")
            ' VoIP and Android categories exist only for models where ipAllowed is True.
            If clsPBX.ipAllowed(clsPBX.pbxID) Then
                MiNodo = tvTreeView.Nodes.Find("cent", True)(0).Nodes.Add("ians", "Internos Android")
                MiNodo = tvTreeView.Nodes.Find("cent", True)(0).Nodes.Add("voip", "VoIP")
                Dim vIP As clsVoIP
                For Each vIP In Central.VoIPs
                    MiNodo = tvTreeView.Nodes.Find("voip", True)(0).Nodes.Add(vIP.Miclave, vIP.Nombre)
                Next
                ' Added after the VoIP entries so it is the last child of "voip".
                MiNodo = tvTreeView.Nodes.Find("voip", True)(0).Nodes.Add("ipis", "Líneas internos IP")
            End If
		End If
        tvTreeView.Nodes.Item("cent").Expand()
        Dim INT1 As clsInterno
		For Each INT1 In Central.Internos
            Etiquetas = INT1.Miclave.ToString
			' The text after the first five characters of the key is parsed as a zero-based index
			' and made one-based. For example, a tail of "12" gives 13. The key must be longer
			' than five characters with a numeric tail, or Substring or Parse throws.
			Dim nummi As Integer = Integer.Parse(Etiquetas.Substring(5)) + 1
			' Internos numbered up to clsNUM_INTERNOS are physical lines. Each one gets its agenda
			' as a child, found through the interno node just added.
			If nummi <= clsPBX.clsNUM_INTERNOS Then
                MiNodo = tvTreeView.Nodes.Find("ints", True)(0).Nodes.Add(INT1.Miclave, INT1.Nombre)
                MiNodo = tvTreeView.Nodes.Find(INT1.Miclave, True)(0).Nodes.Add(INT1.MiAgenda.Miclave, INT1.MiAgenda.Nombre)
            End If

        Next
		' A second pass puts the remaining internos under "ipis" after all physical ones are
		' listed. This happens only when enableIP is set.
		For Each INT1 In Central.Internos
			Etiquetas = INT1.Miclave.ToString
			Dim nummi As Integer = Integer.Parse(Etiquetas.Substring(5)) + 1
			If nummi > clsPBX.clsNUM_INTERNOS And enableIP Then
                MiNodo = tvTreeView.Nodes.Find("ipis", True)(0).Nodes.Add(INT1.Miclave, INT1.Nombre)
            End If
			
		Next INT1
		
		' Declared as Object so one late-bound variable can walk several collection types. Every
		' item only needs Miclave and Nombre.
		Dim GAt As Object
		For	Each GAt In Central.Grupos_de_at
            MiNodo = tvTreeView.Nodes.Find("gats", True)(0).Nodes.Add(GAt.Miclave, GAt.Nombre)
        Next GAt
		' The condition covers the models for which "ggfp" was added above.
		If clsPBX.pbxID = clsPBX.ID.AVIU_PPT Or clsPBX.pbxID = clsPBX.ID.CIO_PPT  Or clsPBX.pbxID = clsPBX.ID.SLX_824 Or clsPBX.isCIO Then
            For Each GAt In Central.Grupos_de_fpi
                MiNodo = tvTreeView.Nodes.Find("ggfp", True)(0).Nodes.Add(GAt.Miclave, GAt.Nombre)
            Next GAt
        End If
		
		' This loop has no model check, so it needs "gpls" to exist whenever Grupos_de_puls is
		' non-empty.
		For Each GAt In Central.Grupos_de_puls
            MiNodo = tvTreeView.Nodes.Find("gpls", True)(0).Nodes.Add(GAt.Miclave, GAt.Nombre)
        Next GAt
			
		Dim vInternosVirtuales As Object
		For Each vInternosVirtuales In Central.InternosVirtuales
            MiNodo = tvTreeView.Nodes.Find("ivis", True)(0).Nodes.Add(vInternosVirtuales.Miclave, vInternosVirtuales.Nombre)
        Next vInternosVirtuales
		If clsPBX.ipAllowed(clsPBX.pbxID) Then
			Dim vInternosandroides As Object
			For Each vInternosandroides In Central.InternosAndroides
                MiNodo = tvTreeView.Nodes.Find("ians", True)(0).Nodes.Add(vInternosandroides.Miclave, vInternosandroides.Nombre)
            Next vInternosandroides
		End If
		' This second ipAllowed check has an empty body.
		If clsPBX.ipAllowed(clsPBX.pbxID) Then
		End If
		
		Dim DEX As clsExterno
		For Each DEX In Central.Externos
            MiNodo = tvTreeView.Nodes.Find("lurs", True)(0).Nodes.Add(DEX.Miclave, DEX.Nombre)
        Next DEX
		
		For Each GAt In Central.Grupos_de_lu
            MiNodo = tvTreeView.Nodes.Find("glus", True)(0).Nodes.Add(GAt.Miclave, GAt.Nombre)
        Next GAt
		
		For Each GAt In Central.Tablas_de_perm_proh
            MiNodo = tvTreeView.Nodes.Find("tpps", True)(0).Nodes.Add(GAt.Miclave, GAt.Nombre)
        Next GAt
		
		For Each GAt In Central.Tablas_de_numeracion
            MiNodo = tvTreeView.Nodes.Find("tnus", True)(0).Nodes.Add(GAt.Miclave, GAt.Nombre)
        Next GAt
		' i counts the DISA nodes added so far.
		Dim i As Short
		i = 0
		If clsPBX.clsPreatVM = False Then
			Dim vMsj As Object
			For Each GAt In Central.DISAs
				' With clsPreatMode 2 the loop stops after the first DISA, so only one is shown.
				If i >= 1 And clsPBX.clsPreatMode = 2 Then Exit For
                MiNodo = tvTreeView.Nodes.Find("diss",True)(0).Nodes.Add(GAt.Miclave,GAt.Nombre)
				i = i +1
				' The messages of each DISA hang from that DISA's own node, found by its key.
				For Each vMsj In GAt.colMsjs
                    MiNodo = tvTreeView.Nodes.Find(GAt.Miclave, True)(0).Nodes.Add(vMsj.Miclave, vMsj.Nombre)
                Next vMsj
			Next GAt
			' The anunciador entry goes after all DISAs, as the last child of "diss".
			If clsPBX.clsNUM_ANUN > 0 Then
                tvTreeView.Nodes.Find("diss", True)(0).Nodes.Add("anun", "Anunciador")
            End If
		End If
		
		If clsPBX.pbxID <> clsPBX.ID.AVIU_412 And clsPBX.pbxID <> clsPBX.ID.AVIU_208 And clsPBX.pbxID <> clsPBX.ID.CIO_160 And clsPBX.pbxID <> clsPBX.ID.TKX_ID And clsPBX.pbxID <> clsPBX.ID.CIO_64 And clsPBX.pbxID <> clsPBX.ID.SLX_824 And clsPBX.pbxID <> clsPBX.ID.CIO_PPT And clsPBX.pbxID <> clsPBX.ID.AVIU_PPT Then
            MiNodo = tvTreeView.Nodes.Find("ples", True)(0).Nodes.Add("remo", "Modos de relés")
            MiNodo = tvTreeView.Nodes.Find("ples", True)(0).Nodes.Add("refe", "Relés por fecha")
            MiNodo = tvTreeView.Nodes.Find("ples", True)(0).Nodes.Add("redi", "Relés por día")
            MiNodo = tvTreeView.Nodes.Find("ples", True)(0).Nodes.Add("enre", "Entrada a rele")
            MiNodo = tvTreeView.Nodes.Find("ples", True)(0).Nodes.Add("enin", "Entrada a interno")
        End If
		' Lists the LU-a-LU entries first, then their code tables, both under "lual".
		If clsPBX.pbxID = clsPBX.ID.AVIU_412 Or clsPBX.pbxID = clsPBX.ID.CIO_160 Or clsPBX.pbxID = clsPBX.ID.TKX_ID Or clsPBX.pbxID = clsPBX.ID.CIO_64 Or clsPBX.pbxID = clsPBX.ID.SLX_824 Then
			Dim vLualu As clsLualu
			For Each vLualu In Central.Lualus
                MiNodo = tvTreeView.Nodes.Find("lual", True)(0).Nodes.Add(vLualu.Miclave, vLualu.Nombre)
            Next vLualu
			Dim vLuaLu_tabla As clsT_codigos
			For Each vLuaLu_tabla In Central.Lua_tablas
                MiNodo = tvTreeView.Nodes.Find("lual", True)(0).Nodes.Add(vLuaLu_tabla.Miclave, vLuaLu_tabla.Nombre)
            Next vLuaLu_tabla
		End If
		
	End Sub
	'UPGRADE_WARNING: El evento tvTreeView.AfterCollapse se puede desencadenar cuando se inicializa el formulario. Haga clic para obtener más información: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
	
    Private Sub tvTreeView_AfterCollapse(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.TreeViewEventArgs) Handles tvTreeView.AfterCollapse
		
        ' The property panel is refreshed only when the collapsed node is the current selection,
        ' keyed by the node's Name.
        If eventArgs.Node.IsSelected Then
			
			Mostrar_propiedades((eventArgs.Node.Name))
			
		End If
		
	End Sub
	
	'UPGRADE_WARNING: El evento tvTreeView.MouseDown se puede desencadenar cuando se inicializa el formulario. Haga clic para obtener más información: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub tvTreeView_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles tvTreeView.MouseDown
		' Integer division turns the .NET button and modifier flags into the legacy small values.
		' Left (&H100000) gives 1, Right (&H200000) gives 2 and Middle (&H400000) gives 4.
		' Likewise Shift, Control and Alt give 1, 2 and 4.
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		' Converts the pixel position to twips through the compatibility library.
		Dim x As Single = VB6.PixelsToTwipsX(eventArgs.X)
		Dim y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
		
	End Sub
	
End Class
