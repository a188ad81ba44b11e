' Runs a Luhn check on one column of a comma-separated file and writes each checked line to a new
' file with a quoted "Valid CC" or "Invalid CC" column appended. SetArguments supplies the
' workspace root, source path and 1-based column number before DoWork reads the source. DoWork
' requires each non-empty line to have as many fields as the first and counts valid and invalid
' results. The warning, elapsed-time and WorkComplete messages are raised after the Try block, so
' they fire however the loop ends, errors included.
Imports System.IO
Public Class Mod10Check
    Implements IToolboxTool

#Region "Member Variables"
    ''' <summary>
    ''' 1-based column that holds the card number.
    ''' </summary>
    Private mCCPos As Integer
    Private mFileToWorkOn As String
    Private mWSRootPath As String

    Private mRunning As Boolean = False
    Private mCancelWork As Boolean = False

    Private mToolName As String = "Mod10"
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

    Public Sub DoWork() Implements IToolboxTool.DoWork
        Dim lineCount As Integer
        Dim totalBytes As Long
        Dim loadedFileSizeCounter As Long
        Dim warningCount As Integer
        Dim rawLine As String
        Dim delim As String = ","
        Dim txtQualifier As String = """"
        Dim reader As StreamReader = Nothing
        Dim writer As StreamWriter = Nothing
        Dim columnCount As Integer?
        Dim fields As String()
        Dim valid As Integer = 0
        Dim invalid As Integer = 0
        Dim sw As New Stopwatch

        Dim outputFile As String =
            Me.mWSRootPath & Me.mToolName & "_" & StringEx.RandomString(8) & ".txt"

        sw.Start()
        Try
            totalBytes = New FileInfo(Me.mFileToWorkOn).Length

            reader = File.OpenText(Me.mFileToWorkOn)
            writer = File.CreateText(outputFile)

            lineCount = 0
            RaiseEvent ProgressMessage("Loading file.")
            While reader.Peek <> -1
                If Me.mCancelWork Then Exit While
                rawLine = reader.ReadLine()

                loadedFileSizeCounter += rawLine.Length + vbCrLf.Length
                rawLine = StringEx.StripControlChars(rawLine)

                lineCount += 1

                ' Raised every 50 lines, counted before empty lines are skipped.
                If lineCount Mod 50 = 0 Then
                    RaiseEvent ProgressValue((loadedFileSizeCounter / totalBytes) *
                        100)
                End If

                If rawLine = String.Empty Then
                    Continue While
                End If

                'validate the file format...
                fields = StringEx.SplitQuoted(rawLine, delim, txtQualifier)
                If columnCount Is Nothing Then
                    columnCount = fields.GetLength(0)
                Else
                    If fields.GetLength(0) <> columnCount Then
                        RaiseEvent ProgressMessage(String.Concat("File is malformed at line ", lineCount.ToString, ", Run FilePad to fix."))
                        ' Both streams are closed and set to Nothing so Finally skips them, and
                        ' the partial output is deleted. Exit While still reaches the count
                        ' message, which then reports partial totals.
                        writer.Flush()
                        writer.Close()
                        reader.Close()

                        writer = Nothing
                        reader = Nothing

                        File.Delete(outputFile)
                        Exit While
                    End If
                End If

                ' Every line has the first line's column count, so a position past the end warns
                ' on every non-empty line or on none. Lines that warn are not written.
                If Me.mCCPos > fields.GetLength(0) Then
                    warningCount += 1
                Else
                    Dim l As New Luhn
                    ' The line as read, after control characters are stripped, is written with the
                    ' result column added.
                    If l.IsValid(fields(Me.mCCPos - 1)) Then
                        valid += 1
                        rawLine = String.Concat(rawLine, ",""", "Valid CC", """")
                    Else
                        invalid += 1
                        rawLine = String.Concat(rawLine, ",""", "Invalid CC", """")
                    End If
                    writer.WriteLine(rawLine)
                End If
            End While
            sw.Stop()
            RaiseEvent ProgressMessage(String.Concat("Mod10 Valid/Invalid Count: ", valid.ToString, " / ", invalid.ToString))
        Catch exMain As Exception
            ' The message includes the number of the last line read; the partial output file is
            ' kept.
            RaiseEvent ProgressMessage(String.Concat("(ERROR) at line ", lineCount.ToString, ". ", exMain.Message))
        Finally
            If writer IsNot Nothing Then
                writer.Flush()
                writer.Close()
            End If
            If reader IsNot Nothing Then reader.Close()
        End Try

        If warningCount > 0 Then
            RaiseEvent ProgressMessage(String.Concat(warningCount.ToString, " Warnings"))
        End If

        RaiseEvent ProgressMessage(String.Concat("Elapsed Time: ", sw.ElapsedMilliseconds.ToString, " ms"))
        RaiseEvent WorkComplete()

    End Sub

    ''' <summary>
    ''' Arguments are positional; the root is joined to the output file name with no separator
    ''' added.
    ''' </summary>
    Public Sub SetArguments(ByVal ParamArray arg() As Object) Implements IToolboxTool.SetArguments
        Me.mWSRootPath = CType(arg(0), String)
        Me.mFileToWorkOn = CType(arg(1), String)
        Me.mCCPos = CType(arg(2), Integer)
    End Sub
#End Region

End Class
