' Pads a comma-separated file so that every row has the same number of columns. DoWork reads the
' source twice. The first pass records the largest field count among non-empty lines. The second
' pass re-reads each line, extends short rows with empty fields, and writes every field in double
' quotes to a new randomly named file under the workspace root. Empty lines are dropped from the
' output, and CancelWork sets a flag that is checked before each line of either pass.
Imports System.IO
Public Class FilePad
    Implements IToolboxTool

#Region "Memeber Variables"
    ''' <summary>
    ''' The widest line's column count, cleared at the start of each run.
    ''' </summary>
    Private mFieldCount As Integer?
    Private mFileTo As String
    Private mWSRootPath As String

    Private mRunning As Boolean = False
    Private mCancelWork As Boolean = False

    Private mToolName As String = "FilePad"
#End Region

#Region "Events"
    Public Event ProgressMessage(ByVal Message As String) Implements IToolboxTool.ProgressMessage
    Public Event ProgressValue(ByVal Percent As Single) Implements IToolboxTool.ProgressValue
    Public Event WorkItemCompleted() Implements IToolboxTool.WorkItemCompleted
    Public Event WorkComplete() Implements IToolboxTool.WorkComplete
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
    ''' Positional arguments: the workspace root, which is prefixed directly to the output name, and
    ''' the source path.
    ''' </summary>
    Public Sub SetArguments(ByVal ParamArray arg() As Object) Implements IToolboxTool.SetArguments
        Me.mWSRootPath = CType(arg(0), String)
        Me.mFileTo = CType(arg(1), String)
    End Sub

    Public Sub DoWork() Implements IToolboxTool.DoWork
        Dim reader As StreamReader = Nothing
        Dim writer As StreamWriter = Nothing
        Dim sw As New Stopwatch
        Dim sourceFileSize As Long
        Dim lineCount As Integer
        Dim rawLine As String
        Dim fields() As String
        Dim fileSizeCounter As Long
        Dim outputFile As String =
            Me.mWSRootPath & Me.mToolName & "_" & StringEx.RandomString(8) & ".txt"

        Try
            sw.Start()

            sourceFileSize = New FileInfo(Me.mFileTo).Length
            reader = File.OpenText(Me.mFileTo)
            writer = File.CreateText(outputFile)
            RaiseEvent ProgressMessage("Loading file.")
            ' Cleared so that a later run on the same instance measures its own file.
            Me.mFieldCount = Nothing
            While reader.Peek <> -1
                If Me.mCancelWork Then Exit While
                rawLine = reader.ReadLine()
                fileSizeCounter += rawLine.Length + vbCrLf.Length

                rawLine = StringEx.StripControlChars(rawLine)

                lineCount += 1

                If rawLine <> String.Empty Then
                    fields = StringEx.SplitQuoted(rawLine, ",", """")
                    ' Keeps the maximum: rows with 3, 5 and 4 fields leave 5.
                    If Not Me.mFieldCount Is Nothing Then
                        If fields.GetLength(0) > Me.mFieldCount Then
                            Me.mFieldCount = fields.GetLength(0)
                        End If
                    Else
                        Me.mFieldCount = fields.GetLength(0)
                    End If
                End If

                If lineCount Mod 100 = 0 Then
                    RaiseEvent ProgressValue((fileSizeCounter / sourceFileSize) *
                        100)
                End If
            End While
            ' Closing and reopening starts the second pass at the beginning of the file.
            reader.Close()

            RaiseEvent ProgressMessage("Writting file.")
            reader = File.OpenText(Me.mFileTo)
            ' The character counter restarts so progress runs from 0 to 100 again for the write
            ' pass. lineCount keeps growing, so the every-100-lines cadence carries on from the
            ' first pass.
            fileSizeCounter = 0
            While reader.Peek <> -1
                If Me.mCancelWork Then Exit While
                rawLine = reader.ReadLine()
                fileSizeCounter += rawLine.Length + vbCrLf.Length

                rawLine = StringEx.StripControlChars(rawLine)
                lineCount += 1

                If rawLine <> String.Empty Then
                    fields = StringEx.SplitQuoted(rawLine, ",", """")
                    ' ReDim Preserve adds Nothing entries, which Append writes as nothing; row
                    ' a,b,c padded to 5 becomes "a","b","c","","".
                    If fields.GetLength(0) < Me.mFieldCount Then
                        ReDim Preserve fields(Me.mFieldCount - 1)
                    End If

                    Dim sb As New Text.StringBuilder
                    For i As Integer = 0 To Me.mFieldCount - 1
                        sb.Append(",")
                        sb.Append(""""c)
                        sb.Append(fields(i))
                        sb.Append(""""c)
                    Next

                    ' Substring(1) drops the comma placed before the first field.
                    writer.WriteLine(sb.ToString.Substring(1))
                End If

                If lineCount Mod 100 = 0 Then
                    RaiseEvent ProgressValue((fileSizeCounter / sourceFileSize) *
                        100)
                End If
            End While
            sw.Stop()
            RaiseEvent ProgressMessage(String.Concat("Elapsed Time: ", sw.ElapsedMilliseconds.ToString, " ms"))
            RaiseEvent WorkComplete()
        Catch ex As Exception
            ' On error the partial output file is kept and WorkComplete is still raised.
            RaiseEvent ProgressMessage("(ERROR) " & ex.Message)
            RaiseEvent WorkComplete()
        Finally
            If writer IsNot Nothing Then
                writer.Flush()
                writer.Close()
            End If
            If reader IsNot Nothing Then reader.Close()
        End Try
    End Sub

#End Region

End Class
