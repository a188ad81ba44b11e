' Stand-in for the outside licensing library's EvaluationMonitor. It does the real work: the date
' of first use for its id is kept in a file under the common application data folder.
Imports System.Globalization
Imports System.IO

Public Class EvaluationMonitor

    Private mFirstUse As Date
    Private mInvalid As Boolean

    Public Sub New(ByVal productId As String)
        Dim folder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Licensing")
        Dim dataFile As String = Path.Combine(folder, productId & ".eval")
        If File.Exists(dataFile) Then
            ' A file that doesn't hold a date is as invalid as a date in the future.
            mInvalid = Not Date.TryParseExact(File.ReadAllText(dataFile).Trim(), "yyyy-MM-dd", CultureInfo.InvariantCulture, DateTimeStyles.None, mFirstUse)
        Else
            mFirstUse = Date.Today
            Directory.CreateDirectory(folder)
            File.WriteAllText(dataFile, mFirstUse.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture))
        End If
        If mFirstUse > Date.Today Then mInvalid = True
    End Sub

    ''' <summary>
    ''' Days since the first use, the first day being day 1.
    ''' </summary>
    Public ReadOnly Property DaysInUse() As Integer
        Get
            Return (Date.Today - mFirstUse).Days + 1
        End Get
    End Property

    ''' <summary>
    ''' True when the stored date of first use lies in the future or can't be read.
    ''' </summary>
    Public ReadOnly Property Invalid() As Boolean
        Get
            Return mInvalid
        End Get
    End Property

End Class
