''' <summary>
''' Keyed list of clsT_numeros objects, the same element type used by colTablas_de_numeracion.
''' </summary>
Friend Class colTablas_de_perm_proh
    Implements System.Collections.IEnumerable


    'local variable to hold the collection '
    Private mCol As Collection

    ''' <summary>
    ''' The key is optional; when it is omitted the Len check below stores the item without a key.
    ''' </summary>
    Public Function Add(Optional ByRef sKey As String = "") As clsT_numeros
        'create a new object
        Dim objNewMember As clsT_numeros
        objNewMember = New clsT_numeros

        'set the properties passed into the method

        If Len(sKey) = 0 Then
            ' Any number of unkeyed items may be stored, reachable only by position or by
            ' enumeration.
            mCol.Add(objNewMember)
        Else
            ' A key already in this collection throws here, and the new object is not stored.
            mCol.Add(objNewMember, sKey)
        End If

        'return the object created
        Add = objNewMember
        objNewMember = Nothing


    End Function


    ''' <summary>
    ''' A number is a 1-based position and a string is a key matched without regard to case; unknown
    ''' ones throw.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As clsT_numeros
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
