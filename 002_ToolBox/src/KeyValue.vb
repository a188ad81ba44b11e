''' <summary>
''' One column of a File Layout export order: what the column is (Key) and its argument (Value).
''' </summary>
Public Class KeyValue

    Private mKey As String
    Private mValue As String

    Public Sub New(ByVal key As String, ByVal value As String)
        mKey = key
        mValue = value
    End Sub

    Public ReadOnly Property Key() As String
        Get
            Return mKey
        End Get
    End Property

    Public ReadOnly Property Value() As String
        Get
            Return mValue
        End Get
    End Property

End Class
