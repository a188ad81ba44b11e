Imports System.IO
''' <summary>
''' Splits a file into the given number of files of near-equal record count, keeping the records in
''' order. Blank lines are not records and are left out.
''' </summary>
Public Class SplitFile
    Implements IToolboxTool

#Region "Member Variables"
    ''' <summary>
    ''' This is the number of result files wanted. A zero makes the integer division below throw
    ''' once a record is reached, which ends the run at the catch.
    ''' </summary>
    Private mFileCount As Integer
    Private mFileToWorkOn As String
    Private mWSRootPath As String

    Private mRunning As Boolean = False
    Private mCancelWork As Boolean = False

    Private mToolName As String = "Split"
#End Region

#Region "Events"
    Public Event WorkComplete() Implements IToolboxTool.WorkComplete
    Public Event WorkItemCompleted() Implements IToolboxTool.WorkItemCompleted
    Public Event ProgressMessage(ByVal Message As String) Implements IToolboxTool.ProgressMessage
    Public Event ProgressValue(ByVal Percent As Single) Implements IToolboxTool.ProgressValue
#End Region

#Region "Properties"
    Public ReadOnly Property Running() As Boolean Implements IToolboxTool.Running
        Get
            Return Me.mRunning
        End Get
    End Property

    Public ReadOnly Property ToolName() As String Implements IToolboxTool.ToolName
        Get
            Return Me.mToolName
        End Get
    End Property
#End Region

#Region "Methods"
    Public Sub CancelWork() Implements IToolboxTool.CancelWork
        Me.mCancelWork = True
    End Sub

    ''' <summary>
    ''' The file is read twice: once to count the records, then again to write them. SetArguments
    ''' must have been called first.
    ''' </summary>
    Public Sub DoWork() Implements IToolboxTool.DoWork
        Dim reader As StreamReader = Nothing
        Dim writer As StreamWriter = Nothing
        Dim sw As New Stopwatch
        Dim rawLine As String
        Dim recordCount As Integer
        Dim recordsWritten As Integer
        Dim filesWritten As Integer
        Dim fileRecords As Integer
        Dim fileRecordLimit As Integer

        sw.Start()
        Try
            ' The first pass counts the records, so each file's share is known before writing.
            RaiseEvent ProgressMessage("Loading file.")
            reader = File.OpenText(Me.mFileToWorkOn)
            While reader.Peek <> -1
                ' A cancel here leaves the flag set, so the second pass also exits at once and
                ' nothing is written.
                If Me.mCancelWork Then Exit While
                ' This uses the same stripping and blank test as the second pass, so the count
                ' equals the records that get written.
                If StringEx.StripControlChars(reader.ReadLine(), False) <> String.Empty Then recordCount += 1
            End While
            reader.Close()

            reader = File.OpenText(Me.mFileToWorkOn)
            While reader.Peek <> -1
                If Me.mCancelWork Then Exit While
                rawLine = StringEx.StripControlChars(reader.ReadLine(), False)
                If rawLine = String.Empty Then Continue While

                ' A file is opened only when a record is waiting, so no empty file is made. For
                ' example, 2 records into 3 files gives limits 1 and 1, and only 2 files are
                ' written.
                If writer Is Nothing Then
                    ' When the count doesn't divide evenly the first files take one record more:
                    ' 10 records in 3 files gives 4, 3 and 3.
                    fileRecordLimit = recordCount \ Me.mFileCount
                    ' filesWritten is still this file's 0-based index here, because it is
                    ' incremented only after the file is created.
                    If filesWritten < recordCount Mod Me.mFileCount Then fileRecordLimit += 1
                    writer = File.CreateText(Me.mWSRootPath & Me.mToolName & "_" & StringEx.RandomString(8) & ".txt")
                    filesWritten += 1
                    fileRecords = 0
                End If

                writer.WriteLine(rawLine)
                fileRecords += 1
                recordsWritten += 1
                ' Closing the file and setting writer to Nothing makes the next record open the
                ' following file.
                If fileRecords = fileRecordLimit Then
                    writer.Close()
                    writer = Nothing
                End If

                If recordsWritten Mod 50 = 0 Then
                    ' This is the percent of records written, so unlike a byte estimate it never
                    ' passes 100.
                    RaiseEvent ProgressValue((recordsWritten / recordCount) * 100)
                End If
            End While
            sw.Stop()
            ' This is also reached after a cancel, and reports the records and files written up to
            ' that point.
            RaiseEvent ProgressMessage(String.Concat(recordsWritten.ToString, " Records Split Into ", filesWritten.ToString, " Files."))
        Catch ex As Exception
            RaiseEvent ProgressMessage("(ERROR) " & ex.Message)
        Finally
            ' This closes a file left open by a cancel or an error, and the records already in it
            ' stay.
            If writer IsNot Nothing Then
                writer.Flush()
                writer.Close()
            End If
            If reader IsNot Nothing Then reader.Close()
        End Try

        ' These lines are outside the Try, so every run ends with the elapsed time and
        ' WorkComplete, even after an error.
        RaiseEvent ProgressMessage(String.Concat("Elapsed Time: ", sw.ElapsedMilliseconds.ToString, " ms"))
        RaiseEvent WorkComplete()
    End Sub

    Public Sub SetArguments(ByVal ParamArray arg() As Object) Implements IToolboxTool.SetArguments
        Me.mWSRootPath = CType(arg(0), String)
        Me.mFileToWorkOn = CType(arg(1), String)
        ' arg(2) is the number of files, after the work space folder and the input file.
        Me.mFileCount = CType(arg(2), Integer)
    End Sub
#End Region

End Class
