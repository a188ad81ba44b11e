''' <summary>
''' One line of the log: the time, the work space number (0 for the application) and the message.
''' </summary>
Public Class LogItem

    Private mTime As Date = Now
    Private mWSNumber As Integer
    Private mMessage As String

    Public Sub New(ByVal wsNumber As Integer, ByVal message As String)
        mWSNumber = wsNumber
        mMessage = message
    End Sub

    Public Overrides Function ToString() As String
        Return mTime.ToString("HH:mm:ss") & " [" & mWSNumber.ToString("0#") & "] " & mMessage
    End Function

End Class
