' Keeps a fixed table of property descriptors for eight relays, one row per relay, with columns
' for description, assigned switch and mode. asigna_propiedades writes every descriptor, and
' crear_propiedades only calls it. MostrarPropiedades refills the table and passes it, with
' Miclave_num, to Mostrar_tabla. editar_propiedad hands a single cell to edita_descriptor.
Option Strict Off
Option Explicit On

Friend Class clsReleConf

    '*************************************************************************************
    '* Algoritmo:
    '*
    '*
    '* Clave[1-]  -- Nombre-- variable donde está almacenada la propiedad
    '*                         contiene una cadena que describe la propiedad en toda su
    '*                         extensión.
    '*
    '*************************************************************************************
    Public Miclave_num As Short
    Public Nombre As String
    ''' <summary>
    ''' Indexed as (relay, field): asigna_propiedades fills rows 1 to 8 and never writes row 0. Each
    ''' descriptor is a comma-separated string that starts with the property name and a type letter;
    ''' "N" entries end with an empty field followed by their option labels.
    ''' </summary>
    Private p(8, 2) As String 'una por cada Rele

    Public Sub asigna_propiedades()

        ' All relays share identical description and switch descriptors, whose third field is 1000
        ' and 1001. Only the Modo descriptor's third field changes, rising from 1002 for relay 1
        ' to 1009 for relay 8.
        p(1, 0) = "Descripcion,T,1000,27,0,7,255"
        p(1, 1) = "Interruptor al que esta asignado,N,1001,8,0,0,6,,No asignado,Travesía,Jardín,Cancel,Puerta," & "Pulsado izdo,Pulsado dcho,Pulsado inf"
        p(1, 2) = "Modo,N,1002,12,0,0,7,,RELE_SIMPLE,RELE_DOBLE,CONMUTADO,CIRCULINA"

        p(2, 0) = "Descripcion,T,1000,27,0,7,255"
        p(2, 1) = "Interruptor al que esta asignado,N,1001,8,0,0,6,,No asignado,Travesía,Jardín,Cancel,Puerta," & "Pulsado izdo,Pulsado dcho,Pulsado inf"
        p(2, 2) = "Modo,N,1003,12,0,0,7,,RELE_SIMPLE,RELE_DOBLE,CONMUTADO,CIRCULINA"

        p(3, 0) = "Descripcion,T,1000,27,0,7,255"
        p(3, 1) = "Interruptor al que esta asignado,N,1001,8,0,0,6,,No asignado,Travesía,Jardín,Cancel,Puerta," & "Pulsado izdo,Pulsado dcho,Pulsado inf"
        p(3, 2) = "Modo,N,1004,12,0,0,7,,RELE_SIMPLE,RELE_DOBLE,CONMUTADO,CIRCULINA"

        p(4, 0) = "Descripcion,T,1000,27,0,7,255"
        p(4, 1) = "Interruptor al que esta asignado,N,1001,8,0,0,6,,No asignado,Travesía,Jardín,Cancel,Puerta," & "Pulsado izdo,Pulsado dcho,Pulsado inf"
        p(4, 2) = "Modo,N,1005,12,0,0,7,,RELE_SIMPLE,RELE_DOBLE,CONMUTADO,CIRCULINA"

        p(5, 0) = "Descripcion,T,1000,27,0,7,255"
        p(5, 1) = "Interruptor al que esta asignado,N,1001,8,0,0,6,,No asignado,Travesía,Jardín,Cancel,Puerta," & "Pulsado izdo,Pulsado dcho,Pulsado inf"
        p(5, 2) = "Modo,N,1006,12,0,0,7,,RELE_SIMPLE,RELE_DOBLE,CONMUTADO,CIRCULINA"

        p(6, 0) = "Descripcion,T,1000,27,0,7,255"
        p(6, 1) = "Interruptor al que esta asignado,N,1001,8,0,0,6,,No asignado,Travesía,Jardín,Cancel,Puerta," & "Pulsado izdo,Pulsado dcho,Pulsado inf"
        p(6, 2) = "Modo,N,1007,12,0,0,7,,RELE_SIMPLE,RELE_DOBLE,CONMUTADO,CIRCULINA"

        p(7, 0) = "Descripcion,T,1000,27,0,7,255"
        p(7, 1) = "Interruptor al que esta asignado,N,1001,8,0,0,6,,No asignado,Travesía,Jardín,Cancel,Puerta," & "Pulsado izdo,Pulsado dcho,Pulsado inf"
        p(7, 2) = "Modo,N,1008,12,0,0,7,,RELE_SIMPLE,RELE_DOBLE,CONMUTADO,CIRCULINA"

        p(8, 0) = "Descripcion,T,1000,27,0,7,255"
        p(8, 1) = "Interruptor al que esta asignado,N,1001,8,0,0,6,,No asignado,Travesía,Jardín,Cancel,Puerta," & "Pulsado izdo,Pulsado dcho,Pulsado inf"
        p(8, 2) = "Modo,N,1009,12,0,0,7,,RELE_SIMPLE,RELE_DOBLE,CONMUTADO,CIRCULINA"

    End Sub

    Public Sub crear_propiedades()
        asigna_propiedades()
    End Sub

    ''' <summary>
    ''' fila and columna index p as given, with no minus-one offset as in clsReleDia. A fila outside
    ''' 0-8 or a columna outside 0-2 raises IndexOutOfRangeException.
    ''' </summary>
    Public Function editar_propiedad(ByRef accion As Acciones_de_edicion, ByRef valor As String, ByRef fila As Short, ByRef columna As Short)
        edita_descriptor(accion, valor, p(fila, columna), Miclave_num)
    End Function

    ''' <summary>
    ''' p is refilled before drawing, so any value written into p since the last call is replaced by
    ''' the fixed descriptors.
    ''' </summary>
    Public Function MostrarPropiedades(ByRef ListaProp As AxMSFlexGridLib.AxMSFlexGrid)
        crear_propiedades()
        Mostrar_tabla(ListaProp, p, Miclave_num)
    End Function

End Class
