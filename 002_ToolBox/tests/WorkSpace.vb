Imports System.Threading
Imports ToolBox

' Work spaces are controls, and Mono's Windows Forms is not to be used from several threads at once.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the tools as ctlWorkSpace runs them: each in a work space of its own, under a work space
''' folder set as Options sets it, with the tool's log messages kept.
''' </summary>
Friend Module WorkSpace

    Private mNextNumber As Integer = 0

    Sub New()
        Global.ToolBox.My.MySettings.Default.WSPath = Path.Combine(Path.GetTempPath(), "ToolBoxTests_" & Guid.NewGuid().ToString("N")) & "\"
        ' The tools read their data files beside the program, where frmMain writes them.
        Dim startup As String = System.Windows.Forms.Application.StartupPath
        File.WriteAllText(startup & "\pattern.txt", Global.ToolBox.My.Resources.pattern)
        File.WriteAllText(startup & "\zipcode.txt", Global.ToolBox.My.Resources.zipcode)
        File.WriteAllText(startup & "\zones.txt", Global.ToolBox.My.Resources.zones)
    End Sub

    ''' <summary>
    ''' The root path of a new, empty work space.
    ''' </summary>
    Function NewWorkSpace() As String
        Return New ctlWorkSpace(Interlocked.Increment(mNextNumber)).WSRootPath
    End Function

    ''' <summary>
    ''' A file copied into the work space, with Windows line ends.
    ''' </summary>
    Function AddFile(ByVal root As String, ByVal ParamArray lines() As String) As String
        Dim fn As String = root & "FileCopy_" & StringEx.RandomString(4) & ".txt"
        File.WriteAllText(fn, String.Join(vbCrLf, lines) & vbCrLf)
        Return fn
    End Function

    ''' <summary>
    ''' SetArguments with the arguments ctlWorkSpace passes, then DoWork; returns the messages.
    ''' </summary>
    Function Run(ByVal tool As IToolboxTool, ByVal ParamArray args() As Object) As List(Of String)
        Dim messages As New List(Of String)
        AddHandler tool.ProgressMessage, Sub(m) messages.Add(m)
        tool.SetArguments(args)
        tool.DoWork()
        Return messages
    End Function

    ''' <summary>
    ''' The result files a tool left in the work space.
    ''' </summary>
    Function Results(ByVal root As String, ByVal toolName As String) As String()
        Return Directory.GetFiles(root, toolName & "_*")
    End Function

    ''' <summary>
    ''' The lines of the one result file a tool left in the work space.
    ''' </summary>
    Function Result(ByVal root As String, ByVal toolName As String) As String()
        Return File.ReadAllLines(Assert.Single(Results(root, toolName)))
    End Function

End Module
