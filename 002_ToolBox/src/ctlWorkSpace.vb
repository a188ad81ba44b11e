' Provides one numbered work-space panel that owns a folder on disk, lists the files in it and
' runs a chosen file tool against them on a background thread. The constructor builds the folder
' path, creates the folder and fills the list; Open picks a source file, and Close deletes the
' folder's files. Do reads ToolType, lets a per-tool helper collect arguments through a dialog,
' and starts the tool's DoWork on a new thread. The tool reports back through events that update
' the progress bar, the log and the file list. Log lines leave the control only through the
' Message event, and clicks leave it through SelectedWorkSpace.
Imports System.IO
Imports System.Text

Public Class ctlWorkSpace

#Region " Private Members "
    ' File opened in the work space.
    Private mWsFI As FileInfo
    ' Number of the work space.
    Private mWsNumber As Integer
    ' State flag
    Private mWsOpen As Boolean
    ' Path to work space root.
    Private mWSRootPath As String
    ' Instance of the tool that needs to run in this work space
    Private mTool As IToolboxTool
    ' What tool to run.
    Private mToolType As ToolBoxTool
#End Region

#Region " Instance of conrol"

    ''' <summary>
    ''' The idx value names both the header and the folder, so index 3 shows "Work Space - 03" and
    ''' uses a folder ending in "\WorkSpaces\3\".
    ''' </summary>
    Sub New(ByVal idx As Integer)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Sets the work space number.
        mWsNumber = idx
        Me.lblHeader.Text = "Work Space - " & mWsNumber.ToString("0#")
        ' With no saved setting, the folder sits under the executable's folder. A saved WSPath is
        ' joined directly to "WorkSpaces\", so it must end with a path separator to give a valid
        ' path.
        If My.Settings.WSPath = String.Empty Then
            mWSRootPath = Application.StartupPath & "\WorkSpaces\" & idx.ToString & "\"
        Else
            mWSRootPath = My.Settings.WSPath & "WorkSpaces\" & idx.ToString & "\"
        End If
        ' The folder has to exist before LoadFiles and GetWSSize run, because Directory.GetFiles
        ' throws on a missing directory. Any failure here is passed on to the caller, and no
        ' control is built.
        Try
            'create the local work space directory if needed
            If Not Directory.Exists(mWSRootPath) Then Directory.CreateDirectory(mWSRootPath)
        Catch ex As Exception
            Throw ex
        End Try
        ' find out if there is files in work space
        LoadFiles()
        ' Display file size of all files in work space.
        Me.lblWSSize.Text = "WS Size (" & Me.FormatSize(Me.GetWSSize) & ")"
    End Sub

#End Region

