''' <summary>
''' Holds one row of the out chart as two strings, a value and its hit text, both set by the
''' constructor and exposed as read-write properties.
''' </summary>
Public Class OutDisplay
    Public Property Value() As String
        Get
            Return _Value
        End Get
        Set(ByVal value As String)
            _Value = value
        End Set
    End Property
    Private _Value As String

    Public Property Hits() As String
        Get
            Return _Hits
        End Get
        Set(ByVal value As String)
            _Hits = value
        End Set
    End Property
    Private _Hits As String

    Public Sub New(ByVal value As String, ByVal hits As String)
        Me.Value = value
        Me.Hits = hits
    End Sub

End Class
