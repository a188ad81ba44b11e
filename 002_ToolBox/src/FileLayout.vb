' Rewrites a comma-separated file into a new file whose columns follow a caller-supplied, ordered
' list of key/value rules. SetArguments stores the workspace root, source path and rule list, and
' derives the auto-increment start. DoWork then reads the source line by line, checks that each
' non-empty line has as many fields as the first, and builds each output row by applying every
' rule in order. ParseField and JoinField handle the "parse l", "parse r" and "join" rules.
' CancelWork sets a flag that DoWork checks before each line, and messages, progress and
' completion go out through the events.
Imports System.IO
Public Class FileLayout
    Implements IToolboxTool

#Region "Memeber Variables"
    ''' <summary>
    ''' Field count of the first non-empty line in the current run; Nothing until that line is read.
    ''' </summary>
    Private mColumnCount As Integer?
    Private mFieldCount As Integer
    ''' <summary>
    ''' One below the first number to emit, so the pre-increment in DoWork makes the first row carry
    ''' the configured value.
    ''' </summary>
    Private mAutoIncrementStart As Integer

    ''' <summary>
    ''' Ordered rules; each Key picks an output column kind and Value holds its argument (column
    ''' number, literal text, "column,length", "column,charcode" or a join expression).
    ''' </summary>
    Private mExportOrder() As KeyValue
    Private mFileTo As String
    Private mWSRootPath As String

    Private mRunning As Boolean = False
    Private mCancelWork As Boolean = False

    Private mToolName As String = "FileLayout"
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
    ''' Arguments are positional: workspace root, source file, field count, rule array. The root is
    ''' joined to the file name with no separator, so it must end with one.
    ''' </summary>
    Public Sub SetArguments(ByVal ParamArray arg() As Object) Implements IToolboxTool.SetArguments
        Me.mWSRootPath = CType(arg(0), String)
        Me.mFileTo = CType(arg(1), String)
        Me.mFieldCount = CType(arg(2), Integer)
        Me.mExportOrder = CType(arg(3), KeyValue())

        ' If several "auto increment" rules are present, the last one sets the start; e.g. Value
        ' "100" stores 99.
        For Each kv As KeyValue In Me.mExportOrder
            If kv.Key.ToLower = "auto increment" Then
                Me.mAutoIncrementStart = CInt(kv.Value) - 1
            End If
        Next
    End Sub

    Public Sub DoWork() Implements IToolboxTool.DoWork
        Dim fileSizeCounter As Long

        Dim lineCount As Integer
        Dim rawLine As String
        Dim fields As String()
        ' A local copy, so each run restarts numbering at the configured value. All auto-increment
        ' rules in a row share this counter and get consecutive numbers.
        Dim autoIncrement As Integer = Me.mAutoIncrementStart
        ' Name is root & "FileLayout_" & eight random characters & ".txt", so repeated runs write
        ' separate files.
        Dim outputFile As String =
            Me.mWSRootPath & Me.mToolName & "_" & StringEx.RandomString(8) & ".txt"

        Dim reader As StreamReader = Nothing
        Dim writer As StreamWriter = Nothing
        Dim sw As New Stopwatch
        Dim sourceFileSize As Long
        Dim parts() As String
        Dim length As Integer
        Dim value As String
        Dim kv As KeyValue

        Try
            sw.Start()

            sourceFileSize = New FileInfo(Me.mFileTo).Length
            reader = File.OpenText(Me.mFileTo)
            writer = File.CreateText(outputFile)
            RaiseEvent ProgressMessage("Loading file.")
            Me.mColumnCount = Nothing
            While reader.Peek <> -1
                If Me.mCancelWork Then Exit While
                rawLine = reader.ReadLine()
                ' Approximate position: characters read plus two for the line break, counted
                ' before control characters are stripped; progress divides this by the file
                ' length.
                fileSizeCounter += rawLine.Length + vbCrLf.Length

                rawLine = StringEx.StripControlChars(rawLine)

                lineCount += 1

                ' Lines that are empty after stripping produce no output row but still advance
                ' lineCount.
                If Not String.IsNullOrEmpty(rawLine) Then
                    Dim nsb As Text.StringBuilder
                    fields = StringEx.SplitQuoted(rawLine, ",", """")

                    ' The first non-empty line fixes the expected column count. It is cleared
                    ' before each run, so a later run on the same instance counts its own file.
                    If Me.mColumnCount Is Nothing Then
                        Me.mColumnCount = fields.GetLength(0)
                    ElseIf fields.GetLength(0) <> Me.mColumnCount Then
                        RaiseEvent ProgressMessage(String.Concat("File is malformed at line ", lineCount.ToString, ", Run FilePad to fix."))
                        ' The partial output is deleted. Writer is set to Nothing so Finally does
                        ' not touch the closed stream, and Exit Try skips the elapsed-time and
                        ' WorkComplete events.
                        reader.Close()
                        writer.Close()
                        writer = Nothing
                        File.Delete(outputFile)
                        Exit Try
                    End If

                    nsb = New Text.StringBuilder
                    ' Each rule appends its own leading comma, so the row is the rules' pieces in
                    ' rule order.
                    For Each kv In Me.mExportOrder
                        Select Case kv.Key.ToLower
                            Case "field"

                                ' Column numbers are 1-based; a column past the end of this line
                                ' yields an empty quoted value "" rather than an error.
                                If CInt(kv.Value) - 1 < fields.GetLength(0) Then
                                    nsb.Append(String.Concat(",""", fields((CInt(kv.Value) - 1))))
                                Else
                                    nsb.Append(",""")
                                End If
                                nsb.Append(""""c)
                            Case "custom"
                                nsb.Append(",""")
                                nsb.Append(kv.Value)
                                nsb.Append(""""c)
                            ' Written without quotes, unlike the other column kinds.
                            Case "auto increment"
                                autoIncrement += 1
                                nsb.Append(",")
                                nsb.Append(autoIncrement.ToString)
                            ' Each date or time rule reads the clock when the row is built, so
                            ' rows written across a minute or midnight boundary can differ.
                            Case "short date"
                                nsb.Append(",""")
                                nsb.Append(Now.ToString("MM/dd/yy"))
                                nsb.Append(""""c)
                            Case "long date"
                                nsb.Append(",""")
                                nsb.Append(Now.ToString("MM/dd/yyyy"))
                                nsb.Append(""""c)
                            Case "serial date"
                                nsb.Append(",""")
                                nsb.Append(Now.ToString("yyyyMMdd"))
                                nsb.Append(""""c)
                            Case "time ampm"
                                nsb.Append(",""")
                                nsb.Append(Now.ToString("hh:mm tt"))
                                nsb.Append(""""c)
                            Case "time 24h"
                                nsb.Append(",""")
                                nsb.Append(Now.ToString("HH:mm"))
                                nsb.Append(""""c)
                            ' Value is "column,length"; "2,4" on field "ABCDEF" writes "CDEF", and
                            ' a field shorter than length is written whole.
                            Case "right"
                                parts = kv.Value.Split(","c)
                                nsb.Append(",""")
                                value = fields(CInt(parts(0)) - 1)
                                length = CInt(parts(1))
                                If value.Length >= length Then
                                    nsb.Append(Right(value, length))
                                Else
                                    nsb.Append(value)
                                End If
                                nsb.Append(""""c)
                            ' Same "column,length" form keeping the leading characters: "2,4" on
                            ' "ABCDEF" writes "ABCD".
                            Case "left"
                                parts = kv.Value.Split(","c)
                                nsb.Append(",""")
                                value = fields(CInt(parts(0)) - 1)
                                length = CInt(parts(1))
                                If value.Length >= length Then
                                    nsb.Append(Left(value, length))
                                Else
                                    nsb.Append(value)
                                End If
                                nsb.Append(""""c)
                            ' ParseField returns two already-quoted columns or an empty string, so
                            ' only the comma is added here.
                            Case "parse l"
                                nsb.Append(",")
                                nsb.Append(Me.ParseField(fields, kv.Value, False))
                            Case "parse r"
                                nsb.Append(",")
                                nsb.Append(Me.ParseField(fields, kv.Value, True))
                            Case "join"
                                nsb.Append(",""")
                                nsb.Append(Me.JoinField(fields, kv.Value))
                                nsb.Append(""""c)
                        End Select
                    Next

                    ' Substring(1) drops the first rule's leading comma; with no rules the row is
                    ' an empty line.
                    If nsb.ToString.Length > 0 Then
                        writer.WriteLine(nsb.ToString.Substring(1))
                    Else
                        writer.WriteLine("")
                    End If
                End If

                ' Raised every 100 lines; e.g. 5,000 counted characters in a 20,000-byte file
                ' reports 25.
                If lineCount Mod 100 = 0 Then
                    RaiseEvent ProgressValue((fileSizeCounter / sourceFileSize) * 100)
                End If
            End While
            sw.Stop()
            RaiseEvent ProgressMessage(String.Concat("Elapsed Time: ", sw.ElapsedMilliseconds.ToString, " ms"))
            RaiseEvent WorkComplete()
        Catch ex As Exception
            ' Any exception, such as a bad rule argument on one line, ends the whole run; the
            ' partial output file is kept.
            RaiseEvent ProgressMessage("(ERROR) " & ex.Message)
            RaiseEvent WorkComplete()
        Finally
            ' Runs on every exit path, including cancel, error and Exit Try.
            If writer IsNot Nothing Then
                writer.Flush()
                writer.Close()
            End If
            If reader IsNot Nothing Then reader.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Builds one value from a "+"-separated expression: `1+"-"+3` on fields a,b,c gives pieces
    ''' "1", `"-"`, "3" and returns "a-c". Numeric pieces are 1-based column indexes. Any other
    ''' piece is trimmed, then loses its first and last characters, so literals need one-character
    ''' delimiters and keep inner spaces. An expression without "+" returns an empty string, and a
    ''' literal cannot contain "+".
    ''' </summary>
    Private Function JoinField(ByVal rec As String(), ByVal joinarg As String) As String
        Dim pieces() As String
        Dim idx As Integer
        Dim piece As String = String.Empty
        Dim joined As String = String.Empty
        Dim column As Integer
        Dim literal As String
        idx = 0
        If joinarg.Length > 0 AndAlso joinarg.IndexOf("+") > -1 Then
            pieces = joinarg.Split("+"c)
            For idx = 0 To pieces.GetUpperBound(0)
                piece = pieces(idx).Trim
                If Integer.TryParse(piece, column) Then
                    joined &= rec(column - 1)
                Else
                    literal = pieces(idx).Trim
                    literal = literal.Substring(1, literal.Length - 2)
                    joined &= literal
                End If
            Next
        End If
        Return joined
    End Function

    ''' <summary>
    ''' Splits one column at the first (fromright False) or last (fromright True) occurrence of a
    ''' character given by its code, dropping that character. With parg "2,45" (Chr(45) is "-") and
    ''' field 2 "AA-BB-CC", the left split gives "AA","BB-CC" and the right split gives
    ''' "AA-BB","CC". If the character is absent, two empty quoted columns keep the column count
    ''' stable. If parg lacks a comma or a number, the empty string is returned and only one empty
    ''' column is added.
    ''' </summary>
    Private Function ParseField(ByVal rec As String(), ByVal _
        parg As String, ByVal fromright As Boolean) As String

        Dim parts() As String
        Dim field As Integer
        Dim charCode As Integer
        Dim value As String = ""
        Dim result As String = ""
        Dim idx As Integer

        If parg.Length > 1 AndAlso parg.IndexOf(",") > -1 Then
            parts = parg.Split(","c)
            If Integer.TryParse(parts(0), field) Then
                If Integer.TryParse(parts(1), charCode) Then

                    If fromright Then
                        value = rec(field - 1).Trim
                        ' If Chr rejects the code or the lookup fails, the raw field is returned
                        ' untrimmed and unquoted as a single column.
                        Try
                            idx = value.LastIndexOf(Chr(charCode))
                            If idx > -1 Then
                                result = String.Concat("""", value.Substring(0, idx), """,""", value.Substring(idx + 1), """")
                            Else
                                result = """"",""""" 'return a NULL.
                            End If
                        Catch
                            result = rec(field - 1)
                        End Try
                    Else
                        value = rec(field - 1).Trim
                        Try
                            idx = value.IndexOf(Chr(charCode))
                            If idx > -1 Then
                                result = String.Concat("""", value.Substring(0, idx), """,""", value.Substring(idx + 1), """")
                            Else
                                result = """"",""""" 'return a NULL.
                            End If
                        Catch
                            result = rec(field - 1)
                        End Try
                    End If
                End If
            End If
        End If
        Return result
    End Function

#End Region
End Class
