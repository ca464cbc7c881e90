''' <summary>
''' Holds one value in three forms: a raw object, a formatted object and text. The three are set
''' independently and nothing keeps them in step. ToString returns only the text form, so it is
''' Nothing until ValueAsText is set.
''' </summary>
Public Class FieldValue
    Private _valueRaw As Object
    Private _formattedValue As Object
    Private _valueAsText As String

    Public Property ValueRaw As Object
        Get
            Return _valueRaw
        End Get
        Set(value As Object)
            _valueRaw = value
        End Set
    End Property

    Public Property FormattedValue As Object
        Get
            Return _formattedValue
        End Get
        Set(value As Object)
            _formattedValue = value
        End Set
    End Property

    Public Property ValueAsText As String
        Get
            Return _valueAsText
        End Get
        Set(value As String)
            _valueAsText = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return _valueAsText
    End Function
End Class
