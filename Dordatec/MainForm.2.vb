' Startup and support routines for the main form. On load it checks registration, sets the UI
' language, checks the account table to decide whether to log in or enable the form, and builds
' the questionnaire tree from the folder layout and config.xml, which also loads shared settings
' such as MinStartX, BWCriticalValue and MaxTempImgAllow. LoadReportPlugins initialises each
' plugin in the language held in UILanguage, so GetLanguage must run first, and groups plugins by
' category in the report tree. SetDeltaValue keeps per-page X and Y offsets as comma-separated
' lists in grid cells. The remaining helpers validate titles, recognise blank or duplicate markers
' and ask about saving.
Imports System.IO
Imports OleDb
Imports System.Management
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Imports System.Xml
Imports ReportPluginAPI

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Implements IMessageFilter 'Add this to the class so can receive message from Listview
    ''' <summary>
    ''' The setter calls InitCacheLabel so the cache label follows every change, including the one
    ''' loadquelist makes from the cachenumber setting.
    ''' </summary>
    Public Property MaxTempImgAllow() As Integer
        Get
            Return _maxtempimgallow
        End Get
        Set(ByVal value As Integer)
            _maxtempimgallow = value
            InitCacheLabel()
        End Set
    End Property
    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.Text = Me.ProductName
        Me.Version_lb.Text = ProductVer
        PorductTitle = Me.ProductName & " " & ProductVer
        Error_connection_Message = My.Resources.Msg1
        ' The form stays disabled until CheckPsw finds no accounts. If CheckReg returns False,
        ' nothing here enables it again.
        Me.Enabled = False
        dupString = My.Resources.DupString
        blankString = My.Resources.BlankString
        If CheckReg() Then
            Me.TopMost = False
            If IsTrialAccount = True Then
                PorductTitle = PorductTitle + " [" & My.Resources.IsTrial & "]"
                TestCompany = TestCompany + " [" & My.Resources.IsTrial & "]"
                Me.reg_user.Text = TestCompany
            End If
            Me.Text = PorductTitle
            ' The order matters: the language is set before the tree is built and before the
            ' toggles are applied, and CheckPsw decides between the login form and enabling the
            ' form.
            GetLanguage()
            CheckPsw()
            loadquelist() '加載問卷目錄
            ShowPaperInfo("") '顯示統計目錄信息
            SettingToggle()
            Me.Button1.Height = 151
            Me.indexingpro.Height = 25
            Me.sql.Text = ""
            Me.Focus()
            Try
                ' Building the player control only tests that it can be created. If that throws,
                ' the user is warned and the form closes.
                Dim fpc As New MyFLashPlayer With {.Location = New Point(0, 0)}
            Catch ex As Exception
                MsgBox("Please install FLash player 8 or above," + vbCrLf + " and try to restart Smartshoot.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                Me.Close()
            End Try
            ' On a first run, the scanner dialog opens modally before loading finishes.
            If IsFirstTimeRun Then
                Scanner.ShowDialog()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Works in two passes: plugins are first grouped by category, and then each group becomes a
    ''' grey top-level node with one child per report. IDs count up across all groups. For example,
    ''' if A and C are in category 2 and B is in category 1, and the groups come out as 2 then 1,
    ''' the IDs are A=0, C=1 and B=2.
    ''' </summary>
    Public Sub LoadReportPlugins()
        Dim dic As New Dictionary(Of Integer, List(Of IReportPlugin))
        Dim reports As Dictionary(Of String, IReportPlugin) = Tools.LoadReports(Application.StartupPath() & "/plugins/reports")
        For Each kvp As KeyValuePair(Of String, IReportPlugin) In reports
            Select Case UILanguage
                Case Language.CHT
                    kvp.Value.Init(Languages.ChineseTriditional)
                Case Language.CHS
                    kvp.Value.Init(Languages.ChineseSimplified)
                Case Else
                    kvp.Value.Init(Languages.English)
            End Select
            Dim category As Integer = kvp.Value.GetReportConfig().Category
            Dim li As List(Of IReportPlugin)
            If dic.ContainsKey(category) Then
                li = dic(category)
            Else
                li = New List(Of IReportPlugin)
                dic.Add(category, li)
            End If
            li.Add(kvp.Value)
        Next
        Dim index As Integer = 0
        Dim idx As Integer
        For Each kvp As KeyValuePair(Of Integer, List(Of IReportPlugin)) In dic
            reportlist.Nodes.Add(kvp.Key.ToString())
            idx = reportlist.Nodes.Count - 1
            reportlist.Nodes(idx).ForeColor = Color.Gray
            For Each report As IReportPlugin In kvp.Value
                Dim rc As ReportConfig = report.GetReportConfig()
                ' The ID counter is not reset for each category, so IDs are unique across the
                ' whole tree.
                rc.ID = index
                index += 1
                reportlist.Nodes(idx).Nodes.Add(rc.Name)
                Dim childidx As Integer = reportlist.Nodes(idx).Nodes.Count - 1
                reportlist.Nodes(idx).Nodes(childidx).Name = rc.DefaultPageSize.ToString()
                reportlist.Nodes(idx).Nodes(childidx).ToolTipText = rc.Description


                Dim reportimgclick As String = ""

                With reportlist.Nodes(idx).Nodes(childidx)
                    ' The node name packs fields split by "[$;$]": page size, action, an empty
                    ' third field and "6_" plus the ID. If the page size prints as 9 and the ID is
                    ' 3, the name is 9[$;$]report.preview[$;$][$;$]6_3. The Tag then holds the
                    ' plugin itself.
                    .Name = .Name & _
                            "[$;$]report.preview[$;$]" & _
                            reportimgclick & _
                            "[$;$]6_" & rc.ID
                End With
                reportlist.Nodes(idx).Nodes(childidx).Tag = report
            Next
        Next
        reportlist.ExpandAll()
    End Sub
    Public Sub GetLanguage()
        ' zh-hk and zh-cn are mapped to their languages; any other culture gets English.
        Select Case Globalization.CultureInfo.CurrentUICulture.Name.ToLower
            Case "zh-hk"
                UILanguage = Language.CHT
            Case "zh-cn"
                UILanguage = Language.CHS
            Case Else
                UILanguage = Language.ENG
        End Select
    End Sub
    ''' <summary>
    ''' Cell 1 holds the X offsets and cell 2 holds the Y offsets, one entry per template page,
    ''' joined by commas. PageID is 1-based and replaces only its own entry. For example, with
    ''' "5,0,7", PageID 2 and Xvalue 15, the cell becomes "5,15,7". Only the first TotalTempate
    ''' entries are written back. The function always returns True.
    ''' </summary>
    Public Function SetDeltaValue(ByVal RowIndex As Integer, ByVal PageID As Integer, ByVal Xvalue As Integer, ByVal Yvalue As Integer) As Boolean
        Dim tempxvalue As String = "0"
        If Not mydatagrid.Rows(RowIndex).Cells(1).Value Is Nothing Then
            tempxvalue = mydatagrid.Rows(RowIndex).Cells(1).Value.ToString
        End If
        Dim FinalxValue As String = ""
        If tempxvalue = "0" Then
            For i = 0 To CurPaperConfig.TotalTempate - 1
                tempxvalue = tempxvalue & "0,"
            Next
        End If
        Dim spStr() As String = Split(tempxvalue, ",")
        spStr(PageID - 1) = Xvalue.ToString
        For i = 0 To CurPaperConfig.TotalTempate - 1
            If i = CurPaperConfig.TotalTempate - 1 Then
                FinalxValue = FinalxValue & spStr(i)
            Else
                FinalxValue = FinalxValue & spStr(i) & ","
            End If
        Next
        mydatagrid.Rows(RowIndex).Cells(1).Value = FinalxValue


        ' Same rebuild as for X, applied to the Y list in cell 2.
        Dim tempyvalue As String = "0"
        If Not mydatagrid.Rows(RowIndex).Cells(2).Value Is Nothing Then
            tempyvalue = mydatagrid.Rows(RowIndex).Cells(2).Value.ToString
        End If
        Dim FinalyValue As String = ""
        If tempyvalue = "0" Then
            For i = 0 To CurPaperConfig.TotalTempate - 1
                tempyvalue = tempyvalue & "0,"
            Next
        End If
        spStr = Split(tempyvalue, ",")
        spStr(PageID - 1) = Yvalue.ToString
        For i = 0 To CurPaperConfig.TotalTempate - 1
            If i = CurPaperConfig.TotalTempate - 1 Then
                FinalyValue = FinalyValue & spStr(i)
            Else
                FinalyValue = FinalyValue & spStr(i) & ","
            End If
        Next
        mydatagrid.Rows(RowIndex).Cells(2).Value = FinalyValue
        Return True
    End Function
    Public Function IsValidTitle(ByVal str As String) As Boolean
        ' Returns True only if the text contains none of \ / : * ? < > |, the characters Windows
        ' forbids in file and folder names.
        If System.Text.RegularExpressions.Regex.Match(str, "\\|\/|\:|\*|\?|\<|\>|\|").Length = 0 Then Return True Else Return False
    End Function
    Public Function IsBlankValue(ByVal str As String) As Boolean
        ' Exact, case-sensitive match against the English marker and its Chinese forms.
        If str = "Blank" Or str = "漏空" Or str = "漏空" Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Function IsDupValue(ByVal str As String) As Boolean
        ' Exact, case-sensitive match against the English and Chinese duplicate markers.
        If str = "Duplicate" Or str = "重複" Or str = "重复" Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Function CheckPsw() As Boolean
        Dim MyComm As OleDbCommand = New OleDbCommand()
        Dim conn As OleDbConnection = New OleDbConnection
        ' Opens the system database in the template folder under the program directory.
        conn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath + "/template/system.mdb;Jet OLEDB:Database Password=<db-password>;"
        conn.Open()
        MyComm.Connection = conn

        MyComm.CommandText = "select * from [SS_Account] "
        Dim reader As OleDbDataReader = MyComm.ExecuteReader()
        ' Only the first row is read. Any row in SS_Account means accounts exist, so the login
        ' form is shown and the main form stays disabled. An empty table enables the form
        ' directly.
        If reader.Read = True Then
            LoginForm1.Show()
        Else
            Me.Enabled = True
        End If
        reader.Close()
        MyComm.Dispose()
        conn.Close()
    End Function
    Public Function AskForSaving() As MsgBoxResult
        ' Cancel is offered only when the copy is registered. Otherwise the user can only answer
        ' yes or no.
        If Reged Then
            Return MsgBox(My.Resources.Msg4, MsgBoxStyle.YesNoCancel)
        Else
            Return MsgBox(My.Resources.Msg4, MsgBoxStyle.YesNo)
        End If
    End Function
    Public Sub AskToOpenFile()
        MsgBox(My.Resources.Msg7, MsgBoxStyle.Information)
    End Sub
    ''' <summary>
    ''' Rebuilds quelist from scratch. The first node holds the path-history entries from
    ''' config.xml. Each questionnaire folder then gets a node whose children are its subfolders and
    ''' its .enc files. SelectedPath, when it matches a subfolder, selects that node and records its
    ''' top-level index in CurInNodeIndex.
    ''' </summary>
    Sub loadquelist(Optional ByVal SelectedPath As String = "")
        If Not Directory.Exists(Application.StartupPath + "/questionaire") Then
            Try
                Directory.CreateDirectory(Application.StartupPath + "/questionaire")
            Catch ex As Exception
                ShowErr(ex.Message)
            End Try

        End If
        quelist.Nodes.Clear()
        quelist.ImageList = mainImageList
        Dim paperpath As String
        Dim papername As String
        Dim allpath() As String = Directory.GetDirectories(Application.StartupPath + "/questionaire")
        Dim counter As Integer = 0

        ' FolderComparer orders both the top-level folders and each folder's subfolders.
        Dim sorter As IComparer = New Dordatec.FolderComparer
        Array.Sort(allpath, sorter)

        Dim config As New XmlDocument
        ' If loading fails, a message is shown and the document stays empty. Every SelectNodes
        ' call below then finds nothing, and the settings keep their current values.
        Try
            config.Load(Application.StartupPath + "/config.xml")
        Catch ex As Exception
            MsgBox(My.Resources.Msg5)
        End Try
        Dim treenode As TreeNode = New TreeNode(My.Resources.Text6, 0, 1)
        treenode.Name = My.Resources.Text6
        treenode.Tag = Now()
        quelist.Nodes.Add(treenode)

        Dim Node As TreeNode
        ' Titles and paths are paired by position, so the history expects equal numbers of title
        ' and path nodes.
        For index = 0 To config.SelectNodes("//setting/pathhistory/title").Count - 1
            Node = New TreeNode(config.SelectNodes("//setting/pathhistory/title")(index).InnerText, 2, 2)
            Node.Name = config.SelectNodes("//setting/pathhistory/path")(index).InnerText
            Node.Tag = Now()
            quelist.Nodes(0).Nodes.Add(Node)
        Next
        If config.SelectNodes("//setting/reportfontpath").Count > 0 Then
            If Not config.SelectNodes("//setting/reportfontpath").Item(0).InnerText = "" Then
                ' A relative path is taken from the program's folder.
                If System.IO.File.Exists(System.IO.Path.Combine(Application.StartupPath, config.SelectNodes("//setting/reportfontpath").Item(0).InnerText)) Then
                    FontPath = System.IO.Path.Combine(Application.StartupPath, config.SelectNodes("//setting/reportfontpath").Item(0).InnerText)
                Else
                    MsgBox(My.Resources.Msg6, MsgBoxStyle.Exclamation)
                End If
            End If
        End If
        If config.SelectNodes("//setting/savecolor").Count > 0 Then
            If config.SelectNodes("//setting/savecolor").Item(0).InnerText = "color" Then
                SaveAsColor = True
            Else
                SaveAsColor = False
            End If
        End If

        If config.SelectNodes("//setting/minborderx").Count > 0 Then
            ' Each numeric setting is applied only when its text is non-empty and IsNumeric
            ' accepts it. The string is then converted implicitly to the target's type.
            If Not config.SelectNodes("//setting/minborderx").Item(0).InnerText = "" And IsNumeric(config.SelectNodes("//setting/minborderx").Item(0).InnerText.ToString) Then
                MinStartX = config.SelectNodes("//setting/minborderx").Item(0).InnerText
            End If
        End If
        If config.SelectNodes("//setting/minbordery").Count > 0 Then
            If Not config.SelectNodes("//setting/minbordery").Item(0).InnerText = "" And IsNumeric(config.SelectNodes("//setting/minbordery").Item(0).InnerText.ToString) Then
                MinStartY = config.SelectNodes("//setting/minbordery").Item(0).InnerText
            End If
        End If
        If config.SelectNodes("//setting/minblackdotinborder").Count > 0 Then
            If Not config.SelectNodes("//setting/minblackdotinborder").Item(0).InnerText = "" And IsNumeric(config.SelectNodes("//setting/minblackdotinborder").Item(0).InnerText.ToString) Then
                DefMinDotsForStart = config.SelectNodes("//setting/minblackdotinborder").Item(0).InnerText
            End If
        End If
        If config.SelectNodes("//setting/cachenumber").Count > 0 Then
            If Not config.SelectNodes("//setting/cachenumber").Item(0).InnerText = "" And IsNumeric(config.SelectNodes("//setting/cachenumber").Item(0).InnerText.ToString) Then
                MaxTempImgAllow = config.SelectNodes("//setting/cachenumber").Item(0).InnerText
            End If
        End If
        'bwcriticalvalue
        If config.SelectNodes("//setting/bwcriticalvalue").Count > 0 Then
            If Not config.SelectNodes("//setting/bwcriticalvalue").Item(0).InnerText = "" And IsNumeric(config.SelectNodes("//setting/bwcriticalvalue").Item(0).InnerText.ToString) Then
                BWCriticalValue = config.SelectNodes("//setting/bwcriticalvalue").Item(0).InnerText
            End If
        End If
        Dim allsubpath() As String
        For Each paperpath In allpath
            allsubpath = Directory.GetDirectories(paperpath)

            Array.Sort(allsubpath, sorter)

            ' Normalises slashes and takes the last segment as the display name. For example,
            ' ".../questionaire/Survey1" gives "Survey1".
            papername = paperpath.Replace("/", "\")
            papername = Split(papername, "\")(UBound(Split(papername, "\")))
            treenode = New TreeNode(papername, 0, 1)
            treenode.Name = paperpath
            treenode.Tag = New DirectoryInfo(paperpath).CreationTime
            quelist.Nodes.Add(treenode)
            For Each subpaperpath In allsubpath
                Dim filename As String = subpaperpath.Replace("/", "\")
                filename = Split(filename, "\")(UBound(Split(filename, "\")))
                Node = New TreeNode(filename, 2, 2)
                Node.Name = subpaperpath
                Node.Tag = New DirectoryInfo(subpaperpath).CreationTime
                quelist.Nodes(quelist.Nodes.Count - 1).Nodes.Add(Node)
                ' The comparison ignores case and slash direction, so "a/B" matches "A\b".
                If UCase(Replace(SelectedPath, "/", "\")) = UCase(Replace(subpaperpath, "/", "\")) Then
                    CurInNodeIndex = quelist.Nodes.Count - 1
                    quelist.SelectedNode = Node
                End If
                counter += 1
            Next
            Dim subfiles As String() = Directory.GetFiles(paperpath)
            Dim enc As FileInfo
            For Each subfile In subfiles
                enc = New FileInfo(subfile)
                ' Only .enc files get a node: red, with the extension removed, a marker appended
                ' and Tag set to "enc". The counter still counts every file in the folder.
                If enc.Extension = ".enc" Then
                    Node = New TreeNode(enc.Name.Replace(enc.Extension, "") + "[已加密]", 3, 3) With {.ForeColor = Color.Red}
                    Node.Name = subfile
                    Node.Tag = "enc"
                    quelist.Nodes(quelist.Nodes.Count - 1).Nodes.Add(Node)
                End If
                counter += 1
            Next
        Next
        ' The total counts all subfolders and all files found under the questionnaire folders. It
        ' is saved as a setting and shown in Label21.
        EditSetting("totalpaper", counter.ToString)
        Me.Label21.Text = counter.ToString
        If quelist.Nodes.Count > 0 Then
            quelist.Nodes(0).Toggle()
        End If
        ' Node 0 always exists because the history root is added before the loop. Expand makes
        ' sure it ends up open whatever Toggle did.
        quelist.Nodes(0).Expand()
        ' Index 0 is the history root, so only a questionnaire folder holding the selected node is
        ' expanded here.
        If CurInNodeIndex < quelist.Nodes.Count And CurInNodeIndex > 0 Then
            quelist.Nodes(CurInNodeIndex).Expand()
        End If

    End Sub


End Class
