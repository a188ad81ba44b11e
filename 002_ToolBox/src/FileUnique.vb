' Filters a comma-separated file row by row. It keeps each row whose chosen field, after optional
' cutting and lowercasing, is found by binary search in the sorted filter array. SetArguments must
' run first: it fills every field that DoWork reads and sorts the filter. DoWork streams the
' source once and fixes the expected column count from the first non-empty line. It reports
' progress and messages through the interface events and ends by raising WorkComplete, including
' after caught errors. CancelWork only sets a flag that the read loop checks before each line.
Imports System
Imports System.IO

''' <summary>
''' Copies to a result file only the rows whose chosen field is in the filter list. The field can
''' first be cut to its first or last N characters. Rows are written unchanged.
''' </summary>
Public Class FileUnique
  Implements IToolboxTool

  ''' <summary>
  ''' Kept sorted, because Array.BinarySearch in DoWork gives meaningful results only on an array
  ''' ordered by the same default comparer.
  ''' </summary>
  Private mFilter() As String
  ''' <summary>
  ''' Number of characters kept from the field; 0 or less leaves the field whole.
  ''' </summary>
  Private mFilterLength As Integer
  ''' <summary>
  ''' True keeps the first mFilterLength characters of the field, False keeps the last.
  ''' </summary>
  Private mLeft As Boolean = False
  ''' <summary>
  ''' 1-based position of the field to test.
  ''' </summary>
  Private mFldPos As Integer
  Private mFileToWorkOn As String
  ''' <summary>
  ''' Joined directly to the result file name, so it must end with a path separator.
  ''' </summary>
  Private mWSRootPath As String
  Private mRunning As Boolean = False
  ''' <summary>
  ''' Checked once per line by the read loop in DoWork.
  ''' </summary>
  Private mCancelWork As Boolean = False
  Private mToolName As String = "Unique"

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
    Dim exportCount As Integer = 0
    Dim outputText As String = String.Empty
    ' The result file is named after the tool plus eight random characters, in the work folder.
    Dim outputFile As String = mWSRootPath & mToolName & "_" & StringEx.RandomString(8) & ".txt"

    Dim watch As New Stopwatch
    watch.Start()

    Try
      totalBytes = New FileInfo(mFileToWorkOn).Length
      myStreamReader = File.OpenText(mFileToWorkOn)
      myStreamWriter = File.CreateText(outputFile)
      lineReadCount = 0

      ' BinarySearch below depends on this order.
      Array.Sort(mFilter)

      RaiseEvent ProgressMessage("Loading file.")
      Do While myStreamReader.Peek <> -1
        If mCancelWork Then Exit Do
        outputText = myStreamReader.ReadLine()
        ' Counts characters plus two for a CRLF ending, as an estimate of bytes read. Line endings
        ' of one character or multibyte text make the estimate drift from the file length. The
        ' count is taken before stripping.
        bytesProcessed += outputText.Length + vbCrLf.Length

        outputText = StringEx.StripControlChars(outputText, False)

        lineReadCount += 1
        ' Progress is sent every 50 lines as a percentage; for example, 5,000 of 20,000 bytes
        ' gives 25.
        If lineReadCount Mod 50 = 0 Then
          RaiseEvent ProgressValue((bytesProcessed / totalBytes) * 100)
        End If

        ' Lines that are empty after stripping are skipped. They take no part in the column check
        ' and are never written.
        If outputText <> String.Empty Then
          Dim columns() As String = StringEx.SplitQuoted(outputText, ",", """")

          ' The first non-empty line, header included, sets the expected column count; a later
          ' line with a different count ends the run.
          If columnCount IsNot Nothing Then
            If columns.GetLength(0) <> columnCount Then
              RaiseEvent ProgressMessage("File is malformed at line " & lineReadCount.ToString & ", Run FilePad to fix.")
              myStreamWriter.Flush()
              myStreamWriter.Close()
              myStreamReader.Close()
              ' Setting the streams to Nothing keeps the Finally block from closing them again.
              ' The partial result is then deleted and the loop ends as on a normal finish, so the
              ' export count message still follows.
              myStreamWriter = Nothing
              myStreamReader = Nothing
              File.Delete(outputFile)
              Exit Do
            End If
          Else
            columnCount = columns.GetLength(0)
          End If

          ' Every row reaching this test has the same column count, so it passes for every row or
          ' fails for every row, each failure counting as a warning.
          If mFldPos <= columns.GetLength(0) Then
            Dim fld As String = columns(mFldPos - 1)

            ' With mFilterLength 3 and field "ABC123", left cutting gives "ABC" and right cutting
            ' gives "123"; fields of three characters or fewer stay as they are.
            If mFilterLength > 0 Then
              If mLeft Then
                If fld.Length > mFilterLength Then
                  fld = fld.Substring(0, mFilterLength)
                End If
              Else
                If fld.Length > mFilterLength Then
                  fld = fld.Substring(fld.Length - mFilterLength)
                End If
              End If
            End If

            ' The field is lowercased before the search, so only filter entries stored in
            ' lowercase can match; BinarySearch returns a negative number when the value is
            ' absent.
            If Array.BinarySearch(mFilter, fld.ToLower()) > -1 Then
              ' Writes the row as it is after control-character stripping, not the raw line.
              myStreamWriter.WriteLine(outputText)
              exportCount += 1
            End If
          Else
            warningCount += 1
          End If
        End If

      Loop

      watch.Stop()
      RaiseEvent ProgressMessage(exportCount.ToString & " Records Exported.")

    Catch ex As Exception
      ' Errors such as a missing file or a field position below 1 are reported with the number of
      ' lines read so far, and rows already written stay in the result file.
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
  ''' Arguments are positional: work folder, source file, field position, cut length, left flag,
  ''' filter array; each CType fails on a value of another type.
  ''' </summary>
  Public Sub SetArguments(ByVal ParamArray arg() As Object) Implements IToolboxTool.SetArguments
    mWSRootPath = CType(arg(0), String)
    mFileToWorkOn = CType(arg(1), String)
    mFldPos = CType(arg(2), Integer)
    mFilterLength = CType(arg(3), Integer)
    mLeft = CType(arg(4), Boolean)
    mFilter = CType(arg(5), String())

    ' Sorts the caller's array in place, so the array passed in is reordered as well.
    Array.Sort(mFilter)
  End Sub


End Class
