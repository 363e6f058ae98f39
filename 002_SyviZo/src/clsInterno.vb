''' <summary>
''' Holds the programmable settings of one numbered entry of the exchange model returned by
''' getPbxID. They are kept as comma-separated descriptor strings in three tables: p for the main
''' settings, e for ringing and s for outgoing groups. Assigning Miclave derives Miclave_num and the
''' mvarIsIP and mvarIsIA flags. crear_propiedades must run after that assignment, because it sizes
''' and fills the tables from those values. MostrarPropiedades paints one table into an MSFlexGrid,
''' and editar_propiedad and calcular_propiedad pick one descriptor by table and row and hand it,
''' with Miclave_num, to the edit or value routines. showInteligente, calc_reg and slx_calc_reg
''' decide which keys get the extra Tipo Inteligente rows and which offset those rows address.
''' </summary>
Friend Class clsInterno
    ''' <summary>
    ''' Raw key text as last assigned. Only the setter writes it, and it is the source from which
    ''' Miclave_num and both flags are derived.
    ''' </summary>
    Private mvarMiclave As String 'local copy
    'local variable(s) to hold property value(s)
    Dim mvarAgendaindividual As clsAgendaIndividual 'local copy
    ''' <summary>
    ''' One-based number of this entry, derived by the Miclave setter. crear_propiedades,
    ''' showInteligente and every descriptor lookup depend on it, so assigning it directly leaves
    ''' mvarIsIP and mvarIsIA describing the previous key.
    ''' </summary>
    Public Miclave_num As Short
    Public Nombre As String
    ''' <summary>
    ''' Main settings table with no fixed size: crear_propiedades sizes it with ReDim according to
    ''' model, key and flags before filling it. Index 0 is never filled, and rows start at 1 so that
    ''' entry j matches grid row j.
    ''' </summary>
    Private p() As String
    ''' <summary>
    ''' Ringing table with a fixed bound of 36. Rows that crear_propiedades leaves unset stay
    ''' Nothing, which the "" test in MostrarPropiedades treats as the end of the table.
    ''' </summary>
    Private e(36) As String
    ''' <summary>
    ''' Outgoing-group table with a fixed bound of 32, filled from row 1 the same way as e.
    ''' </summary>
    Private s(32) As String
    ''' <summary>
    ''' True when Miclave_num is above clsNUM_INTERNOS. It swaps some descriptors to the INH type or
    ''' drops rows in crear_propiedades. It also makes MostrarPropiedades grey out INH rows.
    ''' </summary>
    Private mvarIsIP As Boolean = False
    ''' <summary>
    ''' Can only be True together with mvarIsIP. On SLX_824, TKX_ID and CIO_64 it shrinks p to two
    ''' rows.
    ''' </summary>
    Private mvarIsIA As Boolean = False
    ''' <summary>
    ''' Every assignment recomputes Miclave_num and both flags from scratch, so flags left over from
    ''' a previous key are always overwritten.
    ''' </summary>
    Public Property Miclave() As String
        Get
            Return mvarMiclave
        End Get
        Set(ByVal Value As String)
            Dim tmpid As Short
            mvarMiclave = Value
            ' Takes the text after the first four characters and adds one. The left side is a
            ' string, so + is resolved late-bound as numeric addition rather than concatenation: a
            ' suffix of "5" gives 6. A key of four characters gives an empty suffix, and a shorter
            ' one makes Right's length negative, which Right rejects with an exception.
            Miclave_num = Val(Right(Value, Len(Value) - 4) + 1)
            ' Upper bound of the IP range. Keys up to clsNUM_INTERNOS are plain, keys up to tmpid
            ' are IP only, and keys above tmpid are both IP and IA. CIO_64 widens the IP range by
            ' 80.
            tmpid = clsNUM_INTERNOS + clsIPreals
            If getPbxID() = ID.CIO_64 Then
                tmpid = tmpid + 80
            End If
            ' Example with tmpid as computed: a key equal to clsNUM_INTERNOS gives both flags
            ' False, clsNUM_INTERNOS + 1 gives IP only, and tmpid + 1 gives both.
            If Miclave_num > clsNUM_INTERNOS Then
                mvarIsIP = True
                If Miclave_num > tmpid Then
                    mvarIsIA = True
                Else
                    mvarIsIA = False
                End If
            Else
                mvarIsIP = False
                mvarIsIA = False
            End If
        End Set
    End Property

    Public ReadOnly Property MiAgenda() As clsAgendaIndividual
        Get
            ' Created on first read, so every caller gets the same instance and never Nothing.
            If mvarAgendaindividual Is Nothing Then
                mvarAgendaindividual = New clsAgendaIndividual
            End If
            MiAgenda = mvarAgendaindividual
        End Get
    End Property

    ''' <summary>
    ''' Looks up one descriptor and either starts or saves an edit of it. tabprop arrives zero-based
    ''' and is incremented ByRef, so the caller's own variable is one higher afterwards. Reusing
    ''' that variable for a second call therefore selects the next table.
    ''' </summary>
    Public Function editar_propiedad(ByRef accion As Acciones_de_edicion, ByRef valor As String, ByRef fila As Short, Optional ByRef tabprop As Short = 0) As Object
        Dim prop As String
        Dim mymax As Short
        Dim miContenedor As Object

        ' The function always returns Nothing; all the work happens in the routines it calls.
        editar_propiedad = Nothing
        tabprop = tabprop + 1
        ' After the increment, tabprop must be 1, 2 or 3 to select p, e or s. Choose returns
        ' Nothing for any other index, and the indexing below then fails.
        mymax = Choose(tabprop, UBound(p), UBound(e), UBound(s))
        miContenedor = Choose(tabprop, p, e, s)
        ' fila uses the same numbering as the grid rows painted by MostrarPropiedades, where entry
        ' j sits on row j and row 0 is the header.
        prop = miContenedor(fila)
        ' Any other accion value leaves the descriptor untouched.
        Select Case accion
            Case Acciones_de_edicion.Iniciar_edicion
                analiza_edicion_propiedad(valor, prop, Miclave_num, False)
            Case Acciones_de_edicion.Guardar_edicion
                guarda_propiedad(valor, prop, Miclave_num)
        End Select
    End Function

    ''' <summary>
    ''' Returns the display value of one descriptor. Unlike editar_propiedad and MostrarPropiedades,
    ''' it takes tabprop as 1-based and does not increment it, so 1, 2 and 3 select p, e and s. With
    ''' the default of 0, Choose returns Nothing.
    ''' </summary>
    Public Function calcular_propiedad(ByRef fila As Short, Optional ByRef tabprop As Short = 0) As String
        Dim prop As String
        Dim mymax As Short
        Dim miContenedor As Object

        mymax = Choose(tabprop, UBound(p), UBound(e), UBound(s))
        miContenedor = Choose(tabprop, p, e, s)
        prop = miContenedor(fila)
        ' Makes the same call that MostrarPropiedades uses for the value column, so the result
        ' matches what the grid shows for that row.
        calcular_propiedad = calcula_valor_prop(prop, Miclave_num)
    End Function

    ''' <summary>
    ''' Number of rows the grid shows for a table. Table 1 shows all of p at its current size.
    ''' Tables 2 and 3 use a fixed count per model, so entries of e and s beyond that count are
    ''' never displayed even when filled.
    ''' </summary>
    Private Function getMaxVect(ByVal tabprop As Short) As Integer
        Dim mymax As Integer = 0

        'Se ajusta lo visible por interno de acuerdo con lo permitido por el lenguaje (vector maximo).
        Select Case getPbxID()
            Case ID.TEKNA_1296
                mymax = Choose(tabprop, UBound(p), 28, 24)
            Case ID.SELENIA_824
                mymax = Choose(tabprop, UBound(p), 20, 16)
            Case ID.AVIU_412
                mymax = Choose(tabprop, UBound(p), 12, 8)
            Case ID.AVIU_PPT
                mymax = Choose(tabprop, UBound(p), 12, 8)
            Case ID.AVIU_208
                mymax = Choose(tabprop, UBound(p), 6, 4)
            Case ID.TKX_ID, ID.CIO_64, ID.CIO_PPT, ID.CIO_160
                ' A count of 0 for e pairs with MostrarPropiedades showing the no-data frame
                ' instead of the e table on these models. The 8 for s matches the eight s rows
                ' crear_propiedades writes for them.
                mymax = Choose(tabprop, UBound(p), 0, 8)
            Case ID.TEKNA_1248
                mymax = Choose(tabprop, UBound(p), 28, 24)
            Case ID.SLX_824
                mymax = Choose(tabprop, UBound(p), 0, 8)
            ' Models not listed get the same counts as TEKNA_1296.
            Case Else
                mymax = Choose(tabprop, UBound(p), 28, 24)
        End Select
        Return mymax
    End Function

    ''' <summary>
    ''' Fills ListaProp with one table of this entry: a header in row 0, then one row per descriptor
    ''' until the first empty one. tabprop is zero-based on entry and incremented ByRef, the same
    ''' convention as editar_propiedad, so the caller's variable changes.
    ''' </summary>
    Public Function MostrarPropiedades(ByRef ListaProp As AxMSFlexGridLib.AxMSFlexGrid, Optional ByRef tabprop As Short = 0) As Object
        Dim prop As String
        Dim j As Short
        Dim mymax As Short
        Dim miContenedor As Object

        ' The return value is always an empty string.
        MostrarPropiedades = ""
        tabprop = tabprop + 1
        mymax = getMaxVect(tabprop)
        miContenedor = Choose(tabprop, p, e, s)
        If pbxID = ID.SLX_824 Or _
           pbxID = ID.CIO_160 Or _
           pbxID = ID.TKX_ID Or _
           pbxID = ID.CIO_64 Or _
           pbxID = ID.CIO_PPT Then

            ' Equals on arrays compares references, so this is True only when Choose picked the e
            ' array itself, that is when tabprop became 2. In that case the grid is left as it was
            ' and only the frame is shown.
            If (miContenedor.Equals(e)) Then
                frmMain.showFrameNoDatos("enll")
                frmMain.fraNoDatos.Visible = True
                Exit Function
            End If
        End If
        With ListaProp
            .Cols = 2
            ' Grid rows beyond the descriptors actually present stay blank, because the loop below
            ' exits at the first empty entry.
            .Rows = mymax + 1

            .Col = 0 : .Row = 0
            ' The control's Width is in pixels while ColWidth takes twips, hence the conversion.
            ' Column 1 takes whatever column 0 left, so the two columns add up to the full width
            ' despite rounding.
            .set_ColWidth(0, Compatibility.VB6.PixelsToTwipsX(.Width) / 2)
            .set_ColWidth(1, Compatibility.VB6.PixelsToTwipsX(.Width) - .get_ColWidth(0))

            ' Text and CellFontBold act on the current cell, which is why Col and Row are set
            ' before each write. Here the current cell is row 0, column 0.
            .Text = "Propiedad"
            .CellFontBold = True
            .Col = 1 : .Text = "Valor"
            .CellFontBold = True

            Dim myCanEdit As Boolean = True

            ' Row carries over from the previous iteration, so entry j lands on grid row j.
            ' editar_propiedad relies on that same number as fila.
            For j = 1 To mymax
                myCanEdit = True
                .Col = 0
                .Row = .Row + 1
                ' Nothing compares equal to "" in VB, so unset array slots also end the loop.
                ' Example: an IA entry on CIO_160 has p sized 28 or 30 but only p(1) and p(2)
                ' filled, so the grid shows two rows.
                If miContenedor(j) = "" Then
                    Exit For 'Que no muestre trash en los casos (muy pocos y excepcionales) en que el
                    'arreglo sea mas compo de lo necesario.
                End If
                ' Only IP entries get per-row colouring. For other entries myCanEdit stays True
                ' and both cells end up black.
                If mvarIsIP Then
                    Dim myinfo As String = CStr(miContenedor(j))
                    ' INH is the type code crear_propiedades writes in place of a real type when a
                    ' setting is not programmable for IP entries, as in "Hot line,INH,0,No
                    ' programable,0".
                    If myinfo.Contains("INH") Then
                        myCanEdit = False
                        ' RGB builds an OLE colour that FromOle turns into a Color. 192,192,192 is
                        ' light grey, and 0,0,0 is black.
                        .CellForeColor = ColorTranslator.FromOle(RGB(192, 192, 192))
                    Else
                        myCanEdit = True
                        .CellForeColor = ColorTranslator.FromOle(RGB(0, 0, 0))
                    End If
                End If
                ' The colour set above applies to this label cell, because Col is still 0.
                .Text = lee_nombre_prop(miContenedor(j))
                .Col = 1
                .CellAlignment = 1
                .Text = calcula_valor_prop(CStr(miContenedor(j)), Miclave_num)
                ' The value cell gets the same grey or black as the label, decided by the INH
                ' test.
                If myCanEdit Then
                    .CellForeColor = ColorTranslator.FromOle(RGB(0, 0, 0))
                Else
                    .CellForeColor = ColorTranslator.FromOle(RGB(192, 192, 192))
                End If
            Next j
        End With
    End Function
    Public Sub copiar_propiedades()

    End Sub


    ''' <summary>
    ''' Decides whether a key gets the extra Tipo Inteligente rows. The parameter shadows the field
    ''' of the same name, so the key is whatever the caller passes. crear_propiedades uses this
    ''' result both to size p and to decide whether to write those rows, so the two must agree.
    ''' </summary>
    Public Function showInteligente(ByVal Miclave_num As Short) As Boolean
        Dim ReturnValue As Boolean = False
        Dim miCod As Short

        ' miCod is the key shifted by PrimerInterno, so the model lists below compare against
        ' shifted codes, not raw keys.
        miCod = Miclave_num - 1 + PrimerInterno

        ' Default rule: the first four of each block of eight keys pass. Key 10 gives 9 Mod 8 = 1
        ' and passes; key 14 gives 5 and fails.
        If (Miclave_num - 1) Mod 8 < 4 Then
            ReturnValue = True
        End If

        ' On SLX_824 the list fully replaces the default result, in both directions.
        If pbxID = ID.SLX_824 Then
            Select Case miCod
                Case 114, 115, 118, 119, 122, 123
                    ReturnValue = True
                Case Else
                    ReturnValue = False
            End Select
        End If
        ' These models also replace the default. Their codes come in pairs spaced eight apart,
        ' from 106 to 163.
        If pbxID = ID.CIO_160 Or _
           pbxID = ID.TKX_ID Or _
           pbxID = ID.CIO_64 Or _
           pbxID = ID.CIO_PPT Then
            Select Case miCod
                Case 106, 107, _
                     114, 115, _
                     122, 123, _
                     130, 131, _
                     138, 139, _
                     146, 147, _
                     154, 155, _
                     162, 163
                    ReturnValue = True
                Case Else
                    ReturnValue = False
            End Select
        End If

        Return ReturnValue
    End Function
    ''' <summary>
    ''' Maps the last two keys of each block of eight (7 and 8, 15 and 16, up to 63 and 64) to
    ''' consecutive offsets starting at 8. Key 15 gives 10 and key 64 gives 23. Any key not listed
    ''' yields 0, so all such keys share offset 0.
    ''' </summary>
    Public Function calc_reg(ByVal mykey As Integer) As Integer
        Dim valor As Integer = 0
        Select Case mykey
            Case 7 : valor = 8
            Case 8 : valor = 9
            Case 15 : valor = 10
            Case 16 : valor = 11
            Case 23 : valor = 12
            Case 24 : valor = 13
            Case 31 : valor = 14
            Case 32 : valor = 15
            Case 39 : valor = 16
            Case 40 : valor = 17
            Case 47 : valor = 18
            Case 48 : valor = 19
            Case 55 : valor = 20
            Case 56 : valor = 21
            Case 63 : valor = 22    'Incluido 24.06.2020
            Case 64 : valor = 23    'Incluido 24.06.2020
        End Select
        Return valor
    End Function
    ''' <summary>
    ''' SLX_824 counterpart of calc_reg: keys 15, 16, 19, 20, 23 and 24 become 0 to 5, and any other
    ''' key gives 0. crear_propiedades adds 8 before using the result.
    ''' </summary>
    Public Function slx_calc_reg(ByVal mykey As Integer) As Integer
        Dim valor As Integer = 0
        Select Case mykey
            Case 15 : valor = 0
            Case 16 : valor = 1
            Case 19 : valor = 2
            Case 20 : valor = 3
            Case 23 : valor = 4
            Case 24 : valor = 5
        End Select
        Return valor
    End Function
    ''' <summary>
    ''' Rebuilds p, e and s for the current key and model. It reads Miclave_num, mvarIsIP and
    ''' mvarIsIA, so the Miclave setter must have run first. Sizing p comes before filling it, and
    ''' every index written has to lie within the bound chosen by the ReDim above it. Descriptors
    ''' are comma-separated: a label, a type code, a value from a cls constant or a computed offset,
    ''' then type-specific fields. L types end with code,text pairs such as 0,Sin desvío.
    ''' </summary>
    Public Sub crear_propiedades()

        Dim cant_num_desvio As Short
        Dim i As Short
        Dim offset_ppal As Short
        Dim offset_LG_por_grupos As Short = 0
        Dim offset_LG_x_renglones As Short = 0
        Dim offset_portero_por_renglon As Short
        Dim num_entradas_dir, offset_portero_por_grupos As Short
        Dim pabx_n As Short
        Dim mydato As Short
        Dim reg As Short

        ' Read once so that every branch below tests the same model.
        pabx_n = getPbxID()
        '-----------------
        'Matriz Propiedades Principales
        '-----------------
        If pabx_n = ID.TEKNA_1296 Or _
           pabx_n = ID.TEKNA_1248 Or _
           pabx_n = ID.CIO_160 Or _
           pabx_n = ID.TKX_ID Or _
           pabx_n = ID.CIO_64 Or _
           pabx_n = ID.SLX_824 Or _
           pabx_n = ID.CIO_PPT Then
            ' With the extra rows, p gets two more slots. CIO_160, for example, gets 30 with them
            ' and 28 without, and p(29) and p(30) are written only when this same test is True.
            If showInteligente(Miclave_num) Then
                If pabx_n = ID.CIO_160 Or _
                   pabx_n = ID.TKX_ID Or _
                   pabx_n = ID.CIO_64 Or _
                   pabx_n = ID.SLX_824 Or _
                   pabx_n = ID.CIO_PPT Then
                    If pabx_n = ID.CIO_160 Or _
                       pabx_n = ID.TKX_ID Or _
                       pabx_n = ID.CIO_64 Or _
                       pabx_n = ID.CIO_PPT Then
                        If pabx_n = ID.CIO_PPT Then
                            ' CIO_PPT carries an extra Grupo de internos row at p(7), which pushes
                            ' every later row down one, so it needs one more slot than CIO_160.
                            ReDim p(31)
                        Else
                            ReDim p(30)
                        End If
                    Else
                        ' On SLX_824, IP entries lose the POSNET and display-identification rows,
                        ' hence two fewer slots.
                        If mvarIsIP = False Then
                            ReDim p(30)
                        Else
                            ReDim p(28)
                        End If
                    End If
                Else
                    ReDim p(32)
                End If
            Else
                If pabx_n = ID.CIO_160 Or _
                   pabx_n = ID.TKX_ID Or _
                   pabx_n = ID.CIO_64 Or _
                   pabx_n = ID.SLX_824 Or _
                   pabx_n = ID.CIO_PPT Then
                    If pabx_n = ID.CIO_160 Or _
                       pabx_n = ID.TKX_ID Or _
                       pabx_n = ID.CIO_64 Or _
                       pabx_n = ID.CIO_PPT Then
                        If pabx_n = ID.CIO_PPT Then
                            ReDim p(29)
                        Else
                            ReDim p(28)
                        End If
                    Else
                        If mvarIsIP = False Then
                            ReDim p(29)
                        Else
                            ReDim p(27)
                        End If
                    End If
                Else
                    ReDim p(30)
                End If
            End If
            'determinar si es ia, entonces restringir conjunto de propiedades
            If mvarIsIA = True Then
                If pabx_n = ID.SLX_824 Or pabx_n = ID.TKX_ID Or _
                   pabx_n = ID.CIO_64 Then
                    ReDim p(2)
                End If
            End If
            '-----------------
            'Rellenar Propiedades Principales
            '-----------------
            p(1) = "Número base,F," & Str(clsPrimerInterno) & ",1"
            ' IP entries get type FLN instead of FL for the flexible number; all other fields are
            ' identical.
            If mvarIsIP = False Then
                p(2) = "Número flexible,FL," & Str(clsNUM_FLEXIBLE) & ",1,8,11,4,7,0,3"
            Else
                p(2) = "Número flexible,FLN," & Str(clsNUM_FLEXIBLE) & ",1,8,11,4,7,0,3"
            End If
            ' These models use a different field layout and code list for p(3), and IA entries get
            ' no p(3) at all.
            If pabx_n = ID.CIO_160 _
            Or pabx_n = ID.TKX_ID _
            Or pabx_n = ID.CIO_64 Or _
            pabx_n = ID.SLX_824 Or _
            pabx_n = ID.CIO_PPT Then
                If mvarIsIA = False Then
                    p(3) = "Tipo de desvío/No molestar,L," & Str(clsPROG_DESVIOS) & ",1,0,9,127,Sin desvío,128,Inmediato,256,Desvío en no atendida,384,Desvío en ocupado,512,Desvío en no atendida u ocupado,767,No molestar"
                End If
            Else
                p(3) = "Tipo de desvío/No molestar,L," & Str(clsPROG_DESVIOS) & ",1,7,9,0,Sin desvío,1,Inmediato,2,Desvío en no atendida,3,Desvío en ocupado,5,No molestar"
            End If
            If pabx_n = ID.CIO_160 Or _
               pabx_n = ID.TKX_ID Or _
               pabx_n = ID.CIO_64 Or _
               pabx_n = ID.SLX_824 Or _
               pabx_n = ID.CIO_PPT Then
                ' CIO_PPT always gets this fuller list, whatever the IP and IA flags say.
                If pabx_n = ID.CIO_PPT Then
                    p(4) = "Número de desvío,IF," & Str(clsNUM_DESVIO) & ",1,0,15"
                    p(5) = "Tonos de aviso,L," & Str(clsPROG_DESVIOS) & ",1,10,10,0,Sin tonos,1,Con tonos"
                    p(6) = "Recibe DISA,L," & Str(clsPROG_DESVIOS) & ",1,11,11,0,Recibe DISA,1,No recibe DISA"
                    p(7) = "Grupo de internos,L," & Str(clsPROG_ESPECIAL2) & ",3,12,15,0,Sin grupo,1,1,2,2,3,3,4,4,5,5,6,6,7,7,8,8,9,9"
                    p(8) = "Tiempo de flash,L," & Str(clsPROG_ESPECIAL1) & ",3,0,0,0,100 mseg,1,600 mseg"
                    p(9) = "Porteros y busca personas,L," & Str(clsPROG_ESPECIAL1) & ",3,1,1,0,No accede,1,Accede"
                    p(10) = "Programación de desvíos y no molestar,L," & Str(clsPROG_ESPECIAL1) & ",3,2,2,0,No puede programar,1,Puede programar"
                    p(11) = "Hot line,L," & Str(clsPROG_ESPECIAL1) & ",3,3,5,0,Sin Hot line,1,Hot line a operadora,2,Hot line a operadora con tono de invitación a discar,3,Hot line a línea externa,4,Hot line a línea externa y llama al código de agenda 01"
                    p(12) = "Acceso a agenda,L," & Str(clsPROG_ESPECIAL1) & ",3,6,6,0,No accede,1,Accede"
                    p(13) = "Puede hacer conferencia,L," & Str(clsPROG_ESPECIAL1) & ",3,7,7,0,No,1,Si"
                    p(14) = "Puede ser intercalado,L," & Str(clsPROG_ESPECIAL1) & ",3,8,8,0,No,1,Si"
                    p(15) = "Puede intercalar,L," & Str(clsPROG_ESPECIAL1) & ",3,9,9,0,No,1,Si"
                    p(16) = "Restricciones de tiempo sobre línea saliente,L," & Str(clsPROG_ESPECIAL1) & ",3,10,11,0,Se aplican siempre,1,Se aplican en servicio diurno,2,Se aplican en servicio nocturno,3,No se aplican"
                    p(17) = "Permiso para toma dirigida de grupo saliente,L," & Str(clsPROG_ESPECIAL2) & ",3,11,11,0,Sin permiso,1,Con permiso"
                    p(18) = "Categoría en diurno,L," & Str(clsPROG_ESPECIAL1) & ",3,12,13,0,Solo locales,1,Locales y nacionales,2,Sin restricciones"
                    p(19) = "Categoría en nocturno,L," & Str(clsPROG_ESPECIAL1) & ",3,14,15,0,Solo locales,1,Locales y nacionales,2,Sin restricciones"
                    p(20) = "Llamadas a teléfonos móviles,L," & Str(clsPROG_ESPECIAL3) & ",3,6,7,0,No llama a móviles,1,Llama en diurno,2,Llama en nocturno,3,Sin restricciones"
                    p(21) = "Bloqueo para llamadas salientes,L," & Str(clsPROG_ESPECIAL3) & ",3,0,0,0,Bloqueado,1,Desbloqueado"
                    p(22) = "Despertador,H," & Str(clsALARMAS) & ",1,12,15,8,11,4,7,0,3"
                    p(23) = "Tabla de permitidos 1,L," & Str(clsPROG_ESPECIAL2) & ",3,3,4,0,Se aplica siempre,1,Se aplica en diurno,2,Se aplica en nocturno,3,No se aplica"
                    p(24) = "Tabla de permitidos 2,L," & Str(clsPROG_ESPECIAL2) & ",3,5,6,0,Se aplica siempre,1,Se aplica en diurno,2,Se aplica en nocturno,3,No se aplica"
                    p(25) = "Tabla de prohibidos 1,L," & Str(clsPROG_ESPECIAL2) & ",3,7,8,0,Se aplica siempre,1,Se aplica en diurno,2,Se aplica en nocturno,3,No se aplica"
                    p(26) = "Tabla de prohibidos 2,L," & Str(clsPROG_ESPECIAL2) & ",3,9,10,0,Se aplica siempre,1,Se aplica en diurno,2,Se aplica en nocturno,3,No se aplica"
                    p(27) = "Categoría de RALL,L," & Str(clsPROG_ESPECIAL2) & ",3,0,2,0,Solo toma líneas del grupo preferido,1,Toma líneas de grupo preferido o del secundario,2,Toma líneas siempre que haya una libre"
                    p(28) = "Candado,D," & Str(clsCAND_INT) & ",1,4"
                    p(29) = "Identificación en display,L," & Str(clsPROG_ESPECIAL3) & ",3,4,4,0,No habilitada,1,Habilitada"
                    ' Repeats the test that sized p to 31, so p(30) and p(31) exist exactly when
                    ' they are written.
                    If showInteligente(Miclave_num) = True Then
                        ' The offset is added to clsDATOS_LG in the third field. Both rows written
                        ' for a key use the same value.
                        reg = calc_reg(Miclave_num)
                        p(30) = "Tipo Inteligente,L," & Str(clsDATOS_LG + reg) & ",0,0,2,0,Común,1,Callavia NP36-E,2,Consola #1,3,Consola #2,4,Consola #3,7,Teléfono Inteligente Genérico"
                        p(31) = "Interno asociado,I_NA," & Str(clsDATOS_LG + reg) & ",0,3,10,127"
                    End If

                Else
                    ' For the other models of this group, IA entries stop at p(2) here.
                    If mvarIsIA = False Then
                        p(4) = "Número de desvío,IF," & Str(clsNUM_DESVIO) & ",1,0,15"
                        p(5) = "Tonos de aviso,L," & Str(clsPROG_DESVIOS) & ",1,10,10,0,Sin tonos,1,Con tonos"
                        p(6) = "Recibe DISA,L," & Str(clsPROG_DESVIOS) & ",1,11,11,0,Recibe DISA,1,No recibe DISA"
                        If mvarIsIP = False Then
                            p(7) = "Tiempo de flash,L," & Str(clsPROG_ESPECIAL1) & ",3,0,0,0,100 mseg,1,600 mseg"
                        Else
                            ' For IP entries, MostrarPropiedades greys INH descriptors and treats
                            ' them as not editable.
                            p(7) = "Tiempo de flash,INH,0,No programable,0"
                        End If
                        p(8) = "Porteros y busca personas,L," & Str(clsPROG_ESPECIAL1) & ",3,1,1,0,No accede,1,Accede"
                        p(9) = "Programación de desvíos y no molestar,L," & Str(clsPROG_ESPECIAL1) & ",3,2,2,0,No puede programar,1,Puede programar"
                        If mvarIsIP = False Then
                            p(10) = "Hot line,L," & Str(clsPROG_ESPECIAL1) & ",3,3,5,0,Sin Hot line,1,Hot line a operadora,2,Hot line a operadora con tono de invitación a discar,3,Hot line a línea externa,4,Hot line a línea externa y llama al código de agenda 01"
                        Else
                            p(10) = "Hot line,INH,0,No programable,0"
                        End If
                        p(11) = "Acceso a agenda,L," & Str(clsPROG_ESPECIAL1) & ",3,6,6,0,No accede,1,Accede"
                        p(12) = "Puede hacer conferencia,L," & Str(clsPROG_ESPECIAL1) & ",3,7,7,0,No,1,Si"
                        p(13) = "Puede ser intercalado,L," & Str(clsPROG_ESPECIAL1) & ",3,8,8,0,No,1,Si"
                        p(14) = "Puede intercalar,L," & Str(clsPROG_ESPECIAL1) & ",3,9,9,0,No,1,Si"
                        p(15) = "Restricciones de tiempo sobre línea saliente,L," & Str(clsPROG_ESPECIAL1) & ",3,10,11,0,Se aplican siempre,1,Se aplican en servicio diurno,2,Se aplican en servicio nocturno,3,No se aplican"
                        p(16) = "Permiso para toma dirigida de grupo saliente,L," & Str(clsPROG_ESPECIAL2) & ",3,11,11,0,Sin permiso,1,Con permiso"
                        p(17) = "Categoría en diurno,L," & Str(clsPROG_ESPECIAL1) & ",3,12,13,0,Solo locales,1,Locales y nacionales,2,Sin restricciones"
                        p(18) = "Categoría en nocturno,L," & Str(clsPROG_ESPECIAL1) & ",3,14,15,0,Solo locales,1,Locales y nacionales,2,Sin restricciones"
                        p(19) = "Llamadas a teléfonos móviles,L," & Str(clsPROG_ESPECIAL3) & ",3,6,7,0,No llama a móviles,1,Llama en diurno,2,Llama en nocturno,3,Sin restricciones"
                        p(20) = "Bloqueo para llamadas salientes,L," & Str(clsPROG_ESPECIAL3) & ",3,0,0,0,Bloqueado,1,Desbloqueado"
                        p(21) = "Despertador,H," & Str(clsALARMAS) & ",1,12,15,8,11,4,7,0,3"
                        p(22) = "Tabla de permitidos 1,L," & Str(clsPROG_ESPECIAL2) & ",3,3,4,0,Se aplica siempre,1,Se aplica en diurno,2,Se aplica en nocturno,3,No se aplica"
                        p(23) = "Tabla de permitidos 2,L," & Str(clsPROG_ESPECIAL2) & ",3,5,6,0,Se aplica siempre,1,Se aplica en diurno,2,Se aplica en nocturno,3,No se aplica"
                        p(24) = "Tabla de prohibidos 1,L," & Str(clsPROG_ESPECIAL2) & ",3,7,8,0,Se aplica siempre,1,Se aplica en diurno,2,Se aplica en nocturno,3,No se aplica"
                        p(25) = "Tabla de prohibidos 2,L," & Str(clsPROG_ESPECIAL2) & ",3,9,10,0,Se aplica siempre,1,Se aplica en diurno,2,Se aplica en nocturno,3,No se aplica"

                        ' For non-IP entries, SLX_824 inserts Línea para POSNET at p(26), which
                        ' moves RALL and Candado down one compared with the IP layout.
                        If pabx_n = ID.SLX_824 Then
                            If mvarIsIP = False Then
                                p(26) = "Línea para POSNET,L," & Str(clsPROG_ESPECIAL3) & ",3,1,3,0,1,1,3,7,No asignada"
                                p(27) = "Categoría de RALL,L," & Str(clsPROG_ESPECIAL2) & ",3,0,2,0,Solo toma líneas del grupo preferido,1,Toma líneas de grupo preferido o del secundario,2,Toma líneas siempre que haya una libre"
                                p(28) = "Candado,D," & Str(clsCAND_INT) & ",1,4"
                                p(29) = "Identificación en display,L," & Str(clsPROG_ESPECIAL3) & ",3,4,4,0,No habilitada,1,Habilitada"
                            Else
                                p(26) = "Categoría de RALL,L," & Str(clsPROG_ESPECIAL2) & ",3,0,2,0,Solo toma líneas del grupo preferido,1,Toma líneas de grupo preferido o del secundario,2,Toma líneas siempre que haya una libre"
                                p(27) = "Candado,D," & Str(clsCAND_INT) & ",1,4"
                            End If

                            If showInteligente(Miclave_num) = True Then
                                ' Adding 8 places model 7's intelligent extensions at offsets 8 to
                                ' 13. The row follows the last one above: 28 for IP, 30 otherwise.
                                reg = slx_calc_reg(Miclave_num) + 8 'Centrex
                                p(If(mvarIsIP, 28, 30)) = "Tipo Inteligente,L," & Str(clsDATOS_LG + reg) & ",0,0,2,0,Común,1,Callavia NP36-E,7,Teléfono Inteligente Genérico"
                            End If
                        Else
                            p(26) = "Categoría de RALL,L," & Str(clsPROG_ESPECIAL2) & ",3,0,2,0,Solo toma líneas del grupo preferido,1,Toma líneas de grupo preferido o del secundario,2,Toma líneas siempre que haya una libre"
                            p(27) = "Candado,D," & Str(clsCAND_INT) & ",1,4"
                            ' The other models keep the display row for IP entries but mark it INH
                            ' rather than dropping it, so the row count stays 28.
                            If mvarIsIP = False Then
                                p(28) = "Identificación en display,L," & Str(clsPROG_ESPECIAL3) & ",3,4,4,0,No habilitada,1,Habilitada"
                            Else
                                p(28) = "Identificación en display,INH,0,No programable,0"
                            End If
                            ' p was sized 30 for these keys, which matches the writes to p(29) and
                            ' p(30).
                            If showInteligente(Miclave_num) = True Then
                                reg = calc_reg(Miclave_num)
                                p(29) = "Tipo Inteligente,L," & Str(clsDATOS_LG + reg) & ",0,0,2,0,Común,1,Callavia NP36-E,2,Consola #1,3,Consola #2,4,Consola #3,7,Teléfono Inteligente Genérico"
                                p(30) = "Interno asociado,I_NA," & Str(clsDATOS_LG + reg) & ",0,3,10,127"
                            End If 'ShowInteligente
                        End If 'PbxExtra
                    End If 'IA=false
                End If
            Else
                ' TEKNA_1296 and TEKNA_1248 arrive here and always get the full list up to p(30),
                ' with no IP or IA variants.
                p(4) = "Número de desvío,IF," & Str(clsPROG_DESVIOS) & ",1,0,6"
                p(5) = "Tonos de aviso,L," & Str(clsPROG_DESVIOS) & ",1,10,10,0,Sin tonos,1,Con tonos"
                p(6) = "Recibe DISA,L," & Str(clsPROG_DESVIOS) & ",1,11,11,0,Recibe DISA,1,No recibe DISA"
                p(7) = "Grupo de internos,L," & Str(clsPROG_ESPECIAL2) & ",3,12,15,0,Sin grupo,1,1,2,2,3,3,4,4,5,5,6,6,7,7,8,8,9,9"
                p(8) = "Tiempo de flash,L," & Str(clsPROG_ESPECIAL1) & ",3,0,0,0,100 mseg,1,600 mseg"
                p(9) = "Porteros y busca personas,L," & Str(clsPROG_ESPECIAL1) & ",3,1,1,0,No accede,1,Accede"
                p(10) = "Programación de desvíos y no molestar,L," & Str(clsPROG_ESPECIAL1) & ",3,2,2,0,No puede programar,1,Puede programar"
                p(11) = "Hot line,L," & Str(clsPROG_ESPECIAL1) & ",3,3,5,0,Sin Hot line,1,Hot line a operadora,2,Hot line a operadora con tono de invitación a discar,3,Hot line a línea externa,4,Hot line a línea externa y llama al código de agenda 01"
                p(12) = "Acceso a agenda,L," & Str(clsPROG_ESPECIAL1) & ",3,6,6,0,No accede,1,Accede"
                p(13) = "Puede hacer conferencia,L," & Str(clsPROG_ESPECIAL1) & ",3,7,7,0,No,1,Si"
                p(14) = "Puede ser intercalado,L," & Str(clsPROG_ESPECIAL1) & ",3,8,8,0,No,1,Si"
                p(15) = "Puede intercalar,L," & Str(clsPROG_ESPECIAL1) & ",3,9,9,0,No,1,Si"
                p(16) = "Restricciones de tiempo sobre línea saliente,L," & Str(clsPROG_ESPECIAL1) & ",3,10,11,0,Se aplican siempre,1,Se aplican en servicio diurno,2,Se aplican en servicio nocturno,3,No se aplican"
                p(17) = "Permiso para toma dirigida de grupo saliente,L," & Str(clsPROG_ESPECIAL2) & ",3,11,11,0,Sin permiso,1,Con permiso"
                p(18) = "Categoría en diurno,L," & Str(clsPROG_ESPECIAL1) & ",3,12,13,0,Solo locales,1,Locales y nacionales,2,Sin restricciones"
                p(19) = "Categoría en nocturno,L," & Str(clsPROG_ESPECIAL1) & ",3,14,15,0,Solo locales,1,Locales y nacionales,2,Sin restricciones"
                p(20) = "Llamadas a teléfonos móviles,L," & Str(clsPROG_ESPECIAL3) & ",3,6,7,0,No llama a móviles,1,Llama en diurno,2,Llama en nocturno,3,Sin restricciones"
                p(21) = "Bloqueo para llamadas salientes,L," & Str(clsPROG_ESPECIAL3) & ",3,0,0,0,Bloqueado,1,Desbloqueado"
                p(22) = "Despertador,H," & Str(clsALARMAS) & ",1,12,15,8,11,4,7,0,3"
                p(23) = "Tabla de permitidos 1,L," & Str(clsPROG_ESPECIAL2) & ",3,3,4,0,Se aplica siempre,1,Se aplica en diurno,2,Se aplica en nocturno,3,No se aplica"
                p(24) = "Tabla de permitidos 2,L," & Str(clsPROG_ESPECIAL2) & ",3,5,6,0,Se aplica siempre,1,Se aplica en diurno,2,Se aplica en nocturno,3,No se aplica"
                p(25) = "Tabla de prohibidos 1,L," & Str(clsPROG_ESPECIAL2) & ",3,7,8,0,Se aplica siempre,1,Se aplica en diurno,2,Se aplica en nocturno,3,No se aplica"
                p(26) = "Tabla de prohibidos 2,L," & Str(clsPROG_ESPECIAL2) & ",3,9,10,0,Se aplica siempre,1,Se aplica en diurno,2,Se aplica en nocturno,3,No se aplica"
                p(27) = "Línea para POSNET,L," & Str(clsPROG_ESPECIAL3) & ",3,1,3,0,1,1,3,2,5,3,7,4,9,5,11,7,No asignada"
                p(28) = "Categoría de RALL,L," & Str(clsPROG_ESPECIAL2) & ",3,0,2,0,Solo toma líneas del grupo preferido,1,Toma líneas de grupo preferido o del secundario,2,Toma líneas siempre que haya una libre"
                p(29) = "Candado,D," & Str(clsCAND_INT) & ",1,4"
                p(30) = "Identificación en display,L," & Str(clsPROG_ESPECIAL3) & ",3,4,4,0,No habilitada,1,Habilitada"

                'Para no hacer overflow con el arreglo "p"
                If (Miclave_num - 1) Mod 8 < 4 Then
                    ' Numbers the eligible keys consecutively. Keys 1-4 give 0-3 and keys 9-12
                    ' give 4-7: for key 10, (9 \ 4) * 2 = 4, plus 9 Mod 8 = 1, gives 5. Keys 17-20
                    ' give 8-11.
                    reg = ((Miclave_num - 1) \ 4) * 2 + ((Miclave_num - 1) Mod 8)
                    ' p(31) exists here because showInteligente applies the same block-of-eight
                    ' test to these models and sized p to 32.
                    p(31) = "Tipo Inteligente,L," & Str(clsDATOS_LG + reg) & ",0,0,2,7,Común,3,Callavia NP36-E,0,Teléfono LG,1,Consola #1,2,Consola #2"
                    p(32) = "Interno asociado,I_NA," & Str(clsDATOS_LG + reg) & ",0,3,10,127"
                End If
            End If
        Else
            ' Keys above 20 start with a bound of 32. The model Select below overrides that for
            ' the key ranges it lists.
            If Miclave_num - 1 > 19 Then
                ReDim p(32)
            End If
            Select Case pabx_n
                Case ID.SELENIA_824
                    ' For SELENIA_824, keys 13 and up get room for the p(30) display row, which is
                    ' written below only for keys above 12.
                    Select Case Miclave_num
                        Case 1 To 12
                            ReDim p(29)
                        Case 13 To 20
                            ReDim p(30)
                        Case 21 To 24
                            ReDim p(32)
                    End Select
                ' For AVIU_412, keys 7 and 8 get one extra slot. The p(30) Tipo row below is
                ' written only for the two keys right after clsPRIMER_INTELIGENTE.
                Case ID.AVIU_412
                    Select Case Miclave_num
                        Case 1 To 6
                            ReDim p(29)
                        Case 7 To 8
                            ReDim p(30)
                        Case 9 To 12
                            ReDim p(29)
                    End Select
                Case ID.AVIU_PPT
                    Select Case Miclave_num
                        Case 1 To 6
                            ReDim p(29)
                        Case 7 To 8
                            ReDim p(30)
                        Case 9 To 12
                            ReDim p(29)
                    End Select
                Case ID.AVIU_208
                    Select Case Miclave_num
                        Case 1 To 4
                            ReDim p(29)
                        Case 5 To 8
                            ReDim p(29)
                    End Select
                Case Else
                    Select Case Miclave_num
                        Case 1 To 12
                            ReDim p(29)
                        Case 13 To 20
                            ReDim p(30)
                        Case 21, 22, 23, 24
                            ReDim p(32)
                    End Select
            End Select

            '¬¬¬ Parametros q se pueden cambiar segun el PBX ¬¬¬
            p(1) = "Número base,F,100,1"
            p(2) = "Número flexible,FL," & Str(clsNUM_FLEXIBLE) & ",1,8,11,4,7,0,3"
            ' The AVIU models add option 4 to the forward-type list. The other models skip from 3
            ' to 5.
            If pabx_n = ID.AVIU_412 _
              Or pabx_n = ID.AVIU_208 _
              Or pabx_n = ID.AVIU_PPT Then
                p(3) = "Tipo de desvío/No molestar,L," & Str(clsPROG_DESVIOS) & ",1,7,9,0,Sin desvío,1,Inmediato,2,Desvío en no atendida,3,Desvío en ocupado,4,Desvío en no atendida u ocupado,5,No molestar"
            Else
                p(3) = "Tipo de desvío/No molestar,L," & Str(clsPROG_DESVIOS) & ",1,7,9,0,Sin desvío,1,Inmediato,2,Desvío en no atendida,3,Desvío en ocupado,5,No molestar"
            End If
            ' Here p(4) uses clsPROG_DESVIOS with a 0 to 6 range, the same layout as the TEKNA
            ' branch.
            p(4) = "Número de desvío,IF," & Str(clsPROG_DESVIOS) & ",1,0,6"
            p(5) = "Tonos de aviso,L," & Str(clsPROG_DESVIOS) & ",1,10,10,0,Sin tonos,1,Con tonos"
            p(6) = "Recibe DISA,L," & Str(clsPROG_DESVIOS) & ",1,11,11,0,Recibe DISA,1,No recibe DISA"
            p(7) = "Grupo de internos,L," & Str(clsPROG_ESPECIAL2) & ",3,12,15,0,Sin grupo,1,1,2,2,3,3,4,4,5,5,6,6,7,7,8,8,9,9"
            p(8) = "Tiempo de flash,L," & Str(clsPROG_ESPECIAL1) & ",3,0,0,0,100 mseg,1,600 mseg"
            If pabx_n = ID.AVIU_208 Then
                p(9) = "Portero,L," & Str(clsPROG_ESPECIAL1) & ",3,1,1,0,No accede,1,Accede"
            Else
                p(9) = "Porteros y busca personas,L," & Str(clsPROG_ESPECIAL1) & ",3,1,1,0,No accede,1,Accede"
            End If
            p(10) = "Programación de desvíos y no molestar,L," & Str(clsPROG_ESPECIAL1) & ",3,2,2,0,No puede programar,1,Puede programar"
            p(11) = "Hot line,L," & Str(clsPROG_ESPECIAL1) & ",3,3,5,0,Sin Hot line,1,Hot line a operadora,2,Hot line a operadora con tono de invitación a discar,3,Hot line a línea externa,4,Hot line a línea externa y llama al código de agenda 01"
            p(12) = "Acceso a agenda,L," & Str(clsPROG_ESPECIAL1) & ",3,6,6,0,No accede,1,Accede"
            p(13) = "Puede hacer conferencia,L," & Str(clsPROG_ESPECIAL1) & ",3,7,7,0,No,1,Si"
            p(14) = "Puede ser intercalado,L," & Str(clsPROG_ESPECIAL1) & ",3,8,8,0,No,1,Si"
            p(15) = "Puede intercalar,L," & Str(clsPROG_ESPECIAL1) & ",3,9,9,0,No,1,Si"
            p(16) = "Restricciones de tiempo sobre línea saliente,L," & Str(clsPROG_ESPECIAL1) & ",3,10,11,0,Se aplican siempre,1,Se aplican en servicio diurno,2,Se aplican en servicio nocturno,3,No se aplican"
            p(17) = "Permiso para toma dirigida de grupo saliente,L," & Str(clsPROG_ESPECIAL2) & ",3,11,11,0,Sin permiso,1,Con permiso"
            p(18) = "Categoría en diurno,L," & Str(clsPROG_ESPECIAL1) & ",3,12,13,0,Solo locales,1,Locales y nacionales,2,Sin restricciones"
            p(19) = "Categoría en nocturno,L," & Str(clsPROG_ESPECIAL1) & ",3,14,15,0,Solo locales,1,Locales y nacionales,2,Sin restricciones"
            p(20) = "Llamadas a tel. móviles,L," & Str(clsPROG_ESPECIAL3) & ",3,6,7,0,No llama a móviles,1,Llama en diurno,2,Llama en nocturno,3,Sin restricciones"
            p(21) = "Bloqueo para llamadas salientes,L," & Str(clsPROG_ESPECIAL3) & ",3,0,0,0,Bloqueado,1,Desbloqueado"
            p(22) = "Despertador,H," & Str(clsALARMAS) & ",1,12,15,8,11,4,7,0,3"
            p(23) = "Tabla de permitidos 1,L," & Str(clsPROG_ESPECIAL2) & ",3,3,4,0,Se aplica siempre,1,Se aplica en diurno,2,Se aplica en nocturno,3,No se aplica"
            p(24) = "Tabla de permitidos 2,L," & Str(clsPROG_ESPECIAL2) & ",3,5,6,0,Se aplica siempre,1,Se aplica en diurno,2,Se aplica en nocturno,3,No se aplica"
            p(25) = "Tabla de prohibidos 1,L," & Str(clsPROG_ESPECIAL2) & ",3,7,8,0,Se aplica siempre,1,Se aplica en diurno,2,Se aplica en nocturno,3,No se aplica"
            p(26) = "Tabla de prohibidos 2,L," & Str(clsPROG_ESPECIAL2) & ",3,9,10,0,Se aplica siempre,1,Se aplica en diurno,2,Se aplica en nocturno,3,No se aplica"
            ' The AVIU models have no POSNET row, so their RALL, Candado and display rows sit one
            ' index lower than for the other models.
            If pabx_n = ID.AVIU_412 Or pabx_n = ID.AVIU_208 Or pabx_n = ID.AVIU_PPT Then
                p(27) = "Categoría de RALL,L," & Str(clsPROG_ESPECIAL2) & ",3,0,2,0,Solo toma líneas del grupo preferido,1,Toma líneas de grupo preferido o del secundario,2,Toma líneas siempre que haya una libre"
                p(28) = "Candado,D," & Str(clsCAND_INT) & ",1,4"
                p(29) = "Identificación en display,L," & Str(clsPROG_ESPECIAL3) & ",3,4,4,0,No habilitada,1,Habilitada"
                If pabx_n = ID.AVIU_412 Or pabx_n = ID.AVIU_PPT Then
                    ' Only the two keys right after clsPRIMER_INTELIGENTE get the Tipo row, and
                    ' its third field is the same clsDATOS_LG - clsPRIMER_INTELIGENTE for both.
                    If Miclave_num > clsPRIMER_INTELIGENTE And Miclave_num <= clsPRIMER_INTELIGENTE + 2 Then
                        p(30) = "Tipo,L," & Str(clsDATOS_LG - clsPRIMER_INTELIGENTE) & ",1,0,2,0,Común,1,Callavia NP36-E,7,Teléfono Inteligente Genérico"
                    End If
                End If
            Else
                p(27) = "Línea para POSNET,L," & Str(clsPROG_ESPECIAL3) & ",3,1,3,0,1,1,2,2,3,3,4,7,No asignada"
                p(28) = "Categoría de RALL,L," & Str(clsPROG_ESPECIAL2) & ",3,0,2,0,Solo toma líneas del grupo preferido,1,Toma líneas de grupo preferido o del secundario,2,Toma líneas siempre que haya una libre"
                p(29) = "Candado,D," & Str(clsCAND_INT) & ",1,4"
                If pabx_n = ID.SELENIA_824 Or pabx_n = ID.SLX_824 Then
                    ' Keys 1 to 12 get no p(30), which matches the bound of 29 that SELENIA_824
                    ' gives those keys.
                    If Miclave_num > 12 Then
                        p(30) = "Identificación en display,L," & Str(clsPROG_ESPECIAL3) & ",3,4,4,0,No habilitada,1,Habilitada"
                    End If
                Else
                    p(30) = "Identificación en display,L," & Str(clsPROG_ESPECIAL3) & ",3,4,4,0,No habilitada,1,Habilitada"
                End If
                If pabx_n = ID.AVIU_412 Or pabx_n = ID.AVIU_PPT Then
                    If Miclave_num > clsPRIMER_INTELIGENTE And Miclave_num <= clsPRIMER_INTELIGENTE + 2 Then
                        p(31) = "Tipo,L," & Str(clsDATOS_LG - clsPRIMER_INTELIGENTE) & ",1,0,2,0,Común,1,Callavia NP36-E,7,Teléfono Inteligente Genérico"
                    End If
                ElseIf Miclave_num > clsPRIMER_INTELIGENTE Then
                    p(31) = "Tipo,L," & Str(clsDATOS_LG - clsPRIMER_INTELIGENTE) & ",1,0,1,0,Común,1,Teléfono Inteligente,2,Consola Inteligente,3,Callavia NP36-E"
                    p(32) = "Interno asociado,I_NA," & Str(clsDATOS_LG - clsPRIMER_INTELIGENTE) & ",1,2,6,31"
                End If
            End If
        End If

        ' The ringing and outgoing tables depend only on the model and the key, never on the IP or
        ' IA flags.
        If pabx_n = ID.CIO_160 _
        Or pabx_n = ID.TKX_ID _
        Or pabx_n = ID.CIO_64 _
        Or pabx_n = ID.SLX_824 _
        Or pabx_n = ID.CIO_PPT Then
            ' With a value of 3, the group loops run four times, for i from 0 to 3.
            num_entradas_dir = 3 'se usa para determinar cuantos numeros hay que tener en cuenta para los offset
            ' Start row of the night block: e(1) to e(4) are day rows and e(5) to e(8) are night
            ' rows, and s uses the same split.
            cant_num_desvio = num_entradas_dir + 2 '(deja dos externos)
            ' Each key owns two consecutive values in the third field: mydato * 2 for day and
            ' mydato * 2 + 1 for night, so key 3 uses 4 and 5.
            mydato = Miclave_num - 1
            'R e n g l o n e s    v a r i o s
            For i = 0 To num_entradas_dir
                ' Group i + 1 takes the ranges 12,15, then 8,11, 4,7 and 0,3: four wide, highest
                ' first, all within the same value.
                If i = 0 Then
                    e(i + 1) = "Suenan en diurno grupo" & Str(i + 1) & ",L," & Str(mydato * 2) & _
                               ",4,12,15,0,No asignado,1,1,2,2,3,3,4,4,5,5,6,6,7,7,8,8,9,9"
                End If
                If i = 1 Then
                    e(i + 1) = "Suenan en diurno grupo" & Str(i + 1) & ",L," & Str(mydato * 2) & _
                               ",4,8,11,0,No asignado,1,1,2,2,3,3,4,4,5,5,6,6,7,7,8,8,9,9"
                End If
                If i = 2 Then
                    e(i + 1) = "Suenan en diurno grupo" & Str(i + 1) & ",L," & Str(mydato * 2) & _
                               ",4,4,7,0,No asignado,1,1,2,2,3,3,4,4,5,5,6,6,7,7,8,8,9,9"
                End If
                If i = 3 Then
                    e(i + 1) = "Suenan en diurno grupo" & Str(i + 1) & ",L," & Str(mydato * 2) & _
                               ",4,0,3,0,No asignado,1,1,2,2,3,3,4,4,5,5,6,6,7,7,8,8,9,9"
                End If
            Next i
            For i = 0 To num_entradas_dir
                If i = 0 Then
                    e(i + cant_num_desvio) = "Suenan en nocturno grupo" & Str(i + 1) & ",L," & Str(mydato * 2 + 1) & _
                                             ",4,12,15,0,No asignado,1,1,2,2,3,3,4,4,5,5,6,6,7,7,8,8,9,9"
                End If
                If i = 1 Then
                    e(i + cant_num_desvio) = "Suenan en nocturno grupo" & Str(i + 1) & ",L," & Str(mydato * 2 + 1) & _
                                             ",4,8,11,0,No asignado,1,1,2,2,3,3,4,4,5,5,6,6,7,7,8,8,9,9"
                End If
                If i = 2 Then
                    e(i + cant_num_desvio) = "Suenan en nocturno grupo" & Str(i + 1) & ",L," & Str(mydato * 2 + 1) & _
                                             ",4,4,7,0,No asignado,1,1,2,2,3,3,4,4,5,5,6,6,7,7,8,8,9,9"
                End If
                If i = 3 Then
                    e(i + cant_num_desvio) = "Suenan en nocturno grupo" & Str(i + 1) & ",L," & Str(mydato * 2 + 1) & _
                                             ",4,0,3,0,No asignado,1,1,2,2,3,3,4,4,5,5,6,6,7,7,8,8,9,9"
                End If
            Next i
            ' R E N G L O N    U N I C O
            offset_LG_x_renglones = (num_entradas_dir + 1) * 2 + 1
            For i = 0 To 1
                ' Unlike the group rows, the third field here is fixed at 0 for day and 1 for
                ' night, not derived from the key. Str(1 - i) gives the first door the range 1,1
                ' and the second door 0,0.
                e(i + offset_LG_x_renglones) = "Suenan en diurno portero" & Str(i + 1) & ",L,0,4," & _
                                               Str(1 - i) & "," & Str(1 - i) & ",0,No asignado,1,1,2,2,3,3,4,4,5,5,6,6,7,7,8,8,9,9"
            Next i
            offset_portero_por_renglon = offset_LG_x_renglones + 2
            For i = 0 To 1
                e(i + offset_portero_por_renglon) = "Suenan en nocturno portero" & Str(i + 1) & ",L,1,4," & _
                                                     Str(1 - i) & "," & Str(1 - i) & ",0,No asignado,1,1,2,2,3,3,4,4,5,5,6,6,7,7,8,8,9,9"
            Next i
            If pabx_n = ID.CIO_160 _
            Or pabx_n = ID.TKX_ID _
            Or pabx_n = ID.CIO_64 _
            Or pabx_n = ID.CIO_PPT Then
                'G R U P O   P O R    T O M A    L I N E A S
                For i = 0 To num_entradas_dir
                    ' Chr(64 + i + 1) names the groups A to D. Their ranges run from 12-15 for A
                    ' down to 0-3 for D, mirroring the e group rows.
                    s(i + 1) = "Sale en diurno por grupo de toma " & Chr(64 + i + 1) & ",L,0,4," & _
                    Str(12 - i * 4) & "," & Str(15 - i * 4) & ",0,No asignado,1,1,2,2,3,3,4,4,5,5,6,6,7,7,8,8,9,9"
                Next
                For i = 0 To num_entradas_dir
                    s(i + cant_num_desvio) = "Sale en nocturno por grupo de toma " & Chr(64 + i + 1) & ",L,1,4," & _
                    Str(12 - i * 4) & "," & Str(15 - i * 4) & ",0,No asignado,1,1,2,2,3,3,4,4,5,5,6,6,7,7,8,8,9,9"
                Next
            End If
            If pabx_n = ID.SLX_824 Then
                'G R U P O   P O R    T O M A    L I N E A S
                For i = 0 To num_entradas_dir
                    ' Same layout as above, except that the option list stops at 8.
                    s(i + 1) = "Sale en diurno por grupo de toma " & Chr(64 + i + 1) & ",L,0,4," & _
                    Str(12 - i * 4) & "," & Str(15 - i * 4) & ",0,No asignado,1,1,2,2,3,3,4,4,5,5,6,6,7,7,8,8"
                Next
                For i = 0 To num_entradas_dir
                    s(i + cant_num_desvio) = "Sale en nocturno por grupo de toma " & Chr(64 + i + 1) & ",L,1,4," & _
                    Str(12 - i * 4) & "," & Str(15 - i * 4) & ",0,No asignado,1,1,2,2,3,3,4,4,5,5,6,6,7,7,8,8"
                Next
            End If
        Else
            ' Other models get one row per line, with cant_num_desvio + 1 lines. Writing n for
            ' cant_num_desvio, day rows are e(1) to e(n+1) and night rows are e(n+2) to e(2n+2).
            cant_num_desvio = clsNUM_LU - 1
            ' AVIU_208 fixes the e range start at 5 and the s range start at 3, and gets a single
            ' door row per period instead of two.
            If pabx_n = ID.AVIU_208 Then
                offset_LG_x_renglones = cant_num_desvio + 2
                ' (n + 1) * 2 + 1 = 2n + 3, the first row after both line blocks.
                offset_portero_por_renglon = (cant_num_desvio + 1) * 2 + 1
                ' With one door row per period, the night door comes right after the day door, at
                ' 2n + 4.
                offset_portero_por_grupos = offset_portero_por_renglon + 1
                offset_ppal = 5
                num_entradas_dir = 3
                offset_LG_por_grupos = 0
            Else
                offset_LG_x_renglones = cant_num_desvio + 2
                offset_ppal = offset_LG_x_renglones
                offset_portero_por_renglon = (cant_num_desvio + 1) * 2 + 1
                ' Two door rows per period put the night doors at 2n + 5 and 2n + 6. e is bounded
                ' at 36, so n must be 15 or less.
                offset_portero_por_grupos = offset_portero_por_renglon + 2
                num_entradas_dir = cant_num_desvio
                offset_LG_por_grupos = 1
            End If
            'R e n g l o n e s    v a r i o s
            For i = 0 To cant_num_desvio
                e(i + 1) = "Suenan en diurno línea" & Str(i + 1) & ",L,0,4," & _
                                       Str(offset_ppal - i) & "," & Str(offset_ppal - i) & ",0,No,1,Si"
            Next i
            For i = 0 To cant_num_desvio
                e(i + offset_LG_x_renglones) = "Suenan en nocturno línea" & Str(i + 1) & ",L,1,4," & _
                                         Str(offset_ppal - i) & "," & Str(offset_ppal - i) & ",0,No,1,Si"
            Next

            'R E N G L O N    U N I C O
            For i = 0 To offset_LG_por_grupos
                If pabx_n = ID.AVIU_208 Then
                    ' The single door row has no number in its label.
                    e(i + offset_portero_por_renglon) = "Suenan en diurno portero,L,0,4," & _
                                               Str(1 - i) & "," & Str(1 - i) & ",0,No,1,Si"
                Else
                    e(i + offset_portero_por_renglon) = "Suenan en diurno portero" & _
                                               Str(i + 1) & ",L,0,4," & _
                                               Str(1 - i) & "," & Str(1 - i) & ",0,No,1,Si"
                End If
            Next i
            For i = 0 To offset_LG_por_grupos
                If pabx_n = ID.AVIU_208 Then
                    e(i + offset_portero_por_grupos) = "Suenan en nocturno portero,L,1,4," & _
                                                 Str(1 - i) & "," & Str(1 - i) & ",0,No,1,Si"
                Else
                    e(i + offset_portero_por_grupos) = "Suenan en nocturno portero" & _
                                                 Str(i + 1) & ",L,1,4," & _
                                                 Str(1 - i) & "," & Str(1 - i) & ",0,No,1,Si"
                End If
            Next i

            'G R U P O    L I N E A    O R I G E N

            For i = 0 To cant_num_desvio
                ' Day rows use 2 in the third field and night rows use 3. The range counts down
                ' from num_entradas_dir, which is n except on AVIU_208, where it is 3.
                s(i + 1) = "Sale en diurno por línea" & Str(i + 1) & ",L,2,4," & _
                                   Str(num_entradas_dir - i) & "," & _
                                   Str(num_entradas_dir - i) & ",0,No,1,Si"
            Next

            For i = 0 To cant_num_desvio
                ' Night s rows start at n + 2, like the night rows in e. s is bounded at 32, so 2n
                ' + 2 must stay within it.
                s(i + offset_LG_x_renglones) = "Sale en nocturno por línea" & Str(i + 1) & ",L,3,4," & _
                                   Str(num_entradas_dir - i) & "," & _
                                   Str(num_entradas_dir - i) & ",0,No,1,Si"
            Next
        End If
    End Sub
End Class
