Namespace BusinessEntities

    ''' <summary>
    ''' What the module's entities share: the values they were loaded with, and whether they are
    ''' new or changed since.
    ''' </summary>
    Public MustInherit Class cBusinessEntity

        Private ReadOnly _originalValues As New Dictionary(Of String, Object)
        Private ReadOnly _isNew As Boolean

        Protected Sub New(ByVal isNew As Boolean)
            _isNew = isNew
        End Sub

        ''' <summary>
        ''' The translator fills it with every loaded value under its property name.
        ''' </summary>
        Public ReadOnly Property OriginalValues() As Dictionary(Of String, Object)
            Get
                Return _originalValues
            End Get
        End Property

        Public ReadOnly Property isNew() As Boolean
            Get
                Return _isNew
            End Get
        End Property

        ''' <summary>
        ''' True once a property differs from the value it was loaded with. An empty text and
        ''' Nothing count as the same, as a bound box writes back one for the other.
        ''' </summary>
        Public ReadOnly Property isChanged() As Boolean
            Get
                For Each original As KeyValuePair(Of String, Object) In _originalValues
                    Dim current As Object = Me.GetType().GetProperty(original.Key).GetValue(Me, Nothing)
                    If Not Object.Equals(If(current, String.Empty), If(original.Value, String.Empty)) Then Return True
                Next
                Return False
            End Get
        End Property

    End Class
End Namespace
