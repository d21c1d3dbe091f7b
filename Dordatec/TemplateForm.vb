Imports System.IO

''' <summary>
''' The template editor: one templator per page of the open paper, each on its own tab. The sample
''' sheet of a page is chosen here and becomes image/temp_p&lt;n&gt;.jpg. ShowDialog returns Yes
''' once a page's template was saved.
''' </summary>
Public Class TemplateForm
    Inherits System.Windows.Forms.Form

    Public CurPaperConfig As PaperConfig
    Public NeedUniqueCheck As Boolean = True
    Public ShowMsgBoxAfterSave As Boolean = True
    Private TemplateWasSaved As Boolean

    Friend WithEvents pages As New TabControl With {.Dock = DockStyle.Fill}
    Friend WithEvents samplebt As New ToolStripButton("Choose sample sheet...")
    Friend WithEvents addpagebt As New ToolStripButton(My.Resources.Template6)
    Friend valuelist As New ListBox With {.Dock = DockStyle.Right, .Width = 120, .IntegralHeight = False}
    Friend WithEvents ofd As New OpenFileDialog With {.Filter = "Images|*.jpg;*.jpeg;*.png;*.bmp;*.gif;*.tif;*.tiff"}

    Public Sub New()
        Dim tools As New ToolStrip
        tools.Items.Add(samplebt)
        tools.Items.Add(addpagebt)
        Controls.Add(pages)
        Controls.Add(valuelist)
        Controls.Add(tools)
        Text = "Template"
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(900, 640)
    End Sub

    ''' <summary>
    ''' Opens the editor with one page per template of CurPaperConfig (at least one) and returns Yes
    ''' when a page's template was saved, however the dialog was closed. The pages and their image
    ''' buffers are released when it closes, since the form itself stays for the next call.
    ''' </summary>
    Public Shadows Function ShowDialog() As DialogResult
        TemplateWasSaved = False
        NeedUniqueCheck = True
        valuelist.Items.Clear()
        For i As Integer = 1 To Math.Max(CurPaperConfig.TotalTempate, 1)
            AddPage(i)
        Next
        Dim result As DialogResult
        Try
            result = MyBase.ShowDialog()
        Finally
            For Each tp As TabPage In pages.TabPages.Cast(Of TabPage).ToArray()
                Dim editor As templator = tp.Controls(0)
                ' Close needs the player, which a page gets once its tab has been shown.
                If editor.pwebstr IsNot Nothing Then editor.Close()
                tp.Dispose()
            Next
            pages.TabPages.Clear()
        End Try
        If TemplateWasSaved Then Return DialogResult.Yes
        Return result
    End Function

    Private Sub AddPage(ByVal PageID As Integer)
        Dim tp As New TabPage(String.Format(My.Resources.Template5, PageID))
        Dim editor As New templator(PageID, CurPaperConfig)
        AddHandler editor.TemplateSaved, Sub(id As Integer) TemplateWasSaved = True
        tp.Controls.Add(editor)
        pages.TabPages.Add(tp)
    End Sub

    Private Sub addpagebt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles addpagebt.Click
        AddPage(pages.TabPages.Count + 1)
        pages.SelectedIndex = pages.TabPages.Count - 1
    End Sub

    ''' <summary>
    ''' The chosen image becomes the selected page's sample, image/temp_p&lt;n&gt;.jpg, straightened
    ''' by the page's templator.
    ''' </summary>
    Private Sub samplebt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles samplebt.Click
        If pages.SelectedTab Is Nothing OrElse ofd.ShowDialog() <> DialogResult.OK Then Exit Sub
        SetSample(pages.SelectedIndex + 1, ofd.FileName)
    End Sub

    Public Sub SetSample(ByVal PageID As Integer, ByVal imagePath As String)
        Dim editor As templator = pages.TabPages(PageID - 1).Controls(0)
        Using source As New Bitmap(imagePath)
            source.Save(CurPaperConfig.PaperPath & "/image/temp_p" & PageID & ".jpg", Imaging.ImageFormat.Jpeg)
            ' From the bitmap in memory: ProcessImage writes the straightened page over that file.
            editor.ProcessImage(source, True)
        End Using
    End Sub

    ''' <summary>
    ''' Keeps info.pap's validpage, and the page count of the paper that QueAreUnique walks, at the
    ''' number of pages, from page 1 on, that have a template.
    ''' </summary>
    Public Sub ReCountPage()
        Dim n As Integer = 0
        Do While File.Exists(CurPaperConfig.PaperPath & "/template_p" & (n + 1) & ".tmp")
            n += 1
        Loop
        MainForm.EditInfoData(CurPaperConfig.PaperPath, "validpage", n.ToString)
        CurPaperConfig.InitTemplate(n)
    End Sub

    Public Sub AddValueNode(ByVal value As String)
        If Not valuelist.Items.Contains(value) Then valuelist.Items.Add(value)
    End Sub
End Class
