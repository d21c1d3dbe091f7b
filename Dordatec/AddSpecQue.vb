''' <summary>
''' Builds a combined report query from existing queries. Init fills availablelist with the given
''' queries and starts a fresh JoinQue as ResultQue. The user copies entries into selectedlist and
''' sets a title and an action. Saving adds the selected queries to ResultQue as children and closes
''' the dialog with OK. Each list entry keeps its ReportQue in Tag, so both lists refer to the same
''' query objects. Edit must run after Init, because it finds children by title in the list that
''' Init filled.
''' </summary>
Public Class AddSpecQue
    ''' <summary>
    ''' A query node that can hold child queries, so queries form a tree.
    ''' </summary>
    Public Class ReportQue
        Enum Types
            RawQue
            JoinQue
        End Enum
        Enum Actions
            Sum
            Subtract
            MAX
            MIN
        End Enum
        Public Property CurQueType As Types = Types.RawQue
        Public Property CurQueAction As Actions = Actions.Sum
        Public Property CurQueTitle As String
        Public Property CurXmlNode As Xml.XmlNode
        Public Property ChildrenQues As List(Of ReportQue) = New List(Of ReportQue)
        Public Sub New(ByVal type As Types, ByVal title As String, Optional ByVal node As Xml.XmlNode = Nothing)
            CurQueType = type
            CurQueTitle = title
            CurXmlNode = node
        End Sub
        Public Function GetWeightByBoxIndex(index As Integer) As Integer
            Return 0
        End Function

        ''' <summary>
        ''' Writes the title, then each child's text followed by a comma, all inside brackets, so a
        ''' join A over B and C gives A[B[],C[],].
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim result As String = CurQueTitle & "["
            For Each item As ReportQue In ChildrenQues
                result &= item.ToString() & ","
            Next
            result &= "]"
            Return result
        End Function
    End Class

    ''' <summary>
    ''' ToString returns Text, so a list showing this item displays the query title.
    ''' </summary>
    Public Class ListBoxItem
        Inherits ListViewItem

        Public Sub New(ByVal title As String)
            MyBase.New(title)
        End Sub

        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

    Private Sub AddSpecQue_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
    End Sub
    Public Property ResultQue As ReportQue
    Public Sub Init(ques As List(Of ReportQue))
        ResultQue = New ReportQue(ReportQue.Types.JoinQue, "")
        quetitleip.Text = ""
        specquetypeip.SelectedIndex = 0
        availablelist.Items.Clear()
        selectedlist.Items.Clear()

        For Each item As ReportQue In ques
            Dim lbitem As ListBoxItem = New ListBoxItem(item.CurQueTitle)
            lbitem.Tag = item
            availablelist.Items.Add(lbitem)
        Next
    End Sub

    Public Sub Edit(que As ReportQue)
        quetitleip.Text = que.CurQueTitle
        ' Turns the stored action into a combo index, assuming the combo entries follow the
        ' Actions order Sum, Subtract, MAX, MIN.
        specquetypeip.SelectedIndex = que.CurQueAction
        selectedlist.Items.Clear()
        availablelist.ClearSelected()
        For Each item As ReportQue In que.ChildrenQues
            ' Selects the available entry whose title matches each child; selectbt_Click then
            ' copies every selected entry into selectedlist.
            availablelist.SelectedIndex = GetItemIndex(item.CurQueTitle)
        Next
        selectbt_Click(Nothing, Nothing)
    End Sub
    Private Function GetItemIndex(title As String) As Integer
        Dim itemIndex = 0
        For Each itm As ListBoxItem In availablelist.Items
            If itm.Text = title Then
                Return itemIndex
            End If
            itemIndex += 1
        Next
        ' If no title matches, the method falls back to index 0.
        Return 0
    End Function

    Private Sub selectbt_Click(sender As System.Object, e As System.EventArgs) Handles selectbt.Click
        For Each itm As ListBoxItem In availablelist.SelectedItems
            Dim que As ReportQue = itm.Tag
            Dim lbitem As ListBoxItem = New ListBoxItem(que.CurQueTitle)
            lbitem.Tag = que
            selectedlist.Items.Add(lbitem)
        Next
    End Sub

    Private Sub removebt_Click(sender As System.Object, e As System.EventArgs) Handles removebt.Click
        ' The selection is copied first because removing items while looping over SelectedItems
        ' would change the collection being walked.
        Dim le As List(Of ListBoxItem) = New List(Of ListBoxItem)
        For Each itm As ListBoxItem In selectedlist.SelectedItems
            le.Add(itm)
        Next
        For Each itm As ListBoxItem In le
            selectedlist.Items.Remove(itm)
        Next
    End Sub

    Private Sub cancelbt_Click(sender As System.Object, e As System.EventArgs) Handles cancelbt.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub savebt_Click(sender As System.Object, e As System.EventArgs) Handles savebt.Click
        If quetitleip.Text = "" Then
            quetitleip.Focus()
            Exit Sub
        End If
        ' Children are added before the empty check, so with nothing selected the dialog stays
        ' open and focus moves to selectedlist.
        For Each itm As ListBoxItem In selectedlist.Items
            ResultQue.ChildrenQues.Add(itm.Tag)
        Next
        If ResultQue.ChildrenQues.Count = 0 Then
            selectedlist.Focus()
            Exit Sub
        End If
        ResultQue.CurQueTitle = quetitleip.Text
        ' The combo index 0 to 3 maps to Sum, Subtract, MAX or MIN by enum order.
        ResultQue.CurQueAction = specquetypeip.SelectedIndex
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
