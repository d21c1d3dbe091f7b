' Declares part of the main window form: the toolbar, menu, status bar, tab, split and grid
' controls it shows, and the fields that hold the form's shared state, such as a database
' connection, the current paper configuration, row and page positions, a list of background
' workers, a Twain object and a folder watcher. The class is Partial, inherits Form and implements
' IMessageFilter, so every field here is visible to the class's other members. The single method,
' FindWindow, finds a window by title through a file in the temp folder that holds a loopback
' port. It returns that port as the window handle only after a TCP connection to it succeeds.
Imports OleDb
Imports System.ComponentModel
Imports System.IO
Imports Dordatec.Util
Imports Dordatec.TextRecognize
Imports System.Threading
Imports System.Management
Imports ReportPluginAPI

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Implements IMessageFilter

    Protected Reged As Boolean

#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' Container that the form designer's disposal code uses for components that hold resources.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents addpaperbt As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents edittemplatebt As System.Windows.Forms.ToolStripButton
    Friend WithEvents scanbutton_big As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton6 As System.Windows.Forms.ToolStripButton
    Friend WithEvents exportData As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton8 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton9 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton10 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripDropDownButton2 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents OpenQuestionaireToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewQuestionaireToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripDropDownButton3 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents CreateTemplateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InputAnswersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModifyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripDropDownButton4 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents SelectTemplateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripDropDownButton5 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents SelectScannerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GolbalSettingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripDropDownButton6 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents UsersGuideToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VisitBkksscomToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents stabar As System.Windows.Forms.StatusStrip
    Friend WithEvents MainTabControl As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents ofd1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents stalab1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents datagridmenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents DelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Public and WithEvents, so code outside the class can reach the preview picture box and the
    ''' form's Handles clauses still receive its events.
    ''' </summary>
    Public WithEvents temp_preview As System.Windows.Forms.PictureBox
    Public WithEvents DynamicString1 As DynamicString
    Friend WithEvents stopMonitorBt As System.Windows.Forms.ToolStripButton
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents monitorMsgLb As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents watchpathlb As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents DeleteIt As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents SortOrder As System.Windows.Forms.DataGridViewComboBoxColumn

