' Adds a time zone to each row of a comma-separated file by looking up the first three digits of a
' phone field in a table loaded from Zones.txt. DoWork runs two stages in order. It loads
' Zones.txt into a dictionary in its own Try block and returns early if that fails. It then
' streams the source once with a column-count check, progress events and stream cleanup, and ends
' by raising WorkComplete. SetArguments must run first to set the folder, source file and phone
' column.
Imports System.IO
Imports System.Timers

''' <summary>
''' Appends a quoted time-zone column and writes each row to a result file. The zone is looked up
''' from the first three digits of a ten-digit phone number.
''' </summary>
Public Class ZoneUpdate
  Implements IToolboxTool

  ''' <summary>
  ''' 1-based position of the phone column.
  ''' </summary>
  Private mPhoneNumberPos As Integer
  Private mFileToWorkOn As String
  ''' <summary>
  ''' Joined directly to the result file name, so it must end with a path separator.
  ''' </summary>
  Private mWSRootPath As String
  Private mRunning As Boolean = False
  Private mCancelWork As Boolean = False
  Private mToolName As String = "TimeZone"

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
    ' Keys are the first field of each Zones.txt line, matched exactly as written, with no
    ' trimming.
    Dim zoneDictionary As New Dictionary(Of String, String)

    Dim warningCount As Integer = 0
    Dim lineReadCount As Integer = 0
    Dim outputText As String = String.Empty
    Dim outputFile As String = mWSRootPath & mToolName & "_" & StringEx.RandomString(8) & ".txt"

    Dim watch As New Stopwatch
    watch.Start()

    Try

      RaiseEvent ProgressMessage("Loading Zip Codes.")

      ' Read from the program's startup folder.
      myStreamReader = File.OpenText(Application.StartupPath & "\Zones.txt")

      Do While myStreamReader.Peek <> -1

        ' Split on plain commas with no quote handling; lines that do not give exactly two fields
        ' are skipped without a message.
        Dim columns() As String = myStreamReader.ReadLine().Split(","c)
        lineReadCount += 1

        If columns.GetLength(0) = 2 Then
          ' Add throws on a repeated key, so a duplicate first field in Zones.txt stops the load
          ' at that line.
          zoneDictionary.Add(columns(0), columns(1))
        End If

      Loop

    Catch ex As Exception
      ' On any load failure DoWork reports the error and returns before the source is opened, so
      ' no result file is created.
      RaiseEvent ProgressMessage("(ERROR) in load zones at line " & lineReadCount.ToString & ". " & ex.Message)
      Exit Sub
    Finally
      If Not myStreamReader Is Nothing Then
        myStreamReader.Close()
      End If
    End Try

    Try

      totalBytes = New FileInfo(mFileToWorkOn).Length
      myStreamReader = File.OpenText(mFileToWorkOn)
      myStreamWriter = File.CreateText(outputFile)
      ' Reset so that line numbers in later messages count source lines from 1.
      lineReadCount = 0

      RaiseEvent ProgressMessage("Loading File.")
      Do While myStreamReader.Peek <> -1
        If mCancelWork Then Exit Do
        outputText = myStreamReader.ReadLine()
        ' An estimate that counts characters plus two for a CRLF ending, taken before stripping.
        bytesProcessed += outputText.Length + vbCrLf.Length

        outputText = StringEx.StripControlChars(outputText, False)

        lineReadCount += 1
        ' Progress is sent every 50 lines as a percentage of the estimated bytes.
        If lineReadCount Mod 50 = 0 Then
          RaiseEvent ProgressValue((bytesProcessed / totalBytes) * 100)
        End If

        ' Lines that are empty after stripping are skipped and not written.
        If outputText <> String.Empty Then
          Dim columns() As String = StringEx.SplitQuoted(outputText, ",", """")

          ' The first non-empty line sets the expected column count; a different count later
          ' deletes the result and ends the run.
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

          ' Rows too short for the phone column are counted as warnings and not written.
          If mPhoneNumberPos > columns.GetLength(0) Then
            warningCount += 1
          Else
            ' The ReturnNumeric result must have exactly 10 characters: "2125550100" gives key
            ' "212", while an 11-character value falls to "Unknown".
            Dim phone As String = StringEx.ReturnNumeric(columns(mPhoneNumberPos - 1))
            Dim areaCode As String = String.Empty
            Dim zone As String = "Unknown"

            If phone.Length = 10 Then
              areaCode = phone.Substring(0, 3)

              ' Area codes missing from the table also leave "Unknown".
              If zoneDictionary.ContainsKey(areaCode) Then
                zone = zoneDictionary.Item(areaCode)
              End If
            End If

            ' The header row gets this field too, normally as "Unknown".
            outputText = outputText & ",""" & zone & """"
            myStreamWriter.WriteLine(outputText)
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
  ''' Arguments are positional: work folder, source file, phone column position; each CType fails on
  ''' a value of another type.
  ''' </summary>
  Public Sub SetArguments(ByVal ParamArray arg() As Object) Implements IToolboxTool.SetArguments
    mWSRootPath = CType(arg(0), String)
    mFileToWorkOn = CType(arg(1), String)
    mPhoneNumberPos = CType(arg(2), Integer)
  End Sub

End Class
