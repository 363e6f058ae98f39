' Builds the whole object model of one switchboard configuration when an instance is created, and
' shows its general settings in a two-column flex grid. The constructor reads the current model id
' and the global counts. It fills each child collection under string keys made from a prefix plus
' Str(index). It then fills the array p with one comma-separated descriptor per settings row,
' picking the rows and the array bound by model id. MostrarPropiedades and UpdateProperties draw
' grid row n from p(n), and editar_propiedad and calcular_propiedad take that same row number as
' fila, so p, the grid and the edit calls share one numbering that starts at 1. Child collections
' are also reachable through read-only properties that create an empty collection the first time
' they are read.
Imports Microsoft.VisualBasic.Compatibility

''' <summary>
''' Friend, so only code in the same assembly can create or reach this class.
''' </summary>
Friend Class clsCentral
    ''' <summary>
    ''' Holds one descriptor per settings row. Index 0 is never written, because grid row 0 is the
    ''' header. The initializer replaces this array with ReDim so that UBound(p) is the last row for
    ''' the current model, and both grid methods size the grid from that bound.
    ''' </summary>
    Dim p(26) As String
    ''' <summary>
    ''' Set from clsCentralName during construction. The grid methods do not read it.
    ''' </summary>
    Public Nombre As String
    Private mvarInternos As colInternos
    Private mvarInternosVirtuales As colInternosVirtuales
    Private mvarInternosIP As colInternosIP
    Private mvarInternosAndroides As colInternosAndroides
    Private mvarExternos As colExternos
    Private mvarGruposAts As ColGruposAt
    Private mvarGruposLus As ColGruposLu
    Private mvarGruposFpis As ColGruposFpi
    Private mvarGruposPuls As ColPulsadores

    Private mvarTablas_de_perm_proh As colTablas_de_perm_proh
    Private mvarLua_tablas As colLua_tablas

    Private mvarTablas_de_numeracion As colTablas_de_numeracion
    Private mvarTabla_de_rall As clsT_RALL
    Private mvarDISAs As colDISAs
    Private mvarAgendasIndividuales As colAgendasIndividuales
    Private mvarAgendaGeneral As clsAgendaGeneral
    Private mvarReleConf As clsReleConf
    Private mvarReleFecha As clsReleFecha
    Private mvarReleDia As clsReleDia
    Private mvarEntRele As ClsEntradaRele
    Private mvarEntInt As clsEntradaInterno
    Private mvarEntAgen As clsEntradaAgenda
    Private mvarEntNum As clsEntradaNumero
    ''' <summary>
    ''' Public field with no lazy getter. It stays Nothing unless the announcer block in the
    ''' initializer runs, and that block needs clsNUM_ANUN above zero.
    ''' </summary>
    Public Anunciador As clsAnunciador
    Private mvarLualus As colLualus
    Private mvarVoIPs As colVoIPs
    ''' <summary>
    ''' This and the matching properties below create their backing object empty on the first read
    ''' and return the same object afterwards. Callers and the initializer can therefore call Add
    ''' through the property without creating the collection first.
    ''' </summary>
    Public ReadOnly Property InternosVirtuales() As colInternosVirtuales
        Get
            If mvarInternosVirtuales Is Nothing Then
                mvarInternosVirtuales = New colInternosVirtuales
            End If
            InternosVirtuales = mvarInternosVirtuales
        End Get
    End Property
    Public ReadOnly Property InternosIP() As colInternosIP
        Get
            If mvarInternosIP Is Nothing Then
                mvarInternosIP = New colInternosIP
            End If
            InternosIP = mvarInternosIP
        End Get
    End Property
    Public ReadOnly Property InternosAndroides() As colInternosAndroides
        Get
            If mvarInternosAndroides Is Nothing Then
                mvarInternosAndroides = New colInternosAndroides
            End If
            InternosAndroides = mvarInternosAndroides
        End Get
    End Property
    Public ReadOnly Property AgendasIndividuales() As colAgendasIndividuales
        Get
            If mvarAgendasIndividuales Is Nothing Then
                mvarAgendasIndividuales = New colAgendasIndividuales
            End If
            AgendasIndividuales = mvarAgendasIndividuales
        End Get
    End Property
    Public ReadOnly Property DISAs() As colDISAs
        Get
            If mvarDISAs Is Nothing Then
                mvarDISAs = New colDISAs
            End If
            DISAs = mvarDISAs
        End Get
    End Property
    Public ReadOnly Property Grupos_de_at() As ColGruposAt
        Get
            If mvarGruposAts Is Nothing Then
                mvarGruposAts = New ColGruposAt
            End If
            Grupos_de_at = mvarGruposAts
        End Get
    End Property
    Public ReadOnly Property Grupos_de_fpi() As ColGruposFpi
        Get
            If mvarGruposFpis Is Nothing Then
                mvarGruposFpis = New ColGruposFpi
            End If
            Grupos_de_fpi = mvarGruposFpis
        End Get
    End Property
    Public ReadOnly Property Grupos_de_puls() As ColPulsadores
        Get
            If mvarGruposPuls Is Nothing Then
                mvarGruposPuls = New ColPulsadores
            End If
            Grupos_de_puls = mvarGruposPuls
        End Get
    End Property
    Public ReadOnly Property Grupos_de_lu() As ColGruposLu
        Get
            If mvarGruposLus Is Nothing Then
                mvarGruposLus = New ColGruposLu
            End If
            Grupos_de_lu = mvarGruposLus
        End Get
    End Property
    Public ReadOnly Property Tablas_de_numeracion() As colTablas_de_numeracion
        Get
            If mvarTablas_de_numeracion Is Nothing Then
                mvarTablas_de_numeracion = New colTablas_de_numeracion
            End If
            Tablas_de_numeracion = mvarTablas_de_numeracion
        End Get
    End Property
    Public ReadOnly Property Tablas_de_perm_proh() As colTablas_de_perm_proh
        Get
            If mvarTablas_de_perm_proh Is Nothing Then
                mvarTablas_de_perm_proh = New colTablas_de_perm_proh
            End If
            Tablas_de_perm_proh = mvarTablas_de_perm_proh
        End Get
    End Property
    Public ReadOnly Property Lua_tablas() As colLua_tablas
        Get
            If mvarLua_tablas Is Nothing Then
                mvarLua_tablas = New colLua_tablas
            End If
            Lua_tablas = mvarLua_tablas
        End Get
    End Property
    Public ReadOnly Property Tabla_de_rall() As clsT_RALL
        Get
            If mvarTabla_de_rall Is Nothing Then
                mvarTabla_de_rall = New clsT_RALL
            End If
            Tabla_de_rall = mvarTabla_de_rall
        End Get
    End Property

    Public ReadOnly Property Externos() As colExternos
        Get
            If mvarExternos Is Nothing Then
                mvarExternos = New colExternos
            End If
            Externos = mvarExternos
        End Get
    End Property
    Public ReadOnly Property Lualus() As colLualus
        Get
            If mvarLualus Is Nothing Then
                mvarLualus = New colLualus
            End If
            Lualus = mvarLualus
        End Get
    End Property

    Public ReadOnly Property VoIPs() As colVoIPs
        Get
            If mvarVoIPs Is Nothing Then
                mvarVoIPs = New colVoIPs
            End If
            VoIPs = mvarVoIPs
        End Get
    End Property

    Public ReadOnly Property Internos() As colInternos
        Get
            If mvarInternos Is Nothing Then
                mvarInternos = New colInternos
            End If
            Internos = mvarInternos
        End Get
    End Property

    ''' <summary>
    ''' Unlike the properties around it, this getter tests mvarInternos rather than its own field.
    ''' Once mvarInternos exists, it returns whatever mvarAgendaGeneral currently holds.
    ''' </summary>
    Public ReadOnly Property AgendaGeneral() As clsAgendaGeneral
        Get
            If mvarInternos Is Nothing Then
                mvarAgendaGeneral = New clsAgendaGeneral
            End If
            AgendaGeneral = mvarAgendaGeneral
        End Get
    End Property

    Public ReadOnly Property ReleConf() As clsReleConf
        Get
            If mvarReleConf Is Nothing Then
                mvarReleConf = New clsReleConf
            End If
            ReleConf = mvarReleConf
        End Get
    End Property
    Public ReadOnly Property ReleFecha() As clsReleFecha
        Get
            If mvarReleFecha Is Nothing Then
                mvarReleFecha = New clsReleFecha
            End If
            ReleFecha = mvarReleFecha
        End Get
    End Property
    Public ReadOnly Property ReleDia() As clsReleDia
        Get
            If mvarReleDia Is Nothing Then
                mvarReleDia = New clsReleDia
            End If
            ReleDia = mvarReleDia
        End Get
    End Property
    Public ReadOnly Property EntradaRele() As ClsEntradaRele
        Get
            If mvarEntRele Is Nothing Then
                mvarEntRele = New ClsEntradaRele
            End If
            EntradaRele = mvarEntRele
        End Get
    End Property

    Public ReadOnly Property EntradaInterno() As clsEntradaInterno
        Get
            If mvarEntInt Is Nothing Then
                mvarEntInt = New clsEntradaInterno
            End If
            EntradaInterno = mvarEntInt
        End Get
    End Property

    Public ReadOnly Property EntradaAgenda() As clsEntradaAgenda
        Get
            If mvarEntAgen Is Nothing Then
                mvarEntAgen = New clsEntradaAgenda
            End If
            EntradaAgenda = mvarEntAgen
        End Get
    End Property

    Public ReadOnly Property EntradaNumero() As clsEntradaNumero
        Get
            If mvarEntNum Is Nothing Then
                mvarEntNum = New clsEntradaNumero
            End If
            EntradaNumero = mvarEntNum
        End Get
    End Property

    ''' <summary>
    ''' Passes an edit of grid row fila to the shared edit helpers, together with that row's
    ''' descriptor p(fila). It refuses the rows that UpdateProperties greys out, using the same
    ''' test: the Modo de Preatención row while gEnableVMPorts is True, and the Puerto VoiceMail
    ''' rows while it is False. The return value is never assigned, so callers get Nothing, and
    ''' tabprop is accepted but not read.
    ''' </summary>
    Public Function editar_propiedad(ByRef accion As Acciones_de_edicion, ByRef valor As String, ByRef fila As Short, Optional ByRef tabprop As Short = 0) As Object
        ' Each descriptor starts with the row's display name. Comparing the first 19 or 18
        ' characters of p(fila) with the full name therefore finds the row without parsing the
        ' rest of the descriptor. An accion outside the two cases below falls through the Select
        ' and does nothing.
        If (Left(p(fila), 19) = "Modo de Preatención" And gEnableVMPorts) Or (Left(p(fila), 18) = "Puerto VoiceMail #" And Not gEnableVMPorts) Then
            'propiedad deshabilitada, no se edita
        Else
            Select Case accion
                Case Acciones_de_edicion.Iniciar_edicion
                    ' Starting an edit and saving it both receive the same descriptor p(fila), so
                    ' the row chosen at start and at save is the same only if fila is the same
                    ' grid row both times.
                    analiza_edicion_propiedad(valor, p(fila), 1, False)
                Case Acciones_de_edicion.Guardar_edicion
                    guarda_propiedad(valor, p(fila), 1)
            End Select
        End If
    End Function

    ''' <summary>
    ''' Gets the value text for grid row fila through calcula_valor_prop, the same call the grid
    ''' methods use for column 1. The result matches what MostrarPropiedades shows, except on the
    ''' Versión del programador row, whose cell that method overwrites with stoProgrammerVersion.
    ''' </summary>
    Public Function calcular_propiedad(ByRef fila As Short, Optional ByRef tabprop As Short = 0) As String
        calcular_propiedad = calcula_valor_prop(p(fila), 0)
    End Function

    ''' <summary>
    ''' Builds all child objects and the settings table in a fixed order. The order is: analog
    ''' extensions, IP extensions, trunks, the VoIP and base objects, the Lua tables, trunk groups,
    ''' model-dependent groups, virtual and Android extensions, numbering and permit tables,
    ''' preattendants with their messages, announcer, relays and inputs, the general agenda, and
    ''' finally p. Counts, model id and the text placed in p are read here, so later changes to
    ''' those globals show only in a new clsCentral.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        Dim i As Short, j As Short
        Dim nombre_int As String, nombre_msj As String, num_msj As Short, nn As Short
        ' numPA feeds the multi-company preattendant names further down, and modoPreat chooses
        ' between the two naming styles.
        Dim numPA As Short = clsNUM_PA
        Dim modoPreat As Short = clsPreatMode
        Dim id_central As Short = 0
        Dim coli As Short = 0
        ' id_central is read once, and the model tests below use it. Some blocks call getPbxID() again
        ' instead.
        id_central = getPbxID()
        'Nueva central
        mvarInternos = New colInternos
        Nombre = clsCentralName  'modelo de central
        For i = 0 To clsPBX.clsNUM_INTERNOS - 1 'internos(anexos)
            ' Str puts a leading space before a non-negative number, so i = 0 gives the key "intn
            ' 0". Every generated key in this method has that form, and the literal keys such as
            ' "voic 0", "lutb 1" and "tanu 0" copy the same space.
            nombre_int = "intn" & Str(i)
            Internos.Add(nombre_int)
            Internos(nombre_int).Miclave = nombre_int
            ' The label adds clsPrimerInterno to the zero-based index, while the key keeps the
            ' bare index. Key and label therefore differ by that base number.
            Internos(nombre_int).Nombre = "Int. " & Str(clsPrimerInterno + i)
            Internos(nombre_int).crear_propiedades()
            ' Only these analog extensions get a keyed and initialised MiAgenda. The IP extension
            ' loop below never touches MiAgenda.
            Internos(nombre_int).MiAgenda.Miclave = "agin" & Str(i)
            Internos(nombre_int).MiAgenda.Nombre = "Agenda int. " & Str(clsPrimerInterno + i)
            Internos(nombre_int).MiAgenda.crear_propiedades()
        Next
        'internos IP
        If (clsPBX.clsIPints > 0) Then
            ' IP extension keys continue after the analog ones so the two never collide. For model 8
            ' they start 80 further on, so the first IP key is clsNUM_INTERNOS + 80.
            nn = clsNUM_INTERNOS
            If id_central = ID.CIO_64 Then
                nn = nn + 80
            End If
            For i = 0 To clsPBX.clsIPints - 1 'internos(anexos)
                ' The key uses i + nn, but the label counts from clsPrimerInternoIP + i. The gap
                ' added to nn does not appear in the label numbering.
                nombre_int = "intn" & Str(i + nn)
                Internos.Add(nombre_int)
                Internos(nombre_int).Miclave = nombre_int
                Internos(nombre_int).Nombre = "Int.IP " & Str(clsPrimerInternoIP + i)
                Internos(nombre_int).crear_propiedades()
            Next
        End If

        ' Trunk keys run lurn 0 upward. By default the label number is i + 1, so i = 0 is labelled
        ' Lu with number 1, and the model tests inside the loop rename the higher indices.
        For i = 0 To clsPBX.clsNUM_LU - 1
            nombre_int = "lurn" & Str(i)
            Externos.Add(nombre_int)
            Externos(nombre_int).Miclave = nombre_int
            ' For model 11, 5 and 8, trunk indices from 16 up are named "Po" and numbered from 1, so
            ' i = 16 gives "Po 1".
            If (id_central = ID.CIO_160 Or id_central = ID.TKX_ID Or id_central = ID.CIO_64) And i >= 16 Then
                Externos(nombre_int).Nombre = "Po " & Str(1 + i - 16)
            Else
                Externos(nombre_int).Nombre = "Lu " & Str(1 + i)
            End If
            ' This runs after the test above and overrides it for model 7, where "Po" starts at
            ' index 8: i = 8 gives "Po 1".
            If id_central = ID.SLX_824 And i >= 8 Then
                Externos(nombre_int).Nombre = "Po " & Str(1 + i - 8)
            End If
            Externos(nombre_int).crear_propiedades()
        Next
        'aca se crea el objeto VoIPs
        nombre_int = "voic 0"
        ' Exactly one VoIP entry and one base-configuration entry are created, under fixed keys.
        ' Neither is given crear_propiedades here.
        VoIPs.Add(nombre_int)
        VoIPs(nombre_int).Miclave = nombre_int
        VoIPs(nombre_int).Nombre = "Configuración VoIP"
        'aca se crea el objeto Lualus
        nombre_int = "lucb 0"
        Lualus.Add(nombre_int)
        Lualus(nombre_int).Miclave = nombre_int
        Lualus(nombre_int).Nombre = "Configuración base"
        'aca se crea el objeto de tablas Lua_tablas
        nombre_int = "lutb 1"
        ' The two Lua tables use keys lutb 1 and lutb 2; there is no lutb 0. Each is built from
        ' its own starting constant and the same second argument 10 that the numbering and permit
        ' tables use.
        Lua_tablas.Add(nombre_int)
        Lua_tablas(nombre_int).Miclave = nombre_int
        Lua_tablas(nombre_int).Nombre = "Tabla de códigos de acceso"
        Lua_tablas(nombre_int).crear_propiedades(clsCODIGOS_LU_A_LU, 10)

        nombre_int = "lutb 2"
        Lua_tablas.Add(nombre_int)
        Lua_tablas(nombre_int).Miclave = nombre_int
        Lua_tablas(nombre_int).Nombre = "Tabla de CID permitidos"
        Lua_tablas(nombre_int).crear_propiedades(clsCID_LU_A_LU, 10)


        'grupos de LU
        For i = 0 To clsPBX.clsNUM_GR_LU - 1 'grupos de LU
            ' Trunk groups are created for every model, and their labels count from 1, so grlu 0
            ' is labelled Grupo with number 1.
            nombre_int = "grlu" & Str(i)
            Grupos_de_lu.Add(nombre_int)
            Grupos_de_lu(nombre_int).Miclave = nombre_int
            Grupos_de_lu(nombre_int).Nombre = "Grupo " & Str(i + 1)
            Grupos_de_lu(nombre_int).crear_propiedades()
        Next



        'grupos de at
        If (isCIO Or getPbxID() = ID.SLX_824) Then
            ' Attendant groups are added only when isCIO is set or the id is ID.SLX_824. For other
            ' models this collection has no entries.
            For i = 0 To clsPBX.clsNUM_GR_AT - 1 'grupos de at
                nombre_int = "grat" & Str(i)
                Grupos_de_at.Add(nombre_int)
                Grupos_de_at(nombre_int).Miclave = nombre_int
                Grupos_de_at(nombre_int).Nombre = "Grupo " & Str(i + 1)
                Grupos_de_at(nombre_int).crear_propiedades()
            Next
        End If
        'grupos de fpi
        If (getPbxID() = ID.CIO_PPT Or getPbxID() = ID.AVIU_PPT Or getPbxID() = ID.SLX_824 Or isCIO = True) Then
            ' These groups are added for ID.CIO_PPT, ID.AVIU_PPT, ID.SLX_824 or when isCIO is set.
            ' Their labels count from 1.
            For i = 0 To clsPBX.clsNUM_GR_FPI - 1 'grupos de fpi
                nombre_int = "gfpi" & Str(i)
                Grupos_de_fpi.Add(nombre_int)
                Grupos_de_fpi(nombre_int).Miclave = nombre_int
                Grupos_de_fpi(nombre_int).Nombre = "Frente portero " & Str(i + 1)
                Grupos_de_fpi(nombre_int).crear_propiedades()
            Next
        End If

        'grupos de puls
        If (getPbxID() = ID.CIO_PPT) Then
            ' For ID.CIO_PPT, indices 0 to 5 get fixed labels that alternate Locales and Remotos
            ' across three plates. An index above 5 matches no Case and gets no label here, though
            ' it still gets its key and crear_propiedades.
            For i = 0 To clsPBX.clsNUM_GR_PULS - 1
                nombre_int = "puls" & Str(i)
                Grupos_de_puls.Add(nombre_int)
                Grupos_de_puls(nombre_int).Miclave = nombre_int
                Select Case i
                    Case 0
                        Grupos_de_puls(nombre_int).Nombre = "Placa Locales 1"
                    Case 1
                        Grupos_de_puls(nombre_int).Nombre = "Placa Remotos 1"
                    Case 2
                        Grupos_de_puls(nombre_int).Nombre = "Placa Locales 2"
                    Case 3
                        Grupos_de_puls(nombre_int).Nombre = "Placa Remotos 2"
                    Case 4
                        Grupos_de_puls(nombre_int).Nombre = "Placa Locales 3"
                    Case 5
                        Grupos_de_puls(nombre_int).Nombre = "Placa Remotos 3"
                End Select
                Grupos_de_puls(nombre_int).crear_propiedades()
            Next
        End If

        'grupos de puls
        If (getPbxID() = ID.AVIU_PPT) Then
            ' This block tests a different id from the one above, so for any single getPbxID()
            ' result at most one of the two blocks adds puls keys. Here only indices 0 and 1 have
            ' labels.
            For i = 0 To clsPBX.clsNUM_GR_PULS - 1
                nombre_int = "puls" & Str(i)
                Grupos_de_puls.Add(nombre_int)
                Grupos_de_puls(nombre_int).Miclave = nombre_int
                Select Case i
                    Case 0
                        Grupos_de_puls(nombre_int).Nombre = "Placa Locales"
                    Case 1
                        Grupos_de_puls(nombre_int).Nombre = "Placa Remotos"
                End Select
                Grupos_de_puls(nombre_int).crear_propiedades()
            Next
        End If

        'internos virtuales
        For i = 0 To clsPBX.clsNUM_VIRTUALES - 1
            ' de momento arrancamos desde el 900
            nombre_int = "ivir" & Str(i)
            InternosVirtuales.Add(nombre_int)
            InternosVirtuales(nombre_int).Miclave = nombre_int
            ' The label adds 900 to the index, and Str supplies the separating space, so i = 0
            ' reads "Interno virtual 900".
            InternosVirtuales(nombre_int).Nombre = "Interno virtual" & Str(i + 900)
            InternosVirtuales(nombre_int).crear_propiedades()
        Next

        For i = 0 To clsPBX.clsNUM_ANDROIDES - 1
            nombre_int = "iand" & Str(i)
            InternosAndroides.Add(nombre_int)
            InternosAndroides(nombre_int).Miclave = nombre_int
            ' The label number is i + 100 + clsOFFSET_ANDROID. For i = 0 it is 100 plus that
            ' offset, and it follows the skipped indices described below.
            InternosAndroides(nombre_int).Nombre = "Interno Android" & Str(i + 100 + clsOFFSET_ANDROID)
            InternosAndroides(nombre_int).crear_propiedades()
            ' Changing i inside the loop skips indices for model 5 and 8: after i = 3 it becomes 7
            ' and Next moves to 8, so only 0-3, 8-11, 16-19 and so on are created, and the keys
            ' and numbers have gaps.
            If (id_central = ID.TKX_ID Or id_central = ID.CIO_64) AndAlso (i = 3 Or i = 11 Or i = 19 Or i = 27 Or i = 35 Or i = 43 Or i = 51 Or i = 59) Then
                i = i + 4
            End If
        Next

        'tablas de numeracion
        nombre_int = "tanu 0"
        ' Four numbering tables are created with the fixed keys tanu 0 to tanu 3. Each is built
        ' from its own starting constant and the second argument 10.
        Tablas_de_numeracion.Add(nombre_int)
        Tablas_de_numeracion(nombre_int).Miclave = nombre_int
        Tablas_de_numeracion(nombre_int).Nombre = "Nacionales"
        Tablas_de_numeracion(nombre_int).crear_propiedades(clsP_T_NAC, 10)

        nombre_int = "tanu 1"
        Tablas_de_numeracion.Add(nombre_int)
        Tablas_de_numeracion(nombre_int).Miclave = nombre_int
        Tablas_de_numeracion(nombre_int).Nombre = "Internacionales"
        Tablas_de_numeracion(nombre_int).crear_propiedades(clsP_T_INTNAC, 10)


        nombre_int = "tanu 2"
        Tablas_de_numeracion.Add(nombre_int)
        Tablas_de_numeracion(nombre_int).Miclave = nombre_int
        Tablas_de_numeracion(nombre_int).Nombre = "Móviles"
        Tablas_de_numeracion(nombre_int).crear_propiedades(clsP_T_CELU, 10)

        nombre_int = "tanu 3"
        Tablas_de_numeracion.Add(nombre_int)
        Tablas_de_numeracion(nombre_int).Miclave = nombre_int
        Tablas_de_numeracion(nombre_int).Nombre = "No geográficos"
        Tablas_de_numeracion(nombre_int).crear_propiedades(clsP_T_NOGEO, 10)


        For i = 0 To 1
            nombre_int = "tbpp" & Str(i)
            Tablas_de_perm_proh.Add(nombre_int)
            Tablas_de_perm_proh(nombre_int).Miclave = nombre_int
            Tablas_de_perm_proh(nombre_int).Nombre = "Tabla de permitidos " & Str(1 + i)
            ' Each permit table starts clsLON_TAB_PP further on than the one before. Table i = 1
            ' starts at clsP_T_PER1 + clsLON_TAB_PP.
            Tablas_de_perm_proh(nombre_int).crear_propiedades(clsP_T_PER1 + clsLON_TAB_PP * i, 10)
        Next
        For i = 0 To 1
            ' Prohibition tables take keys tbpp 2 and tbpp 3, so all four tables can share one
            ' collection without a key clash. Their labels still count from 1.
            nombre_int = "tbpp" & Str(2 + i)
            Tablas_de_perm_proh.Add(nombre_int)
            Tablas_de_perm_proh(nombre_int).Miclave = nombre_int
            Tablas_de_perm_proh(nombre_int).Nombre = "Tabla de prohibidos " & Str(1 + i)
            Tablas_de_perm_proh(nombre_int).crear_propiedades(clsP_T_PRO1 + clsLON_TAB_PP * i, 10)
        Next

        ' The RALL table is a single object reached through its lazy property. Only its key and
        ' name are set, and crear_propiedades is not called on it here.
        nombre_int = "tral 0"
        Tabla_de_rall.Miclave = nombre_int
        Tabla_de_rall.Nombre = "Tabla de RALL"

        For i = 0 To clsPBX.clsNUM_PA - 1 'preatendedor
            nombre_int = "disa" & Str(i)
            DISAs.Add(nombre_int)
            DISAs(nombre_int).Miclave = nombre_int
            ' Miclave_num counts from 1 while the key counts from 0, so i = 0 gives key disa 0 and
            ' number 1.
            DISAs(nombre_int).Miclave_num = i + 1
            ' With modoPreat = 2, models other than model 3 and 4 add the preattendant count to the
            ' name. With clsNUM_PA = 4 the first one reads "Preatendedor 1-4". Trim removes the
            ' space that Str adds.
            If modoPreat = 2 Then 'el tema de los preatendedores reales en modo multiempresa
                If id_central = ID.AVIU_412 Or id_central = ID.AVIU_208 Then
                    DISAs(nombre_int).Nombre = "Preatendedor " & Str(1 + i)
                Else
                    ' Str(numPA) also carries a leading space, which Trim removes so the count
                    ' sits right after the hyphen. The Str(1 + i) before it keeps its space.
                    DISAs(nombre_int).Nombre = "Preatendedor " & Str(1 + i) & "-" & Str(numPA).Trim(" "c)
                End If
            Else
                DISAs(nombre_int).Nombre = "Preatendedor " & Str(1 + i)
            End If
            DISAs(nombre_int).crear_propiedades()

            'mensajes disa para todos los tipos de conmutador analogico
            num_msj = 0
            For j = 0 To 1 'para los 2 primeros
                ' Each preattendant owns a block of 26 message numbers, num_msj + 26 * i. For i =
                ' 1 the first key is msje 26. The highest number used below is 25, so two
                ' preattendants' keys never collide.
                nombre_msj = "msje" & Str(num_msj + 26 * i)
                DISAs(nombre_int).colMsjs.Add(nombre_msj)
                ' Trim(Str(j + 1)) drops the space, so j = 0 gives "DISA msj 01". These first two
                ' messages are numbered 0 and 1 and typed 1.
                DISAs(nombre_int).colMsjs(nombre_msj).Nombre = "DISA msj 0" & Trim(Str(j + 1))
                DISAs(nombre_int).colMsjs(nombre_msj).Miclave = nombre_msj
                DISAs(nombre_int).colMsjs(nombre_msj).Tipo_msj = 1
                DISAs(nombre_int).colMsjs(nombre_msj).Preatendedor = i
                DISAs(nombre_int).colMsjs(nombre_msj).num_msj = num_msj
                num_msj = num_msj + 1
            Next
            If id_central <> ID.AVIU_208 Then '9-x-18 elimino estos 10 msjs para la central inteligente
                ' The numbering jumps to 6, so 2 to 5 are not used in any block. These ten
                ' messages are numbered 6 to 15, typed 2 and labelled DISA msj 10 to DISA msj 19.
                num_msj = 6
                For j = 0 To 9
                    nombre_msj = "msje" & Str(num_msj + 26 * i)
                    DISAs(nombre_int).colMsjs.Add(nombre_msj)
                    DISAs(nombre_int).colMsjs(nombre_msj).Nombre = "DISA msj 1" & Trim(Str(j))
                    DISAs(nombre_int).colMsjs(nombre_msj).Miclave = nombre_msj
                    DISAs(nombre_int).colMsjs(nombre_msj).Tipo_msj = 2
                    DISAs(nombre_int).colMsjs(nombre_msj).Preatendedor = i
                    DISAs(nombre_int).colMsjs(nombre_msj).num_msj = num_msj
                    num_msj = num_msj + 1
                Next
            End If
            ' This block runs only for an id_central value that also passed the id_central <> 4 test above, so
            ' num_msj is always 16 here and the numbers run 16-25.
            If id_central <> ID.CIO_160 And id_central <> ID.TKX_ID And id_central <> ID.CIO_64 And id_central <> ID.SLX_824 And id_central <> ID.AVIU_412 And id_central <> ID.AVIU_208 And id_central <> ID.AVIU_PPT Then
                For j = 0 To 9
                    nombre_msj = "msje" & Str(num_msj + 26 * i)
                    DISAs(nombre_int).colMsjs.Add(nombre_msj)
                    ' This third set is labelled DISA msj 20 to DISA msj 29, while their numbers
                    ' run 16 to 25 inside the preattendant's block of 26.
                    DISAs(nombre_int).colMsjs(nombre_msj).Nombre = "DISA msj 2" & Trim(Str(j))
                    DISAs(nombre_int).colMsjs(nombre_msj).Miclave = nombre_msj
                    DISAs(nombre_int).colMsjs(nombre_msj).Tipo_msj = 2
                    DISAs(nombre_int).colMsjs(nombre_msj).Preatendedor = i
                    DISAs(nombre_int).colMsjs(nombre_msj).num_msj = num_msj
                    num_msj = num_msj + 1
                Next
            End If
        Next
        ' Anunciador is a single field, so each pass of this loop assigns a new object to it under
        ' the same key "anun". Only the object from the final pass stays referenced.
        If clsNUM_ANUN > 0 Then
            For i = 0 To clsPBX.clsNUM_ANUN - 1 'anunciador
                nombre_int = "anun"
                Anunciador = New clsAnunciador
                Anunciador.Miclave = nombre_int
                Anunciador.Nombre = "Anunciador"
                Anunciador.crear_propiedades()
            Next
        End If

        'relé
        ReleConf.Nombre = "Modos de relés"
        ' Reading these properties creates the relay and input objects, so only their names need
        ' setting. EntradaAgenda and EntradaNumero are not touched here and stay Nothing until
        ' first read.
        ReleFecha.Nombre = "Relés por fecha"
        ReleDia.Nombre = "Relés por día"




        'entrada a rele
        EntradaRele.Nombre = "Entrada a rele"
        'entrada a interno
        EntradaInterno.Nombre = "Entrada a interno"
        'agenda general
        mvarAgendaGeneral = New clsAgendaGeneral
        ' The object is assigned on the line above because the AgendaGeneral getter only creates
        ' one when mvarInternos is Nothing, and mvarInternos was set at the start of this method.
        AgendaGeneral.Nombre = "Agenda general"

        'propiedades particulares de cada central
        'central estelar
        If id_central = ID.AVIU_412 Or id_central = ID.AVIU_208 Or id_central = ID.AVIU_PPT Then
            ' The array is sized to end exactly at the last entry that coli reaches. Counting the
            ' rows below, model 3 and 10 fill 1 to 26.
            ReDim p(26)
            ' For ID.AVIU_208 the bound is reduced to 23.
            If id_central = ID.AVIU_208 Then
                ' For model 4 the three rows skipped under id_central <> 4 bring the last index to 23.
                ' Adding or removing a row means changing both bounds, or the grid shows an empty
                ' row or the write goes past the end.
                ReDim p(23)
            End If
            ' coli is advanced before each write, so the rows fill from 1. A skipped block leaves
            ' no empty index; the rows after it simply sit lower.
            coli = 1
            ' INF rows concatenate the current text of a global (firmware version, last date or
            ' time sent, serial number, programmer version) into the descriptor. The grid
            ' therefore shows the value that global held when the object was built.
            p(coli) = "Versión de software (central inteligente),INF,0," & pbxSMFirmwareVersion & ",0"
            coli = coli + 1
            p(coli) = "Servicio,L," & Str(clsDN) & ",0,0,7,255,Nocturno,0,Diurno"
            coli = coli + 1
            p(coli) = "Fecha (última enviada),INF,0," & stoDateSent & ",0"
            coli = coli + 1
            p(coli) = "Hora  (última enviada),INF,0," & stoTimeSent & ",0"
            coli = coli + 1
            p(coli) = "Hora de conmutación a nocturno,H," & Str(clsHORA_NOCTURNO) & ",0,12,15,8,11,4,7,0,3"
            coli = coli + 1
            p(coli) = "Hot-Line,L," & Str(clsDATOS_CENTRAL_1) & ",0,0,0,0,Servicio desactivado,1,Servicio activado"
            coli = coli + 1
            p(coli) = "Candado,L," & Str(clsDATOS_CENTRAL_1) & ",0,1,2,0,Servicio desactivado,1,Candado Común,2,Candado permanente"
            coli = coli + 1
            p(coli) = "Internos virtuales,L," & Str(clsDATOS_CENTRAL_1) & ",0,3,3,0,Servicio desactivado,1,Servicio activado"
            coli = coli + 1
            p(coli) = "Intercalación,L," & Str(clsDATOS_CENTRAL_1) & ",0,4,4,0,Servicio desactivado,1,Servicio activado"
            ' Skipping these rows shifts every later row up by two, so row numbers differ between
            ' model 4 and the other models.
            If id_central <> ID.AVIU_208 Then '9-x-18 elimino estas propiedades para CS
                coli = coli + 1
                p(coli) = "Registro de entrantes,L," & Str(clsDATOS_CENTRAL_1) & ",0,5,6,0,No se registran,1,Puerto RS232"
                coli = coli + 1
                p(coli) = "Registro de salientes,L," & Str(clsDATOS_CENTRAL_1) & ",0,7,8,0,No se registran,1,Puerto RS232"
            End If
            coli = coli + 1
            p(coli) = "Numeración flexible,L," & Str(clsDATOS_CENTRAL_1) & ",0,9,9,0,Desactivada,1,Activada"
            coli = coli + 1
            p(coli) = "Restricción de llamadas por tiempo,L," & Str(clsDATOS_CENTRAL_1) & ",0,10,10,0,Servicio desactivado,1,Servicio activado"
            coli = coli + 1
            p(coli) = "Restricción por tablas de perm. y proh.,L," & Str(clsDATOS_CENTRAL_1) & ",0,11,11,0,Servicio desactivado,1,Servicio activado"
            coli = coli + 1
            p(coli) = "Ruteo automático de llamadas (RALL),L," & Str(clsDATOS_CENTRAL_1) & ",0,12,12,0,Servicio desactivado,1,Servicio activado"
            coli = coli + 1
            ' In this group the POSNET row comes straight after RALL for every model, and only
            ' ID.AVIU_208 drops the NETPRO row that follows it.
            p(coli) = "Conexión directa a POSNET,L," & Str(clsDATOS_CENTRAL_2) & ",0,0,0,0,Servicio desactivado,1,Servicio activado"
            If id_central <> ID.AVIU_208 Then '9-x-18 elimino esta propiedad para CS
                coli = coli + 1
                p(coli) = "Consola virtual NETPRO,L," & Str(clsDATOS_CENTRAL_2) & ",0,1,2,0,Servicio desactivado,1,Servicio activado"
            End If
            coli = coli + 1
            p(coli) = "Operadora de hot line (num. base),I," & Str(clsNUM_OPERADORA) & ",0,0,8"
            coli = coli + 1
            p(coli) = "Clave de teleprogramación,DE," & Str(clsCLAVE_TELEPROG1) & ",0,6"
            coli = coli + 1
            p(coli) = "Dígito para tomar CENTREX,L," & Str(clsDATOS_CENTRAL_3) & ",0,0,3,0,0,1,1,2,2,3,3,4,4,5,5,6,6,7,7,8,8,9,9"
            coli = coli + 1
            p(coli) = "Comando de captura general,L," & Str(clsCOMANDO_CAPTURA) & ",0,0,7,255,Desactivado,16,10,17,11,18,12,19,13,20,14,21,15,22,16,23,17,24,18,25,19,32,20,33,21,34,22,35,23,36,24,37,25,38,26,39,27,40,28,41,29,48,30,49,31,50,32,51,33,52,34,53,35,54,36,55,37,56,38,57,39,64,40,65,41,66,42,67,43,68,44,69,45,70,46,71,47,72,48,73,49,80,50,81,51,82,52,83,53,84,54,85,55,86,56,87,57,88,58,89,59,96,60,97,61,98,62,99,63,100,64,101,65,102,66,103,67,104,68,105,69,112,70,113,71,114,72,115,73,116,74,117,75,118,76,119,77,120,78,121,79,128,80,129,81,130,82,131,83,132,84,133,85,134,86,135,87,136,88,137,89"
            coli = coli + 1
            p(coli) = "Transferencia forzada no atendida,L," & Str(clsDATOS_CENTRAL_2) & ",0,6,7,0,LLama al interno que transfirió la llamada,1,Corta y libera la línea"
            coli = coli + 1
            p(coli) = "Tiempo de transferencia forzada,L," & Str(clsDATOS_CENTRAL_2) & ",0,8,9,0,1 minuto,1,2 minutos,2,4 minutos,3,8 minutos"
            coli = coli + 1
            p(coli) = "Posiciones de emergencia en agenda general,L," & Str(clsDATOS_CENTRAL_2) & ",0,3,4,0,5 primeras posiciones,1,15 primeras posiciones,2,30 primeras posiciones,3,todas las posiciones"
            coli = coli + 1
            ' Serial number and programmer version are the last two rows in this group, matching
            ' the order in the other branch.
            p(coli) = "Número de serie (central inteligente),INF,0," & pbxSMSerialNumber & ",0"
            coli = coli + 1
            ' This is the last row, coli equals UBound(p) here. MostrarPropiedades replaces the
            ' value shown for this row with the live stoProgrammerVersion.
            p(coli) = "Versión del programador,INF,0," & stoProgrammerVersion & ",0"
            'central de abonado
        Else
            ' These ReDim bounds match the highest index written below: 29 for model 9, 31 for the
            ' rest of this group, and 27 for the remaining models. ReDim without Preserve clears
            ' whatever the array held before.
            If id_central = ID.CIO_160 Or id_central = ID.TKX_ID Or id_central = ID.CIO_64 Or id_central = ID.SLX_824 Or id_central = ID.CIO_PPT Then
                If id_central = ID.CIO_PPT Then
                    ReDim p(29)
                Else
                    ReDim p(31)
                End If
                ' For this group the software version row is an INF row with the firmware text.
                ' The remaining models use a TXT row built from clsVERSION_NUM instead.
                p(1) = "Versión de software (central inteligente),INF,0," & pbxSMFirmwareVersion & ",0"
            Else
                ReDim p(27)
                p(1) = "Versión de software (central inteligente),TXT," & Str(clsVERSION_NUM) & ",0,12"
            End If
            ' Rows 2 to 15 are shared by all non-AVIU models with the same text, except that rows
            ' 10 and 11 here list one more choice than the AVIU branch.
            p(2) = "Servicio,L," & Str(clsDN) & ",0,0,7,255,Nocturno,0,Diurno"
            p(3) = "Fecha (última enviada),INF,0," & stoDateSent & ",0"
            p(4) = "Hora  (última enviada),INF,0," & stoTimeSent & ",0"
            p(5) = "Hora de conmutación a nocturno,H," & Str(clsHORA_NOCTURNO) & ",0,12,15,8,11,4,7,0,3"
            p(6) = "Hot-Line,L," & Str(clsDATOS_CENTRAL_1) & ",0,0,0,0,Servicio desactivado,1,Servicio activado"
            p(7) = "Candado,L," & Str(clsDATOS_CENTRAL_1) & ",0,1,2,0,Servicio desactivado,1,Candado Común,2,Candado permanente"
            p(8) = "Internos virtuales,L," & Str(clsDATOS_CENTRAL_1) & ",0,3,3,0,Servicio desactivado,1,Servicio activado"
            p(9) = "Intercalación,L," & Str(clsDATOS_CENTRAL_1) & ",0,4,4,0,Servicio desactivado,1,Servicio activado"
            p(10) = "Registro de entrantes,L," & Str(clsDATOS_CENTRAL_1) & ",0,5,6,0,No se registran,1,Puerto RS232,2,Buffer placa E&P"
            p(11) = "Registro de salientes,L," & Str(clsDATOS_CENTRAL_1) & ",0,7,8,0,No se registran,1,Puerto RS232,2,Buffer placa E&P"
            p(12) = "Numeración flexible,L," & Str(clsDATOS_CENTRAL_1) & ",0,9,9,0,Desactivada,1,Activada"
            p(13) = "Restricción de llamadas por tiempo,L," & Str(clsDATOS_CENTRAL_1) & ",0,10,10,0,Servicio desactivado,1,Servicio activado"
            p(14) = "Restricción por tablas de perm. y proh.,L," & Str(clsDATOS_CENTRAL_1) & ",0,11,11,0,Servicio desactivado,1,Servicio activado"
            p(15) = "Ruteo automático de llamadas (RALL),L," & Str(clsDATOS_CENTRAL_1) & ",0,12,12,0,Servicio desactivado,1,Servicio activado"
            If id_central = ID.CIO_160 Or id_central = ID.TKX_ID Or id_central = ID.CIO_64 Then
                ' For ID.CIO_160, ID.TKX_ID and ID.CIO_64 the POSNET descriptor ends right after
                ' its "Servicio desactivado" label, without the second value and label pair the
                ' other models have.
                p(16) = "Conexión directa a POSNET,L," & Str(clsDATOS_CENTRAL_2) & ",0,0,0,0,Servicio desactivado,"
            Else
                p(16) = "Conexión directa a POSNET,L," & Str(clsDATOS_CENTRAL_2) & ",0,0,0,0,Servicio desactivado,1,Servicio activado"
            End If
            p(17) = "Consola NET,L," & Str(clsDATOS_CENTRAL_2) & ",0,1,1,0,Servicio desactivado,1,Servicio activado"
            If id_central = ID.CIO_160 Or id_central = ID.TKX_ID Or id_central = ID.CIO_64 Or id_central = ID.SLX_824 Or id_central = ID.CIO_PPT Then
                ' For this group the second RS232 port lists two choices. The remaining models
                ' list five, including the I/O module and Voice Mail combinations.
                p(18) = "Puerto RS232 #2,L," & Str(clsDATOS_CENTRAL_2) & ",0,1,1,0,Desconectado,1,Consola NET"
            Else
                p(18) = "Puerto RS232 #2,L," & Str(clsDATOS_CENTRAL_2) & ",0,1,5,0,Desconectado,1,Consola NET,2,Módulo I/O,3,Módulo I/O+Consola NET,17,Voice Mail+Consola NET"
            End If
            p(19) = "Operadora de hot line (num. base),I," & Str(clsNUM_OPERADORA) & ",0,0,8"
            If id_central = ID.CIO_160 Or id_central = ID.TKX_ID Or id_central = ID.CIO_64 Or id_central = ID.SLX_824 Or id_central = ID.CIO_PPT Then
                ' Three auxiliary hot-line rows, 20 to 22, exist only for this group. They push
                ' every later row three places further on than in the remaining models.
                p(20) = "Auxiliar1 de hot line (num. base),I," & Str(clsAUX_HOTLINE1) & ",0,0,8"
                p(21) = "Auxiliar2 de hot line (num. base),I," & Str(clsAUX_HOTLINE2) & ",0,0,8"
                p(22) = "Auxiliar3 de hot line (num. base),I," & Str(clsAUX_HOTLINE3) & ",0,0,8"
                If id_central = ID.CIO_PPT Then
                    ' ID.CIO_PPT has neither the teleprogramming key row nor the Modo de
                    ' Preatención row. That is why it ends at 29 rather than 31.
                    p(23) = "Dígito para tomar CENTREX,L," & Str(clsDATOS_CENTRAL_3) & ",0,0,3,0,0,1,1,2,2,3,3,4,4,5,5,6,6,7,7,8,8,9,9"
                    p(24) = "Comando de captura general,L," & Str(clsCOMANDO_CAPTURA) & ",0,0,7,255,Desactivado,16,10,17,11,18,12,19,13,20,14,21,15,22,16,23,17,24,18,25,19,32,20,33,21,34,22,35,23,36,24,37,25,38,26,39,27,40,28,41,29,48,30,49,31,50,32,51,33,52,34,53,35,54,36,55,37,56,38,57,39,64,40,65,41,66,42,67,43,68,44,69,45,70,46,71,47,72,48,73,49,80,50,81,51,82,52,83,53,84,54,85,55,86,56,87,57,88,58,89,59,96,60,97,61,98,62,99,63,100,64,101,65,102,66,103,67,104,68,105,69,112,70,113,71,114,72,115,73,116,74,117,75,118,76,119,77,120,78,121,79,128,80,129,81,130,82,131,83,132,84,133,85,134,86,135,87,136,88,137,89"
                    p(25) = "Transferencia forzada no atendida,L," & Str(clsDATOS_CENTRAL_2) & ",0,6,7,0,LLama al interno que transfirió la llamada,1,Corta y libera la línea"
                    p(26) = "Tiempo de transferencia forzada,L," & Str(clsDATOS_CENTRAL_2) & ",0,8,9,0,1 minuto,1,2 minutos,2,4 minutos,3,8 minutos"
                    p(27) = "Posiciones de emergencia en agenda general,L," & Str(clsDATOS_CENTRAL_2) & ",0,3,4,0,5 primeras posiciones,1,15 primeras posiciones,2,30 primeras posiciones,3,todas las posiciones"
                    p(28) = "Número de serie (central inteligente),INF,0," & pbxSMSerialNumber & ",0"
                    p(29) = "Versión del programador,INF,0," & stoProgrammerVersion & ",0"
                Else
                    p(23) = "Clave de teleprogramación,DE," & Str(clsCLAVE_TELEPROG1) & ",0,6"
                    p(24) = "Dígito para tomar CENTREX,L," & Str(clsDATOS_CENTRAL_3) & ",0,0,3,0,0,1,1,2,2,3,3,4,4,5,5,6,6,7,7,8,8,9,9"
                    p(25) = "Comando de captura general,L," & Str(clsCOMANDO_CAPTURA) & ",0,0,7,255,Desactivado,16,10,17,11,18,12,19,13,20,14,21,15,22,16,23,17,24,18,25,19,32,20,33,21,34,22,35,23,36,24,37,25,38,26,39,27,40,28,41,29,48,30,49,31,50,32,51,33,52,34,53,35,54,36,55,37,56,38,57,39,64,40,65,41,66,42,67,43,68,44,69,45,70,46,71,47,72,48,73,49,80,50,81,51,82,52,83,53,84,54,85,55,86,56,87,57,88,58,89,59,96,60,97,61,98,62,99,63,100,64,101,65,102,66,103,67,104,68,105,69,112,70,113,71,114,72,115,73,116,74,117,75,118,76,119,77,120,78,121,79,128,80,129,81,130,82,131,83,132,84,133,85,134,86,135,87,136,88,137,89"
                    p(26) = "Transferencia forzada no atendida,L," & Str(clsDATOS_CENTRAL_2) & ",0,6,7,0,LLama al interno que transfirió la llamada,1,Corta y libera la línea"
                    p(27) = "Tiempo de transferencia forzada,L," & Str(clsDATOS_CENTRAL_2) & ",0,8,9,0,1 minuto,1,2 minutos,2,4 minutos,3,8 minutos"
                    p(28) = "Posiciones de emergencia en agenda general,L," & Str(clsDATOS_CENTRAL_2) & ",0,3,4,0,5 primeras posiciones,1,15 primeras posiciones,2,30 primeras posiciones,3,todas las posiciones"
                    ' Its value field is -1 instead of a Str of a global. editar_propiedad and
                    ' UpdateProperties disable this row while gEnableVMPorts is True.
                    p(29) = "Modo de Preatención,L_MP,-1,0,0,7,0,MultiEmpresa,255,Normal"
                    p(30) = "Número de serie (central inteligente),INF,0," & pbxSMSerialNumber & ",0"
                    p(31) = "Versión del programador,INF,0," & stoProgrammerVersion & ",0"
                End If
                'enterprise y crosspoint
            Else
                ' The remaining models have no auxiliary hot-line rows, so the teleprogramming key
                ' moves up to row 20.
                p(20) = "Clave de teleprogramación,DE," & Str(clsCLAVE_TELEPROG1) & ",0,6"
                p(21) = "Dígito para tomar CENTREX,L," & Str(clsDATOS_CENTRAL_3) & ",0,0,3,0,0,1,1,2,2,3,3,4,4,5,5,6,6,7,7,8,8,9,9"
                ' The four VoiceMail port rows use consecutive values from clsINI_VM_PORTS, so
                ' port 3 uses clsINI_VM_PORTS + 2. Only these models have the rows that
                ' editar_propiedad and UpdateProperties block or grey out while gEnableVMPorts is
                ' False.
                p(22) = "Puerto VoiceMail #1 (num. base),I_VM_NA," & Str(clsINI_VM_PORTS) & ",0,0,7,255"
                p(23) = "Puerto VoiceMail #2 (num. base),I_VM_NA," & Str(clsINI_VM_PORTS + 1) & ",0,0,7,255"
                p(24) = "Puerto VoiceMail #3 (num. base),I_VM_NA," & Str(clsINI_VM_PORTS + 2) & ",0,0,7,255"
                p(25) = "Puerto VoiceMail #4 (num. base),I_VM_NA," & Str(clsINI_VM_PORTS + 3) & ",0,0,7,255"
                p(26) = "Modo de Preatención,L_MP,-1,0,0,7,0,MultiEmpresa,255,Normal"
                ' The last row again, at index 27, equal to the ReDim bound above.
                p(27) = "Versión del programador,INF,0," & stoProgrammerVersion & ",0"
            End If
        End If
    End Sub
    ''' <summary>
    ''' All building happens here, and nothing else fills p. An instance is ready for the grid
    ''' methods as soon as New returns.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub


    ''' <summary>
    ''' Sets the listed backing fields to Nothing. A later read of the matching property would then
    ''' create a fresh, empty collection. Fields not listed here, such as the attendant, door and
    ''' pulsador groups, relays, inputs and Anunciador, keep their objects.
    ''' </summary>
    Private Sub Class_Terminate_Renamed()
        mvarInternos = Nothing
        mvarInternosVirtuales = Nothing
        mvarInternosIP = Nothing
        mvarInternosAndroides = Nothing
        mvarDISAs = Nothing
        mvarTablas_de_perm_proh = Nothing
        mvarLua_tablas = Nothing
        mvarExternos = Nothing
        mvarGruposLus = Nothing
        mvarTablas_de_numeracion = Nothing
        mvarAgendaGeneral = Nothing
        mvarAgendasIndividuales = Nothing
        mvarTabla_de_rall = Nothing
        mvarLualus = Nothing
        mvarVoIPs = Nothing
    End Sub



    ''' <summary>
    ''' Draws the settings grid. Row 0 is the bold header, and row n shows the name and value of
    ''' p(n), so the grid has UBound(p) + 1 rows. The return value is Nothing.
    ''' </summary>
    Public Function MostrarPropiedades(ByRef ListaProp As AxMSFlexGridLib.AxMSFlexGrid) As Object
        Dim n As Short
        Dim versionProg As Boolean
        MostrarPropiedades = Nothing
        ' Poner los encabezamientos de las columnas
        ListaProp.Cols = 2
        ' The row count comes from whichever bound the initializer chose, so adding a descriptor
        ' without raising the ReDim bound leaves it off the grid.
        ListaProp.Rows = UBound(p) + 1
        versionProg = False
        With ListaProp
            .Col = 0
            .Row = 0
            .set_ColWidth(0, VB6.PixelsToTwipsX(.Width) / 2) 'Graticula de la listview total de 6000, la div en dos columnas iguales
            .set_ColWidth(1, VB6.PixelsToTwipsX(.Width) - .get_ColWidth(0)) 'Graticula de la listview total de 6000, la div en dos columnas iguales
            .Text = "Propiedad"
            .CellFontBold = True
            .Col = 1
            .Text = "Valor"
            .CellFontBold = True
            ' .Row starts at 0 and is advanced before each write, so descriptor n lands on grid
            ' row n, which is the fila later passed to editar_propiedad.
            For n = 1 To UBound(p)
                .Col = 0
                .Row = .Row + 1
                .Text = lee_nombre_prop(p(n))
                ' The name cell is tested after it is written, so the flag is set on the
                ' programmer version row itself. In every branch of the initializer that row is
                ' the last, so only its value cell is affected.
                If Left(.Text, 23) = "Versión del programador" Then
                    versionProg = True
                End If
                .Col = 1
                .CellAlignment = 1
                .Text = calcula_valor_prop(p(n), 0)
                If versionProg = True Then
                    ' Replaces the value taken from the descriptor, which holds the text from
                    ' construction time, with the current stoProgrammerVersion.
                    .Text = stoProgrammerVersion
                End If

            Next n
        End With
        Return MostrarPropiedades
    End Function

    ''' <summary>
    ''' Redraws the grid with the same layout as MostrarPropiedades, and also greys out the rows
    ''' that editar_propiedad refuses to edit. Setting CellForeColor affects only the current cell,
    ''' so the colour is applied once in column 0 and again after moving to column 1. It returns
    ''' Nothing and does not apply the programmer version override.
    ''' </summary>
    Public Function UpdateProperties(ByRef ListaProp As AxMSFlexGridLib.AxMSFlexGrid) As Object
        Dim n As Short, modoPreatencion As Boolean, nroPuerto As Boolean
        UpdateProperties = Nothing
        ' Poner los encabezamientos de las columnas
        ListaProp.Cols = 2
        ListaProp.Rows = UBound(p) + 1
        With ListaProp
            .Col = 0
            .Row = 0
            .set_ColWidth(0, VB6.PixelsToTwipsX(.Width) / 2) 'Graticula de la listview total de 6000, la div en dos columnas iguales
            .set_ColWidth(1, VB6.PixelsToTwipsX(.Width) - .get_ColWidth(0)) 'Graticula de la listview total de 6000, la div en dos columnas iguales
            .Text = "Propiedad"
            .CellFontBold = True
            .Col = 1
            .Text = "Valor"
            .CellFontBold = True
            For n = 1 To UBound(p)
                ' nroPuerto is reset for every row, so the VoiceMail colouring of the value cell
                ' follows only the current row's name.
                nroPuerto = False
                .Col = 0
                .Row = .Row + 1
                .Text = lee_nombre_prop(p(n))
                If Left(.Text, 18) = "Puerto VoiceMail #" Then
                    nroPuerto = True
                    If gEnableVMPorts = True Then
                        ' The VoiceMail port rows are black while gEnableVMPorts is True and grey
                        ' (192,192,192) while it is False. This is the same condition under which
                        ' editar_propiedad refuses them.
                        .CellForeColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0))
                    Else
                        .CellForeColor = System.Drawing.ColorTranslator.FromOle(RGB(192, 192, 192))
                    End If
                End If
                If Left(.Text, 19) = "Modo de Preatención" Then
                    ' The Modo de Preatención row is coloured the opposite way from the port rows:
                    ' grey while gEnableVMPorts is True and black while it is False.
                    modoPreatencion = True
                    If gEnableVMPorts = True Then
                        .CellForeColor = System.Drawing.ColorTranslator.FromOle(RGB(192, 192, 192))
                    Else
                        .CellForeColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0))
                    End If
                End If
                .Col = 1
                .CellAlignment = 1
                ' The value comes from the same calcula_valor_prop call that calcular_propiedad
                ' uses for this row.
                .Text = calcula_valor_prop(p(n), 0)
                If nroPuerto = True Then
                    If gEnableVMPorts = True Then
                        .CellForeColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0))
                    Else
                        .CellForeColor = System.Drawing.ColorTranslator.FromOle(RGB(192, 192, 192))
                    End If
                End If
                ' This tests the raw descriptor rather than the cell text, since the cell now
                ' holds the value. Because of this test, the value-cell colour for Modo de
                ' Preatención applies only on that row.
                If Left(p(n), 19) = "Modo de Preatención" Then
                    If modoPreatencion = True Then
                        If gEnableVMPorts = True Then
                            .CellForeColor = System.Drawing.ColorTranslator.FromOle(RGB(192, 192, 192))
                        Else
                            .CellForeColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0))
                        End If
                    End If
                End If
            Next n
        End With
        ' Returns Nothing; the work is the change made to ListaProp, which the caller passes in
        ' and which is drawn in place.
        Return UpdateProperties
    End Function
End Class