#End Region


    Public UILanguage As Language

    Public PorductTitle As String
    Public TestUser As String
    Public TestPassword As String
    Public TestCompany As String
    Private Error_connection_Message As String
    Public Const WebSite As String = "http://www.omr-vendor.example"
    Public Const ProductVer As String = "1.8.0"
    Private IsTrialAccount As Boolean
    Private DebugMode As Boolean
    Private IsMsgfilterOn As Boolean
    ''' <summary>
    ''' Created along with the form, so it starts as a new PaperConfig instance and not Nothing.
    ''' </summary>
    Public CurPaperConfig As New PaperConfig
    Public PaperRootPath As String
    ''' <summary>
    ''' Built with no connection string and not opened; it must be given a connection string and
    ''' opened before any command runs on it.
    ''' </summary>
    Public mdb As New OleDbConnection
    ''' <summary>
    ''' Joined with a forward slash, which Windows path handling accepts as well as a backslash.
    ''' </summary>
    Private viewerPath As String = Application.StartupPath & "/viewer.dll"
    Public FontPath As String
    Private IsFirstTimeRun As Boolean
    Private _maxtempimgallow As Integer
    Private CurrentCache As CacheController
    Public IsFileOpened As Boolean
    Public IsScanning As Boolean
    Public ValidQueCount As Integer
    Public dupString As String
    Public blankString As String
    Private AnsRowID As Integer
    Private GlobalAnsRowIndex As Integer

    Private flashloaded As Boolean
    Private ScanIconReady As Boolean


    Private IsBoxSimulationLoaded As Boolean
    Private MultiOption_CurrentPoint As Point
    Private ColNameList As String
    ''' <summary>
    ''' In Visual Basic the 0 is the upper bound, so this starts as a one-element array.
    ''' </summary>
    Private ColCoor(0) As String
    ''' <summary>
    ''' Declared with no size, so this and the next array stay Nothing until assigned and must be
    ''' checked before indexing.
    ''' </summary>
    Private boxvaluestr() As String
    Private boxrootstr() As String

    Private CurRowIndex As Integer
    Private CurQueIndex As Integer
    Private CurSQLStr As String
    Private CurDataGridMaxID As Integer
    ''' <summary>
    ''' A jagged array of string rows that is Nothing until assigned; each inner row can have its
    ''' own length.
    ''' </summary>
    Private EventTable()() As String
    Private NeedCovertToBlack As Boolean
    Private CurrentPageID As Integer
    Private ScanningPageID As Integer
    Private ScanningRowID As Integer
    Private CurInNodeIndex As Integer
    Private report_conn As OleDbConnection
    ''' <summary>
    ''' WithEvents means assigning a new player to this field moves any Handles-bound handlers onto
    ''' the new instance.
    ''' </summary>
    Private WithEvents viewer As MyFLashPlayer
    Private WithEvents errormodeviewer As MyFLashPlayer

    Private PrePage As Integer
    Private ListMode As Integer
    ''' <summary>
    ''' Three comma-separated values in a fixed order, here 10, 20 and 1.2; code that reads them
    ''' must split on commas and keep that order.
    ''' </summary>
    Public DefaultSettingForSolid As String = "10,20,1.2"
    Public DefaultSettingForDotted As String = "15,5,1.3"
    Private PlayingRowIndex As Integer
    Private PlayingColIndex As Integer
    Private AutoSelectMode As PlayingMode
    Private LoadImage2Flash As Boolean
    Private OCRComponentExists As Boolean

    ''' <summary>
    ''' Created along with the form, so it is an empty list and not Nothing until workers are added.
    ''' </summary>
    Public WorkerList As New LinkedList(Of BackgroundWorker)


    Private TotalPut As Integer
    Private TotalRead As Integer
    Public SaveAsColor As Boolean
    Public BWCriticalValue As Integer
    Public BarcodeBrightness As Integer

    Public DefMinDotsForStart As Integer
    Public MinDotsForStartX As Integer
    Public MinDotsForStartY As Integer
    Public MinStartX As Integer
    Public MinStartY As Integer

    ''' <summary>
    ''' Stands in for user32's FindWindowA, which Mono lacks. A running updater announces its window
    ''' by writing the loopback port it listens on to the temp folder as "&lt;title&gt;.window";
    ''' the result is that port, the handle MyMsg.Messaging.PostMessage sends to, or 0 when no
    ''' window of that title answers. The class name is not used.
    ''' </summary>
    Public Shared Function FindWindow(ByVal lpClassName As String, ByVal lpWindowName As String) As Integer
        ' The file name is the window title plus ".window", so a title "X" maps to the file
        ' "X.window" in the temp folder.
        Dim announced As String = IO.Path.Combine(IO.Path.GetTempPath(), lpWindowName & ".window")
        ' With no file, no window has announced itself, and 0 is returned without any network
        ' access.
        If Not File.Exists(announced) Then Return 0
        ' CInt turns the file text into the port number; text that cannot convert raises an
        ' exception outside the Try block.
        Dim port As Integer = CInt(File.ReadAllText(announced))
        ' Only SocketException is caught below, so only a failed or refused connection is turned
        ' into 0.
        Try
            ' The TcpClient constructor connects at once, and Using closes the connection right
            ' away; connecting is the whole test that something is listening.
            Using probe As New Net.Sockets.TcpClient("127.0.0.1", port)
            End Using
            ' The port goes back to the caller as the window handle, for example 5000 when the
            ' file holds "5000" and a listener accepts on it.
            Return port
        Catch ex As Net.Sockets.SocketException
            ' A stale file whose port has no listener gives 0, the same result as a missing file.
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Flag shared across calls, kept at class level so it lasts beyond any one method call.
    ''' </summary>
    Private waitingquireCallback As Boolean
    ''' <summary>
    ''' Created along with the form, so the Twain object exists before any member uses it.
    ''' </summary>
    Private tw As New Dordatec.TwainLib.Twain
    ''' <summary>
    ''' Hashtable keyed by object, so a key can be stored at most once; adding a key already present
    ''' with Add raises an exception.
    ''' </summary>
    Private notifiedfiles As New Hashtable
    ''' <summary>
    ''' Declared without New, so it stays Nothing until a watcher is created and assigned.
    ''' </summary>
    Private folderwatcher As FileSystemWatcher

    Private ErrorWorkCancelled As Boolean
    ''' <summary>
    ''' Held in a field so that other members can reach this worker after it starts, for example to
    ''' check or request cancellation.
    ''' </summary>
    Private ErrorlistWorker As BackgroundWorker


End Class
