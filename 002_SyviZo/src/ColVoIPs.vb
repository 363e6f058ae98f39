''' <summary>
''' Keyed list of clsVoIP objects, enumerated in the order they were added.
''' </summary>
Friend Class colVoIPs
    Implements System.Collections.IEnumerable


    'local variable to hold the collection '
    Private mCol As Collection

    ''' <summary>
    ''' The key is required but may be empty or Nothing, and both of these store the item unkeyed.
    ''' </summary>
    Public Function Add(ByRef sKey As String) As clsVoIP
        'create a new object

        Dim objNewMember As clsVoIP
        objNewMember = New clsVoIP

        'set the properties passed into the method

        If Len(sKey) = 0 Then
            ' An item stored this way can be reached only by position or by enumeration.
            mCol.Add(objNewMember)
        Else
            ' A key already in use throws here and the new object is not stored.
            mCol.Add(objNewMember, sKey)
        End If

        'return the object created
        Add = objNewMember
        objNewMember = Nothing


    End Function


    ''' <summary>
    ''' A number is a 1-based position and a string is a key; unknown ones throw.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As clsVoIP
        Get

            Item = mCol.Item(vntIndexKey)
        End Get
    End Property



    Public ReadOnly Property Count() As Integer
        Get

            Count = mCol.Count()
        End Get
    End Property


    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator

        GetEnumerator = mCol.GetEnumerator

    End Function

    Public Sub Remove(ByRef vntIndexKey As Object)

        mCol.Remove(vntIndexKey)
    End Sub

    Private Sub Class_Initialize_Renamed()
        'creates the collection when this class is created
        mCol = New Collection
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        'destroys collection when this class is terminated
        mCol = Nothing
    End Sub
    Protected Overrides Sub Finalize()
        Class_Terminate_Renamed()
        MyBase.Finalize()
    End Sub

End Class
