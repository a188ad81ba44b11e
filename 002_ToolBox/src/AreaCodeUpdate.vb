Imports System.IO

''' <summary>
''' Appends a quoted phone column whose area code is looked up from the first five digits of the zip
''' code. Where the zip isn't in ZipCode.txt, or the phone hasn't ten digits, the phone keeps its
''' own digits.
''' </summary>
Public Class AreaCodeUpdate
  Implements IToolboxTool

  ''' <summary>
  ''' These are 1-based column numbers of the phone and zip fields, set by SetArguments. A number
  ''' past a record's last column counts a warning and leaves that record out of the result.
  ''' </summary>
  Private mPhoneNumberPos As Integer
  Private mZipCodePos As Integer
  Private mFileToWorkOn As String
  ''' <summary>
  ''' The work space folder is joined to the result name with no separator, so it must end with a
  ''' backslash.
  ''' </summary>
  Private mWSRootPath As String
  Private mRunning As Boolean = False
  ''' <summary>
  ''' CancelWork sets this, and the data pass checks it at the start of each line; the zip table
  ''' load never reads it.
  ''' </summary>
  Private mCancelWork As Boolean = False
  ''' <summary>
  ''' This is the prefix of the result file name, which is how results are found by tool name in the
  ''' work space.
  ''' </summary>
  Private mToolName As String = "AreaCode"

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

  ''' <summary>
  ''' DoWork runs in two phases. First the zip table is loaded into a dictionary, then each record
  ''' of the data file is copied to a new result file with a phone column appended. SetArguments
  ''' must be called before it.
  ''' </summary>
  Public Sub DoWork() Implements IToolboxTool.DoWork
    ' This stays Nothing until the first non-blank record sets it, and every later record must
    ' match it. Because it is local, each run counts its own file's columns.
    Dim columnCount As Integer? = Nothing
    Dim myStreamReader As StreamReader = Nothing
    Dim myStreamWriter As StreamWriter = Nothing
    Dim bytesProcessed As Long = 0
    Dim totalBytes As Long = 0
    Dim areaCodeDictionary As New Dictionary(Of String, String)

    Dim warningCount As Integer = 0
    Dim lineReadCount As Integer = 0
    Dim outputText As String = String.Empty
    Dim outputFile As String = mWSRootPath & mToolName & "_" & StringEx.RandomString(8) & ".txt"

    Dim watch As New Stopwatch
    watch.Start()

    Try

      RaiseEvent ProgressMessage("Loading Zip Codes.")

      ' The zip table is read from the application's startup folder, not from the work space.
      myStreamReader = File.OpenText(Application.StartupPath & "\ZipCode.txt")

      Do While myStreamReader.Peek <> -1

        ' Lines are zip,areacode; only lines with exactly two fields are kept.
        Dim columns() As String = myStreamReader.ReadLine().Split(","c)
        lineReadCount += 1

        If columns.GetLength(0) = 2 Then
          ' A repeated zip makes Add throw, which ends the load at the handler below. A line with
          ' any other field count is skipped without a warning.
          areaCodeDictionary.Add(columns(0), columns(1))
        End If

      Loop

    Catch ex As Exception
      RaiseEvent ProgressMessage("(ERROR) in load zip codes at line " & lineReadCount.ToString & ". " & ex.Message)
      ' This returns before the data file is opened, so neither the elapsed time nor WorkComplete
      ' is raised for this failure.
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
      lineReadCount = 0

      RaiseEvent ProgressMessage("Loading File.")
      Do While myStreamReader.Peek <> -1
        If mCancelWork Then Exit Do
        outputText = myStreamReader.ReadLine()
        ' Two characters are counted for every line end whatever the file uses, so with LF line
        ' ends the percent can pass 100.
        bytesProcessed += outputText.Length + vbCrLf.Length

        outputText = StringEx.StripControlChars(outputText, False)

        ' The line is counted before the blank check, so blank lines still advance the line number
        ' that a malformed message reports.
        lineReadCount += 1
        ' Progress is raised only on every 50th line.
        If lineReadCount Mod 50 = 0 Then
          RaiseEvent ProgressValue((bytesProcessed / totalBytes) * 100)
        End If

        If outputText <> String.Empty Then
          Dim columns() As String = StringEx.SplitQuoted(outputText, ",", """")

          If columnCount IsNot Nothing Then
            If columns.GetLength(0) <> columnCount Then
              RaiseEvent ProgressMessage("File is malformed at line " & lineReadCount.ToString & ", Run FilePad to fix.")
              myStreamWriter.Flush()
              myStreamWriter.Close()
              myStreamReader.Close()
              myStreamWriter = Nothing
              myStreamReader = Nothing
              ' The partial result is deleted, and both streams were set to Nothing so the Finally
              ' block doesn't close them again.
              File.Delete(outputFile)
              Exit Do
            End If
          Else
            columnCount = columns.GetLength(0)
          End If

          ' Positions are 1-based, so a position equal to the column count is the last field,
          ' while a larger one skips the record.
          If mPhoneNumberPos > columns.GetLength(0) Or mZipCodePos > columns.GetLength(0) Then
            warningCount += 1
          Else
            Dim phone As String = StringEx.ReturnNumeric(columns(mPhoneNumberPos - 1))
            Dim zip As String = StringEx.ReturnNumeric(columns(mZipCodePos - 1))

            ' Zip+4 values are looked up by their first five digits.
            If zip.Length > 5 Then zip = zip.Substring(0, 5)
            ' Only a ten-digit phone with a known zip changes: its first three digits are
            ' replaced. For example, with 10001 mapped to 212, 3125550101 becomes 2125550101; a
            ' seven-digit phone keeps its digits.
            If phone.Length = 10 AndAlso areaCodeDictionary.ContainsKey(zip) Then
              phone = areaCodeDictionary.Item(zip) & phone.Substring(3)
            End If

            ' The stripped input line is written as it stands, with the digits-only phone added as
            ' a quoted last column, so the record's own quoting is kept.
            outputText = outputText & ",""" & phone & """"
            myStreamWriter.WriteLine(outputText)
          End If

        End If
      Loop

      watch.Stop()

    Catch ex As Exception
      RaiseEvent ProgressMessage("(ERROR) at line " & lineReadCount.ToString & ". " & ex.Message)
    Finally

      ' This also runs after an error or a cancel, closing whatever output was written; after a
      ' malformed line both streams are already Nothing.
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

    ' WorkComplete is raised after a data-pass error too, since the Try has already ended.
    RaiseEvent WorkComplete()
  End Sub


  ''' <summary>
  ''' arg(0) is the work space folder and arg(1) is the data file to read.
  ''' </summary>
  Public Sub SetArguments(ByVal ParamArray arg() As Object) Implements IToolboxTool.SetArguments
    mWSRootPath = CType(arg(0), String)
    mFileToWorkOn = CType(arg(1), String)
    ' arg(2) and arg(3) are the 1-based phone and zip code columns.
    mPhoneNumberPos = CType(arg(2), Integer)
    mZipCodePos = CType(arg(3), Integer)
  End Sub

End Class
