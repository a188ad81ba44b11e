' Cleans one field of each row of a comma-separated file and writes the row with two appended
' quoted fields: a pattern result and the cleaned value. SetArguments must run first to set the
' column position and the cleaning options. DoWork first builds a pattern list, reading
' Pattern.txt from the program folder when a pattern file is requested. It then streams the source
' once, fixing the column count from the first non-empty line and sending progress every 50 lines.
' It closes both streams in Finally and ends by raising WorkComplete. CancelWork sets a flag that
' is checked before each source line.
Imports System
Imports System.IO
Imports System.Timers

''' <summary>
''' Cleans one column of a comma-separated file and writes each row to a result file with two quoted
''' columns appended: a pattern result and the cleaned value.
''' </summary>
Public Class NumberCleaner
  Implements IToolboxTool

  ''' <summary>
  ''' When True, each cleaned value is tested against the patterns from Pattern.txt; when False, the
  ''' result column holds the value's length.
  ''' </summary>
  Private mUsePatternFile As Boolean
  ''' <summary>
  ''' 1-based position of the column to clean.
  ''' </summary>
  Private mBTNPos As Integer
  Private mFileToWorkOn As String
  Private mWSRootPath As String
  Private mRunning As Boolean = False
  Private mCancelWork As Boolean = False
  ''' <summary>
  ''' Applied first, to the raw field, through ReturnNumeric.
  ''' </summary>
  Private mRemoveNonNumeric As Boolean = False
  ''' <summary>
  ''' Applied after mRemoveNonNumeric, through ReturnNumbersAndLetters.
  ''' </summary>
  Private mRemoveFormatting As Boolean = False
  ''' <summary>
  ''' Nothing gives 0 for an Integer; this is the maximum number of characters kept, applied after
  ''' both cleaning steps.
  ''' </summary>
  Private mTrimSize As Integer = Nothing
  Private mToolName As String = "NumberCleaner"

  Public Event WorkComplete As IToolboxTool.WorkCompleteEventHandler Implements IToolboxTool.WorkComplete
  Public Event WorkItemCompleted As IToolboxTool.WorkItemCompletedEventHandler Implements IToolboxTool.WorkItemCompleted
  Public Event ProgressMessage As IToolboxTool.ProgressMessageEventHandler Implements IToolboxTool.ProgressMessage
  Public Event ProgressValue As IToolboxTool.ProgressValueEventHandler Implements IToolboxTool.ProgressValue

  Public ReadOnly Property Running() As Boolean Implements IToolboxTool.Running
    Get
      Return mRunning
    End Get
  End Property

  Public ReadOnly Property ToolName() As String Implements IToolboxTool.ToolName
    Get
      Return mToolName
    End Get
  End Property

  Public Sub CancelWork() Implements IToolboxTool.CancelWork
    mCancelWork = True
  End Sub

  Public Sub DoWork() Implements IToolboxTool.DoWork
    Dim columnCount As Integer? = Nothing
    Dim myStreamReader As StreamReader = Nothing
    Dim myStreamWriter As StreamWriter = Nothing
    Dim bytesProcessed As Long = 0
    Dim totalBytes As Long = 0

    Dim warningCount As Integer = 0
    Dim lineReadCount As Integer = 0
    Dim outputText As String = String.Empty
    ' The result file is named after the tool plus eight random characters, in the work folder,
    ' which must end with a path separator.
    Dim outputFile As String = mWSRootPath & mToolName & "_" & StringEx.RandomString(8) & ".txt"

    Dim patternList As New List(Of String)
    Dim watch As New Stopwatch

    watch.Start()

    Try
      If mUsePatternFile Then
        RaiseEvent ProgressMessage("Loading pattern file.")
        ' Blank lines and lines starting with an apostrophe are skipped; every other line becomes
        ' a Like pattern exactly as written.
        myStreamReader = File.OpenText(Application.StartupPath & "\Pattern.txt")
        Do While myStreamReader.Peek <> -1
          outputText = myStreamReader.ReadLine()
          If outputText <> String.Empty AndAlso outputText.Substring(0, 1) <> "'" Then
            patternList.Add(outputText)
          End If
        Loop
        ' Closed here so the same variable can hold the source reader; if reading fails first,
        ' Finally closes it.
        myStreamReader.Close()
      Else
        patternList.Add("#########")
        patternList.Add("########")
        patternList.Add("#######")
        patternList.Add("######")
        patternList.Add("#####")
        patternList.Add("####")
        patternList.Add("###")
        patternList.Add("##")
        patternList.Add("#")
      End If

      totalBytes = New FileInfo(mFileToWorkOn).Length
      myStreamReader = File.OpenText(mFileToWorkOn)
      myStreamWriter = File.CreateText(outputFile)
      lineReadCount = 0
      RaiseEvent ProgressMessage("Loading file.")
      Do While myStreamReader.Peek <> -1
        If mCancelWork Then Exit Do
        outputText = myStreamReader.ReadLine()
        ' An estimate that counts characters plus two for a CRLF ending, taken before stripping.
        bytesProcessed += outputText.Length + vbCrLf.Length

        outputText = StringEx.StripControlChars(outputText, False)

        lineReadCount += 1
        If lineReadCount Mod 50 = 0 Then
          RaiseEvent ProgressValue((bytesProcessed / totalBytes) * 100)
        End If

        ' Lines that are empty after stripping are skipped and not written.
        If outputText <> String.Empty Then
          Dim columns() As String = StringEx.SplitQuoted(outputText, ",", """")

          ' The first non-empty line, header included, fixes the column count. Any later mismatch
          ' stops the run and deletes the result file.
          If columnCount IsNot Nothing Then
            If columns.GetLength(0) <> columnCount Then
              RaiseEvent ProgressMessage("File is malformed at line " & lineReadCount.ToString & ", Run FilePad to fix.")
              myStreamWriter.Flush()
              myStreamWriter.Close()
              myStreamReader.Close()
              myStreamWriter = Nothing
              myStreamReader = Nothing
              File.Delete(outputFile)
              Exit Do
            End If
          Else
            columnCount = columns.GetLength(0)
          End If

          ' Rows reaching this test all share the first row's column count, so it passes for all
          ' rows or fails for all of them.
          If mBTNPos <= columns.GetLength(0) Then
            Dim btn As String

            If mRemoveNonNumeric Then
              btn = StringEx.ReturnNumeric(columns(mBTNPos - 1))
            Else
              btn = columns(mBTNPos - 1)
            End If

            If mRemoveFormatting Then
              btn = StringEx.ReturnNumbersAndLetters(btn)
            End If

            ' With mTrimSize 10, a 12-character value keeps its first 10. A trim size of 0 empties
            ' every value, and each result then reads "0".
            If mTrimSize < btn.Length() Then
              btn = btn.Substring(0, mTrimSize)
            End If

            ' Stays "0" when the cleaned value is empty.
            Dim patternMatch As String = "0"
            Dim lastPattern As Integer = patternList.Count - 1

            If btn <> String.Empty Then

              ' Like treats # as one digit, so against a list holding "#####", "12345" gives
              ' "Pattern Match", while "12a45" matches nothing and gives its length, "5". If the
              ' file left the list empty, the loop does not run and the result stays "0".
              If mUsePatternFile Then
                For x As Integer = 0 To lastPattern
                  If btn Like patternList(x) Then
                    patternMatch = "Pattern Match"
                    Exit For
                  Else
                    patternMatch = btn.Length().ToString
                  End If
                Next
              Else
                patternMatch = btn.Length().ToString
              End If
            End If
            ' The header row also receives these two fields, since it is processed like data.
            outputText = outputText & ",""" & patternMatch & """,""" & btn & """"
            myStreamWriter.WriteLine(outputText)

          Else
            warningCount += 1
          End If
        End If

      Loop


      watch.Stop()

    Catch ex As Exception
      ' Errors are reported with the number of source lines read, and rows already written stay in
      ' the result file.
      RaiseEvent ProgressMessage("(ERROR) at line " & lineReadCount.ToString & ". " & ex.Message)
    Finally

      If Not myStreamWriter Is Nothing Then
        myStreamWriter.Flush()
        myStreamWriter.Close()
      End If
      If Not myStreamReader Is Nothing Then
        myStreamReader.Close()
      End If
    End Try

    If warningCount > 0 Then
      RaiseEvent ProgressMessage(warningCount.ToString & " Warnings")
    End If

    RaiseEvent ProgressMessage("Elapsed Time: " & watch.ElapsedMilliseconds.ToString & " ms")

    RaiseEvent WorkComplete()
  End Sub


  ''' <summary>
  ''' Arguments are positional: work folder, source file, column position, pattern-file flag, two
  ''' cleaning flags and trim size; each CType fails on a value of another type.
  ''' </summary>
  Public Sub SetArguments(ByVal ParamArray arg() As Object) Implements IToolboxTool.SetArguments
    mWSRootPath = CType(arg(0), String)
    mFileToWorkOn = CType(arg(1), String)
    mBTNPos = CType(arg(2), Integer)
    mUsePatternFile = CType(arg(3), Boolean)
    mRemoveNonNumeric = CType(arg(4), Boolean)
    mRemoveFormatting = CType(arg(5), Boolean)
    mTrimSize = CType(arg(6), Integer)
  End Sub
End Class