#Region " Events "

    ''' <summary>
    ''' Raised with this panel's number whenever the panel, its labels, its progress bar or its list
    ''' is clicked, or when SelectWS is called, so the parent can make it the active work space.
    ''' </summary>
    Public Event SelectedWorkSpace(ByVal wsNumber As Integer)
    ''' <summary>
    ''' Each argument is an already formatted LogItem string tagged with this work space's number.
    ''' The parent gets log lines only through this event.
    ''' </summary>
    Public Event Message(ByVal msg As String)

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Reads only property.
    ''' </summary>
    ''' <value>Work Space Number.</value>
    ''' <returns>interger</returns>
    Public ReadOnly Property WSNumber() As Integer
        Get
            Return mWsNumber
        End Get
    End Property

    ''' <summary>
    ''' Work space open property.
    ''' </summary>
    Public ReadOnly Property WSOpen() As Boolean
        Get
            Return mWsOpen
        End Get
    End Property

    ''' <summary>
    ''' Rooth path to work space.
    ''' </summary>
    Public ReadOnly Property WSRootPath() As String
        Get
            Return mWSRootPath
        End Get
    End Property

    ''' <summary>
    ''' Get array of slected files.
    ''' </summary>
    Public ReadOnly Property SelectedItems() As String()
        Get
            ' The property returns Nothing rather than an empty array when nothing is selected, so
            ' callers must test for Nothing.
            Dim ret() As String = Nothing
            If Me.lv1.SelectedItems.Count > 0 Then
                ReDim ret(Me.lv1.SelectedItems.Count - 1)
                For X = 0 To Me.lv1.SelectedItems.Count - 1
                    ' Sub-item 2 is the full path that LoadFiles stores, not the displayed file
                    ' name.
                    ret(X) = Me.lv1.SelectedItems(X).SubItems.Item(2).Text
                Next
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Get and set the tool type.
    ''' </summary>
    Public Property ToolType() As ToolBoxTool
        Get
            Return mToolType
        End Get
        Set(ByVal value As ToolBoxTool)
            mToolType = value
        End Set
    End Property

    ''' <summary>
    ''' Open a new work space.
    ''' </summary>
    ''' <remarks>Lets the user pick the file to work on and logs its details.</remarks>
    Public Sub Open()
        ' Calling Open on a work space that is already open throws, and the flag stays set until
        ' Close clears it.
        If mWsOpen = True Then Throw New Exception("Work space is already open.")
        Dim fd As OpenFileDialog = New OpenFileDialog()
        fd.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        fd.Filter = "txt files (*.txt)|*.txt|All files (*.*)|*.*"
        fd.FilterIndex = 1
        fd.RestoreDirectory = True
        ' Cancelling the dialog leaves mWsFI and mWsOpen unchanged. The flag is set only after a
        ' file is chosen and logged.
        If fd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Copy filename to a file info object.
            mWsFI = New FileInfo(fd.FileName)
            ' Display message in log.
            RaiseEvent Message(New LogItem(mWsNumber, "WS Open.").ToString)
            RaiseEvent Message(New LogItem(mWsNumber, "Working on file: " & mWsFI.FullName).ToString)
            ' The log label says "Created", but the value logged is the file's last write time.
            RaiseEvent Message(New LogItem(mWsNumber, "Created: " & mWsFI.LastWriteTime.ToString).ToString)
            RaiseEvent Message(New LogItem(mWsNumber, "Size: " & Me.FormatSize(mWsFI.Length)).ToString)
            ' Display file size of all files in work space.
            Me.lblWSSize.Text = "WS Size (" & Me.FormatSize(Me.GetWSSize) & ")"
            mWsOpen = True
        End If
    End Sub

    ''' <summary>
    ''' Close the working space and erase all files. This can not be undone.
    ''' </summary>
    Public Sub Close()
        ' The default button is No, so pressing Enter on the prompt keeps the files.
        If MessageBox.Show("Close Work Space?", "ToolBox", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            ' Erase files 
            Dim files As String() = Directory.GetFiles(mWSRootPath)
            For Each f As String In files
                ' Each deletion is tried on its own, so a locked file is logged and the loop goes
                ' on to the remaining files.
                Try
                    File.Delete(f)
                Catch ex As Exception
                    RaiseEvent Message(New LogItem(mWsNumber, ex.Message).ToString)
                End Try
            Next
            ' Update Files that are there.
            LoadFiles()
            ' Display file size of all files in work space.
            Me.lblWSSize.Text = "WS Size (" & Me.FormatSize(Me.GetWSSize) & ")"
            ' Get rid of tips
            Me.ToolTip1.RemoveAll()
            ' Set the state flag
            mWsOpen = False
            RaiseEvent Message(New LogItem(mWsNumber, "Work space erased.").ToString)
        End If
    End Sub

    ''' <summary>
    ''' Display UI to get tool properties.
    ''' </summary>
    ''' <remarks>Open requisted UI to get properites and arguments to start work.</remarks>
    Public Sub [Do]()
        Dim runTool As Boolean = False
        ' A tool type with no matching case leaves runTool False, so nothing starts. Each helper
        ' both decides whether to run and assigns mTool.
        Select Case mToolType
            Case ToolBoxTool.FileACUpdate
                runTool = Me.DoAreaCodeUpdate()
            Case ToolBoxTool.FileSplit
                runTool = Me.DoFileSplit()
            Case ToolBoxTool.FileDupCheck
                runTool = Me.DoDupCheck()
            Case ToolBoxTool.FileFindReplace
                runTool = Me.FindReplace()
            Case ToolBoxTool.FileJoin
                runTool = Me.FileJoin()
            Case ToolBoxTool.FileLayout
                runTool = Me.FileLayout()
            Case ToolBoxTool.FilePad
                runTool = Me.FilePad()
            Case ToolBoxTool.FileMod10
                runTool = Me.Mod10Check()
            Case ToolBoxTool.FileNumberCleaner
                runTool = Me.NumberCleaner()
            Case ToolBoxTool.FileUnique
                runTool = Me.FileUnique()
            Case ToolBoxTool.FileZoneUpdate
                runTool = Me.ZoneUpdate()
            Case ToolBoxTool.FileUnixWindows
                runTool = Me.UnixToWindows()
            Case ToolBoxTool.FileSort
                runTool = Me.FileSort()
            Case ToolBoxTool.FilePurge
                runTool = Me.FilePurge()
        End Select
        ' The handlers are attached before the thread starts so that no progress or completion
        ' event is missed. onWorkComplete detaches them again, so the next run's tool is not wired
        ' twice.
        If runTool Then
            ' Assign events to tool.
            AddHandler mTool.ProgressValue, AddressOf onProgress
            AddHandler mTool.ProgressMessage, AddressOf onMessageReceived
            AddHandler mTool.WorkComplete, AddressOf onWorkComplete
            ' DoWork runs on a separate thread, so the tool's events arrive on that thread, not
            ' the UI thread.
            Dim t As New Threading.Thread(AddressOf mTool.DoWork)
            t.Start()
        End If
    End Sub

    ''' <summary>
    ''' Lets the parent select this work space in code, with the same effect as a click.
    ''' </summary>
    Public Sub SelectWS()
        RaiseEvent SelectedWorkSpace(mWsNumber)
    End Sub

    ''' <summary>
    ''' Call this after other code changes files in the root folder, so the list and the size label
    ''' match the disk.
    ''' </summary>
    Public Sub RefreshFileView()
        ' Update Files that are there.
        LoadFiles()
        ' Display file size of all files in work space.
        Me.lblWSSize.Text = "WS Size (" & Me.FormatSize(Me.GetWSSize) & ")"
    End Sub

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Call back from tool if it needs to log a msg.
    ''' </summary>
    Private Sub onMessageReceived(ByVal msg As String)
        ' This handler does not use Invoke, so Message is raised on whichever thread the tool
        ' raises ProgressMessage from.
        RaiseEvent Message(New LogItem(Me.WSNumber, msg).ToString)
    End Sub

    ''' <summary>
    ''' Update the progress bar.
    ''' </summary>
    Private Sub onProgress(ByVal value As Single)
        ' Invoke waits until the UI thread has set the bar, so the tool thread pauses for each
        ' progress report.
        Me.Invoke(New ProgressDelegate(AddressOf Progress_UpdateUI), value)
    End Sub

    ''' <summary>
    ''' Detach events from tool.
    ''' </summary>
    Private Sub onWorkComplete()
        ' Detach events from tool.
        RemoveHandler mTool.ProgressMessage, AddressOf onMessageReceived
        ' The handlers are removed here, inside the completion callback, so a later Do that
        ' assigns a new mTool starts with no handlers left over from this run.
        RemoveHandler mTool.ProgressValue, AddressOf onProgress
        RemoveHandler mTool.WorkComplete, AddressOf onWorkComplete
        ' Message log
        RaiseEvent Message(New LogItem(Me.WSNumber, "Operation Complete.").ToString)
        ' Update UI after work complete.
        Me.Invoke(New MethodDelegate(AddressOf WorkComplete_UpdateUI))
    End Sub

    ''' <summary>
    ''' When clicked tell my parent to make me active workspace.
    ''' </summary>
    Private Sub onWSClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblHeader.Click, Me.Click, lblWSSize.Click, pgBar1.Click
        RaiseEvent SelectedWorkSpace(mWsNumber)
    End Sub

    ''' <summary>
    ''' When cliked in list box change work space.
    ''' </summary>
    Private Sub lv1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lv1.MouseDown
        RaiseEvent SelectedWorkSpace(mWsNumber)
    End Sub


#Region " UI "
    ''' <summary>
    ''' Member delegate fro work complete method.
    ''' </summary>
    Private Delegate Sub MethodDelegate()
    ''' <summary>
    ''' Member delegate for progress bar udpates
    ''' </summary>
    ''' <param name="value">Value for progress bar</param>
    Private Delegate Sub ProgressDelegate(ByVal value As Single)

    ''' <summary>
    ''' Runs on the UI thread through the Invoke in onProgress. The value is used as a percentage.
    ''' </summary>
    Private Sub Progress_UpdateUI(ByVal value As Single)
        ' The bar keeps the default range of 0 to 100; a value past it shows a full bar. CInt
        ' rounds to nearest, so 49.5 becomes 50.
        Me.pgBar1.Value = Math.Min(CInt(value), Me.pgBar1.Maximum)
    End Sub

    Private Sub WorkComplete_UpdateUI()
        ' LoadFiles runs again here so the list shows whatever files are now in the root folder
        ' once the tool is done.
        Me.LoadFiles()
        ' Display file size of all files in work space.
        Me.lblWSSize.Text = "WS Size (" & Me.FormatSize(Me.GetWSSize) & ")"
        ' Reset progress bar.
        Me.pgBar1.Value = 0
    End Sub
#End Region

#Region " Helper Methods "

    ''' <summary>
    ''' Units step at 1024. For example, 1023 gives "1,023 Bytes", 1536 gives "1.50 KB" and 1048576
    ''' gives "1.00 MB". The separators follow the current culture.
    ''' </summary>
    Private Function FormatSize(ByVal SizeInBytes As Double) As String
        If SizeInBytes < 1024 Then
            Return String.Format("{0:N0} Bytes", SizeInBytes)
        End If
        ' 1048576 is 1024 × 1024, the first size shown in MB.
        If SizeInBytes < 1048576 Then
            Return String.Format("{0:N2} KB", SizeInBytes / 1024)
        End If
        Return String.Format("{0:N2} MB", SizeInBytes / 1048576)
    End Function

    ''' <summary>
    ''' Adds the lengths of the files directly in the root folder. An empty folder gives 0, which
    ''' shows as "0 Bytes".
    ''' </summary>
    Private Function GetWSSize() As Double
        Dim ret As Double = 0
        Dim files As String() = Directory.GetFiles(Me.mWSRootPath)
        For Each f As String In files
            ret += New FileInfo(f).Length
        Next
        Return ret
    End Function

    ''' <summary>
    ''' Each call rebuilds the whole list, so it can run after any change on disk. The list shows
    ''' the oldest file first, numbered from 01.
    ''' </summary>
    Private Sub LoadFiles()
        ' load files in application work space
        Dim files As String() = Directory.GetFiles(mWSRootPath)
        Me.lv1.Items.Clear()
        ' An empty folder leaves the list cleared. The Do helpers then fall back to the file
        ' chosen in Open.
        If files.GetLength(0) > 0 Then
            ' Sort files by date created
            Dim cr(files.GetUpperBound(0)) As DateTime
            Dim f(files.GetUpperBound(0)) As FileInfo
            For X As Integer = 0 To files.GetUpperBound(0)
                ' Sort list by date added
                f(X) = New FileInfo(files(X))
                cr(X) = f(X).CreationTime
            Next
            ' Now set it for draw
            Array.Sort(cr, f)
            Dim ft As String
            For X As Integer = 0 To files.GetUpperBound(0)
                ' The text before the first underscore becomes the Tool column. For
                ' "Sort_list.txt" the column shows "Sort"; a name with no underscore shows whole.
                ft = f(X).Name.Split("_"c)(0)
                Dim items(2) As String
                ' The row number "0#" gives at least two digits, so the first row is "01" and the
                ' hundredth is "100". FilePurge reads this text back as a file id.
                items(0) = (X + 1).ToString("0#")
                items(1) = ft
                ' The full path kept in column 2 is what SelectedItems and every Do helper pass to
                ' the tools.
                items(2) = f(X).FullName
                Dim it As New ListViewItem(items)
                it.ToolTipText = f(X).Name
                Me.lv1.Items.Add(it)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Every helper picks its input file the same way. An empty list means the file chosen in Open;
    ''' otherwise the first selected row is used, and a missing selection stops with a message.
    ''' </summary>
    Private Function DoFileSplit() As Boolean
        Dim ret As Boolean = False
        Dim fn As String = String.Empty
        Dim dlg As frmSplitFile = New frmSplitFile()
        If lv1.Items.Count = 0 Then
            fn = mWsFI.FullName
        Else
            If lv1.SelectedItems.Count = 0 Then
                MessageBox.Show("Select a file to perform this operation on from a work space.", "WELDAZO Toolbox", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Return Nothing in a Boolean function gives False, so Do starts no tool. The
                ' other helpers use it the same way.
                Return Nothing
            End If
            fn = lv1.SelectedItems.Item(0).SubItems(2).Text
        End If
        If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            mTool = New SplitFile()
            ' CInt throws on empty or non-numeric text in the dialog box, and that exception goes
            ' on to the caller of Do.
            mTool.SetArguments(mWSRootPath, fn, CInt(dlg.txtValue.Text))
            ret = True
        End If
        Return ret
    End Function

    Private Function DoAreaCodeUpdate() As Boolean
        Dim ret As Boolean = False
        Dim fn As String = String.Empty
        Dim dlg As frmAreaCodeUpdate = New frmAreaCodeUpdate()
        If lv1.Items.Count = 0 Then
            fn = mWsFI.FullName
        Else
            If lv1.SelectedItems.Count = 0 Then
                MessageBox.Show("Select a file to perform this operation on from a work space.", "WELDAZO Toolbox", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return Nothing
            End If
            fn = lv1.SelectedItems.Item(0).SubItems(2).Text
        End If
        ' The sample text is loaded before the dialog opens, so the user can see the field layout
        ' while entering positions.
        dlg.txtFileSample.Text = StringEx.Get_FileSample(fn)
        If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Dim ph As Integer = CInt(dlg.txtPhoneNumberPostition.Text)
            Dim zp As Integer = CInt(dlg.txtZipcodePosition.Text)
            ' Only zero is rejected. Any other whole number, including a negative one, is passed
            ' to the tool.
            If ph = 0 Then
                MessageBox.Show("The field position for the phone number field must be greater then zero.", "WELDAZO Toolbox", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return Nothing
            End If
            If zp = 0 Then
                MessageBox.Show("The field position for the zip code field must be greater then zero.", "WELDAZO Toolbox", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return Nothing
            End If
            mTool = New AreaCodeUpdate()
            mTool.SetArguments(mWSRootPath, fn, ph, zp)
            ret = True
        End If
        Return ret
    End Function

    Private Function DoDupCheck() As Boolean
        Dim ret As Boolean = False
        Dim fn As String = String.Empty
        Dim dlg As frmDuplicateCheck = New frmDuplicateCheck()
        If lv1.Items.Count = 0 Then
            ' Unlike the other helpers, this one checks mWsFI, so with no opened file and an empty
            ' list fn stays an empty string.
            If mWsFI IsNot Nothing Then fn = mWsFI.FullName
        Else
            If lv1.SelectedItems.Count = 0 Then
                MessageBox.Show("Select a file to perform this operation on from a work space.", "WELDAZO Toolbox", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return Nothing
            End If
            fn = lv1.SelectedItems.Item(0).SubItems(2).Text
        End If
        ' File sample
        dlg.txtFileSample.Text = StringEx.Get_FileSample(fn)
        If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            mTool = New DupCheck()
            mTool.SetArguments(mWSRootPath, fn, CInt(dlg.txtValue.Text))
            ret = True
        End If
        Return ret
    End Function

    Private Function FindReplace() As Boolean
        Dim ret As Boolean = False
        Dim fn As String = String.Empty
        Dim dlg As frmFindReplace = New frmFindReplace()
        If lv1.Items.Count = 0 Then
            fn = mWsFI.FullName
        Else
            If lv1.SelectedItems.Count = 0 Then
                MessageBox.Show("Select a file to perform this operation on from a work space.", "WELDAZO Toolbox", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return Nothing
            End If
            fn = lv1.SelectedItems.Item(0).SubItems(2).Text
        End If
        ' The sample is built here rather than by StringEx. The line counter goes up before the
        ' check, so at most 10 lines are read, and fewer if the file ends first.
        Dim sr As StreamReader = File.OpenText(fn)
        Dim l As Integer = 0
        Dim sb As New StringBuilder
        While sr.Peek <> -1
            l += 1
            If l > 10 Then Exit While
            sb.AppendLine(sr.ReadLine)
        End While
        sr.Close()
        dlg.txtFileSample.Text = sb.ToString
        If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            mTool = New FindReplace()
            mTool.SetArguments(mWSRootPath, fn, dlg.txtValue1.Text, dlg.txtValue2.Text)
            ret = True
        End If
        Return ret
    End Function

    Private Function FileJoin() As Boolean
        Dim files As New List(Of String)
        Dim dlg As frmFileJoin = New frmFileJoin()
        ' A join needs at least two selected rows, even when the list is empty, so the file chosen
        ' in Open is never used here.
        If lv1.SelectedItems.Count < 2 Then
            MessageBox.Show("Select file(s) to perform this operation on from a work space.", "WELDAZO Toolbox", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return Nothing
        Else
            ' Files are added in the order of the selected collection, which follows list order.
            ' That order is oldest created first, as set by LoadFiles.
            For Each i As ListViewItem In lv1.SelectedItems
                files.Add(i.SubItems(2).Text)
            Next
        End If
        mTool = New FileJoin()
        mTool.SetArguments(mWSRootPath, files.ToArray)
        Return True
    End Function

    Private Function FileLayout() As Boolean
        Dim ret As Boolean = False
        Dim fn As String = String.Empty
        If lv1.Items.Count = 0 Then
            fn = mWsFI.FullName
        Else
            If lv1.SelectedItems.Count = 0 Then
                MessageBox.Show("Select a file to perform this operation on from a work space.", "WELDAZO Toolbox", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return Nothing
            End If
            fn = lv1.SelectedItems.Item(0).SubItems(2).Text
        End If
        ' The message is logged before the dialog is built, because the dialog receives the file
        ' name when it is constructed.
        RaiseEvent Message(New LogItem(Me.WSNumber, "Getting field count, please wait.").ToString)
        Dim dlg As frmFileLayout = New frmFileLayout(fn)
        dlg.txtFileSample.Text = StringEx.Get_FileSample(fn)
        If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            mTool = New FileLayout()
            mTool.SetArguments(mWSRootPath, fn, dlg.FieldCount, dlg.ExportOrder)
            ret = True
        End If
        Return ret
    End Function

    ''' <summary>
    ''' The tool takes no options, so it runs without a dialog as soon as a file is chosen.
    ''' </summary>
    Private Function FilePad() As Boolean
        Dim fn As String = String.Empty
        If lv1.Items.Count = 0 Then
            fn = mWsFI.FullName
        Else
            If lv1.SelectedItems.Count = 0 Then
                MessageBox.Show("Select a file to perform this operation on from a work space.", "WELDAZO Toolbox", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return Nothing
            End If
            fn = lv1.SelectedItems.Item(0).SubItems(2).Text
        End If
        mTool = New FilePad()
        mTool.SetArguments(mWSRootPath, fn)
        Return True
    End Function

    Private Function Mod10Check() As Boolean
        Dim fn As String = String.Empty
        Dim dlg As frmMod10Check = New frmMod10Check()
        If lv1.Items.Count = 0 Then
            fn = mWsFI.FullName
        Else
            If lv1.SelectedItems.Count = 0 Then
                MessageBox.Show("Select a file to perform this operation on from a work space.", "WELDAZO Toolbox", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return Nothing
            End If
            fn = lv1.SelectedItems.Item(0).SubItems(2).Text
        End If
        dlg.txtFileSample.Text = StringEx.Get_FileSample(fn)
        ' When the dialog is cancelled the function reaches its end without a Return, so it gives
        ' the default False.
        If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            mTool = New Mod10Check()
            mTool.SetArguments(mWSRootPath, fn, CInt(dlg.txtValue.Text))
            Return True
        End If
    End Function

    Private Function NumberCleaner() As Boolean
        Dim fn As String = String.Empty
        Dim dlg As frmNumberCleaner = New frmNumberCleaner()
        If lv1.Items.Count = 0 Then
            fn = mWsFI.FullName
        Else
            If lv1.SelectedItems.Count = 0 Then
                MessageBox.Show("Select a file to perform this operation on from a work space.", "WELDAZO Toolbox", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return Nothing
            End If
            fn = lv1.SelectedItems.Item(0).SubItems(2).Text
        End If
        dlg.txtFileSample.Text = StringEx.Get_FileSample(fn)
        If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            mTool = New NumberCleaner()
            ' The two CInt calls read separate text boxes. The three check boxes are passed in the
            ' order pattern file, non-numeric removal, formatting removal.
            mTool.SetArguments(mWSRootPath, fn, CInt(dlg.txtValue.Text), dlg.chkUsePatternFile.Checked, dlg.chkRemoveNonNumeric.Checked, dlg.chkRemoveFormatting.Checked, CInt(dlg.txtTrimSize.Text))
            Return True
        End If
    End Function

    Private Function FilePurge() As Boolean
        Dim ret As Boolean = False
        Dim fn1 As String = String.Empty
        Dim fn2 As String = String.Empty
        Dim id1 As Integer, id2 As Integer
        Dim dlg As frmPurge = New frmPurge()
        ' With an empty list, only fn1 is filled. fn2 stays empty, and both ids stay 0.
        If lv1.Items.Count = 0 Then
            fn1 = mWsFI.FullName
        Else
            If lv1.SelectedItems.Count < 2 Then
                MessageBox.Show("Select two files to perform this operation on from a work space.", "WELDAZO Toolbox", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return Nothing
            Else
                If lv1.SelectedItems.Count > 1 Then
                    ' The ids are the row numbers from column 0, so "01" becomes 1. The first
                    ' selected row in list order becomes file 1.
                    id1 = CInt(lv1.SelectedItems.Item(0).Text)
                    id2 = CInt(lv1.SelectedItems.Item(1).Text)
                    fn1 = lv1.SelectedItems.Item(0).SubItems(2).Text
                    fn2 = lv1.SelectedItems.Item(1).SubItems(2).Text
                End If
            End If
        End If
        dlg.txtFileSample1.Text = StringEx.Get_FileSample(fn1)
        dlg.txtFileSample2.Text = StringEx.Get_FileSample(fn2)
        dlg.lblSample1.Text = "File Sample for Id(" & id1.ToString & ")"
        dlg.lblSample2.Text = "File Sample for Id(" & id2.ToString & ")"
        dlg.lblPos1.Text = "File Id(" & id1.ToString & ")"
        dlg.lblPos2.Text = "File Id(" & id2.ToString & ")"
        ' The combo holds the two ids as text and starts on the first, so by default the purge id
        ' is the first file's id.
        dlg.cboPurgeID.Items.AddRange(New String() {id1.ToString, id2.ToString})
        dlg.cboPurgeID.SelectedIndex = 0
        If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            mTool = New FilePurge()
            ' The chosen combo item is passed to CInt, which turns the id text back into an
            ' integer.
            mTool.SetArguments(mWSRootPath, fn1, fn2, id1, id2, CInt(dlg.txtPos1.Text), CInt(dlg.txtPos2.Text), CInt(dlg.cboPurgeID.SelectedItem))
            ret = True
        End If
        Return ret
    End Function

    Private Function FileUnique() As Boolean
        Dim ret As Boolean = False
        Dim fn As String = String.Empty
        If lv1.Items.Count = 0 Then
            fn = mWsFI.FullName
        Else
            If lv1.SelectedItems.Count = 0 Then
                MessageBox.Show("Select a file to perform this operation on from a work space.", "WELDAZO Toolbox", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return Nothing
            End If
            fn = lv1.SelectedItems.Item(0).SubItems(2).Text
        End If
        Dim dlg As frmUnique = New frmUnique(fn)
        dlg.txtFileSample.Text = StringEx.Get_FileSample(fn)
        If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            mTool = New FileUnique()
            ' The values from the dialog's second list box are lowercased before they reach the
            ' tool.
            Dim items As New List(Of String)
            For Each i As String In dlg.ListBox2.Items
                items.Add(i.ToLower)
            Next
            ' When the list is empty the function returns False, even though mTool has already
            ' been replaced. Do only attaches and starts a tool when True is returned.
            If items.Count > 0 Then
                mTool.SetArguments(mWSRootPath, fn, CInt(dlg.txtValue.Text), CInt(dlg.txtLength.Text), dlg.rbtLeft.Checked, items.ToArray)
                ret = True
            End If
            ' This Return sits inside the If, so a cancelled dialog falls through to the default
            ' False.
            Return ret
        End If
    End Function

    Private Function FileSort() As Boolean
        Dim ret As Boolean = False
        Dim fn As String = String.Empty
        Dim dlg As frmFileSort = New frmFileSort()
        If lv1.Items.Count = 0 Then
            fn = mWsFI.FullName
        Else
            If lv1.SelectedItems.Count = 0 Then
                MessageBox.Show("Select a file to perform this operation on from a work space.", "WELDAZO Toolbox", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return Nothing
            End If
            fn = lv1.SelectedItems.Item(0).SubItems(2).Text
        End If
        dlg.txtFileSample.Text = StringEx.Get_FileSample(fn)
        If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            mTool = New FileSort()
            ' SelectedIndex is passed as it stands, so it is -1 when nothing is chosen in the
            ' combo.
            mTool.SetArguments(mWSRootPath, fn, CInt(dlg.txtValue.Text), dlg.ComboBox1.SelectedIndex)
            ret = True
        End If
        Return ret
    End Function

    Private Function ZoneUpdate() As Boolean
        Dim ret As Boolean = False
        Dim fn As String = String.Empty
        Dim dlg As frmZoneUpdate = New frmZoneUpdate()
        If lv1.Items.Count = 0 Then
            fn = mWsFI.FullName
        Else
            If lv1.SelectedItems.Count = 0 Then
                MessageBox.Show("Select a file to perform this operation on from a work space.", "WELDAZO Toolbox", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return Nothing
            End If
            fn = lv1.SelectedItems.Item(0).SubItems(2).Text
        End If
        dlg.txtFileSample.Text = StringEx.Get_FileSample(fn)
        If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Dim ph As Integer = CInt(dlg.txtPhoneNumberPostition.Text)
            ' As in DoAreaCodeUpdate, only a zero position is refused before the tool is built.
            If ph = 0 Then
                MessageBox.Show("The field position for the phone number field must be greater then zero.", "WELDAZO Toolbox", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return Nothing
            End If
            mTool = New ZoneUpdate()
            mTool.SetArguments(mWSRootPath, fn, ph)
            ret = True
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Like FilePad, this helper shows no dialog and runs as soon as an input file is chosen.
    ''' </summary>
    Private Function UnixToWindows() As Boolean
        Dim fn As String = String.Empty
        If lv1.Items.Count = 0 Then
            fn = mWsFI.FullName
        Else
            If lv1.SelectedItems.Count = 0 Then
                MessageBox.Show("Select a file to perform this operation on from a work space.", "WELDAZO Toolbox", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return Nothing
            End If
            fn = lv1.SelectedItems.Item(0).SubItems(2).Text
        End If
        mTool = New UnixToWindows()
        mTool.SetArguments(mWSRootPath, fn)
        Return True
    End Function

#End Region

#End Region

End Class
