' Builds a file path pattern from label tokens and expands it into a concrete path for a data row.
' Buttons create token labels in the staging area, SplitContainer1.Panel2. When a label is
' released, UpdateList moves labels that overlap DirectoryPanel or FilenamePanel into
' DirectoryObjList or FilenameObjList, orders each list by Left and lays the labels out.
' GetNameForamt joins the tokens, and GetRealString replaces [#...] time tokens, [$...] column
' tokens and [%Random] with values. GetConfigForSaving and RestoreConfig turn the two lists into a
' "*" and "|" separated string and rebuild them through AddItem and UpdateList.
Imports System.Text.RegularExpressions

Public Class DynamicString
    Inherits System.Windows.Forms.UserControl
    ''' <summary>
    ''' ObjList holds every label made by AddItem, so a placed label is in ObjList and also in one
    ''' of the two panel lists.
    ''' </summary>
    Public ObjList As New LinkedList(Of Control)
    Public DirectoryObjList As New LinkedList(Of Control)
    Public FilenameObjList As New LinkedList(Of Control)

    Private Sub addque_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles addque.Click
        If queitemlist.Text = "" Then
            queitemlist.DroppedDown = True
            Exit Sub
        End If
        ' The prefix marks the token kind: "$" for a column, "#" for a system value, "%" for a
        ' special value, and plain text for a literal; an empty choice opens the drop-down
        ' instead.
        AddItem("[$" & queitemlist.Text & "]")
    End Sub

    Private Sub addsys_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles addsys.Click
        If sysitemlist.Text = "" Then
            sysitemlist.DroppedDown = True
            Exit Sub
        End If
        AddItem("[#" & sysitemlist.Text & "]")
    End Sub

    Private Sub addspe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles addspe.Click
        If spelistitem.Text = "" Then
            spelistitem.DroppedDown = True
            Exit Sub
        End If
        AddItem("[%" & spelistitem.Text & "]")
    End Sub

    Private Sub addstr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles addstr.Click
        If string_ip.Text = "" Then
            string_ip.Focus()
            Exit Sub
        End If
        AddItem(string_ip.Text)
    End Sub
    ''' <summary>
    ''' A new label starts in Panel2 and joins a panel list only when UpdateList runs on mouse up;
    ''' the HandleDestroyed handler removes it from all lists again.
    ''' </summary>
    Public Sub AddItem(ByVal str As String)
        Dim lb As New Mylabel
        AddHandler lb.MouseUp, AddressOf lbMouseup
        AddHandler lb.HandleDestroyed, AddressOf lbDestory
        lb.Text = str
        ObjList.AddLast(lb)
        SplitContainer1.Panel2.Controls.Add(lb)
        lb.BringToFront()
    End Sub
    Public Function GetNameForamt() As String
        Dim str As String = ""
        Dim n = DirectoryObjList.First
        While Not n Is Nothing
            str += n.Value.Text
            n = n.Next
        End While
        ' The backslash is always inserted, so directory "[#Year]", filename "log" and extension
        ' "TXT" give "[#Year]\log.txt".
        str += "\"
        n = FilenameObjList.First
        While Not n Is Nothing
            str += n.Value.Text
            n = n.Next
        End While
        str = str & "." & format_ip.Text.ToLower
        Return str
    End Function
    Public Function GetRealString(Optional ByVal DataRowIndex As Integer = 0) As String
        Dim str As String
        ' Returns "" unless both panels hold at least one token.
        If DirectoryObjList.Count = 0 Or FilenameObjList.Count = 0 Then

            Return ""
        End If
        str = GetNameForamt()
        ' Time parts are not zero-padded, so March gives "3".
        str = str.Replace("[#Year]", Now.Year.ToString)
        str = str.Replace("[#Month]", Now.Month.ToString)
        str = str.Replace("[#Day]", Now.Day.ToString)
        str = str.Replace("[#Hour]", Now.Hour.ToString)
        str = str.Replace("[#Minute]", Now.Minute.ToString)
        str = str.Replace("[#Second]", Now.Second.ToString)
        Try
            ' Each [$name] becomes the cell in row DataRowIndex of the column that
            ' MainForm.GetQueName returns for name. With one grid row or none, only the brackets
            ' are dropped. An exception shows its message and leaves the remaining [$...] tokens
            ' as they are.
            Dim mm As MatchCollection = Regex.Matches(str, "\[\$([^\]]*)\]")
            For Each m As Match In mm
                If MainForm.mydatagrid.RowCount > 1 Then
                    str = str.Replace(m.Value, MainForm.mydatagrid.Rows(DataRowIndex).Cells(MainForm.GetQueName(m.Groups.Item(1).Value)).Value.ToString)
                Else
                    str = str.Replace(m.Value, m.Groups.Item(1).Value)
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        ' Each match becomes one digit from 0 to 9; because Replace swaps every occurrence of the
        ' same text, repeated tokens spelled alike all get the first digit.
        Dim rm As MatchCollection = Regex.Matches(str, "\[\%Random\]", RegexOptions.IgnoreCase)
        For Each m As Match In rm
            str = str.Replace(m.Value, New Random().Next(0, 10).ToString)
        Next

        Return str
    End Function
    Private Sub lbMouseup(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        UpdateList()
    End Sub

    Private Sub lbDestory(ByVal sender As Object, ByVal e As System.EventArgs)
        ' LinkedList.Remove just returns False when the label is absent, so calling it on every
        ' list is harmless.
        DirectoryObjList.Remove(CType(sender, Mylabel))
        FilenameObjList.Remove(CType(sender, Mylabel))
        ObjList.Remove(CType(sender, Mylabel))
        preview_lb.Text = GetRealString()
    End Sub
    Public Sub UpdateList()
        Dim n = ObjList.First
        While Not n Is Nothing
            ' Only labels still in Panel2 are moved, so a placed label stays in its panel; a label
            ' overlapping both panels goes to the directory.
            If HitTest(n.Value, DirectoryPanel) Then
                If n.Value.Parent Is SplitContainer1.Panel2 Then
                    DirectoryObjList.AddLast(n.Value)
                    n.Value.Parent = DirectoryPanel
                End If

            ElseIf HitTest(n.Value, FilenamePanel) Then
                If n.Value.Parent Is SplitContainer1.Panel2 Then
                    FilenameObjList.AddLast(n.Value)
                    n.Value.Parent = FilenamePanel
                End If

            End If
            n = n.Next
        End While

        ' Sorting by Left keeps the drop position as token order. Labels are then packed from x=10
        ' with no gap, so widths 40 and 30 give Left 10 and 50. A 20-high label in a 30-high panel
        ' gets Top 5.
        SortObj(DirectoryObjList)

        n = DirectoryObjList.First
        While Not n Is Nothing
            If n.Previous Is Nothing Then
                n.Value.Left = 10
            Else
                n.Value.Left = n.Previous.Value.Left + n.Previous.Value.Width
            End If
            n.Value.Top = (DirectoryPanel.Height - n.Value.Height) / 2
            n = n.Next
        End While
        SortObj(FilenameObjList)
        n = FilenameObjList.First
        While Not n Is Nothing
            If n.Previous Is Nothing Then
                n.Value.Left = 10
            Else
                n.Value.Left = n.Previous.Value.Left + n.Previous.Value.Width
            End If
            n.Value.Top = (FilenamePanel.Height - n.Value.Height) / 2
            n = n.Next
        End While

        preview_lb.Text = GetRealString()

    End Sub
    ''' <summary>
    ''' A bubble sort that swaps node values, not nodes, and repeats passes until one makes no swap.
    ''' Equal Left values are never swapped, so their order is kept. The empty check is needed
    ''' because n.Next is read on the first node.
    ''' </summary>
    Public Sub SortObj(ByRef list As LinkedList(Of Control))
        Dim passed As Boolean = False
        If list.First Is Nothing Then
            Exit Sub
        End If
        While Not passed
            passed = True
            Dim n = list.First
            While (Not n.Next Is Nothing)
                If n.Value.Left > n.Next.Value.Left Then
                    Dim temp As Control = n.Value
                    n.Value = n.Next.Value
                    n.Next.Value = temp
                    passed = False
                End If
                n = n.Next
            End While
        End While

    End Sub
    ''' <summary>
    ''' Output looks like "a*b*|c*|txt": each token ends with "*", and the sections are joined by
    ''' "|".
    ''' </summary>
    Public Function GetConfigForSaving() As String
        Dim str As String = ""
        Dim n = DirectoryObjList.First
        While Not n Is Nothing
            str += n.Value.Text + "*"
            n = n.Next
        End While
        str += "|"
        n = FilenameObjList.First
        While Not n Is Nothing
            str += n.Value.Text + "*"
            n = n.Next
        End While
        str += "|" + format_ip.Text.ToLower
        Return str
    End Function
    Public Sub RestoreConfig(ByVal str As String)
        If str = "" Then
            Exit Sub
        End If
        Dim strings() As String = Split(str, "|")
        Dim temp As Integer = 1
        ' RemoveEmptyEntries drops the empty piece after the last "*". Left rises by one per token
        ' so that SortObj keeps the saved order.
        For Each i As String In strings(0).Split({"*"c}, StringSplitOptions.RemoveEmptyEntries)
            AddItem(i)
            ObjList.Last.Value.Top = DirectoryPanel.Top + 1
            ObjList.Last.Value.Left = DirectoryPanel.Left + temp
            temp += 1
        Next
        If strings.Length > 1 Then
            temp = 1
            For Each i As String In strings(1).Split({"*"c}, StringSplitOptions.RemoveEmptyEntries)
                AddItem(i)
                ObjList.Last.Value.Top = FilenamePanel.Top + 1
                ' All filename tokens share one Left; the stable sort keeps them in saved order.
                ObjList.Last.Value.Left = FilenamePanel.Left
                temp += 1
            Next
            ' The tokens are moved into the panels only here, so a string without "|" leaves
            ' directory tokens in the staging area.
            UpdateList()
        End If
        If strings.Length > 2 Then
            ' The extension is restored already lowercased by GetConfigForSaving.
            format_ip.Text = strings(2)
        End If

    End Sub
    ''' <summary>
    ''' True when any corner of Control1 lies strictly inside Control2's bounds. Touching an edge
    ''' does not count, and a Control2 that sits wholly inside Control1 gives False. Both controls'
    ''' Left and Top are used as they are.
    ''' </summary>
    Public Function HitTest(ByRef Control1 As Control, ByVal Control2 As Control) As Boolean
        '4个顶点
        If Control1.Left > Control2.Left And Control1.Left < Control2.Left + Control2.Width Then
            If Control1.Top > Control2.Top And Control1.Top < Control2.Top + Control2.Height Then
                Return True
            End If
        End If
        If Control1.Left + Control1.Width > Control2.Left And Control1.Left + Control1.Width < Control2.Left + Control2.Width Then
            If Control1.Top > Control2.Top And Control1.Top < Control2.Top + Control2.Height Then
                Return True
            End If
        End If

        If Control1.Left > Control2.Left And Control1.Left < Control2.Left + Control2.Width Then
            If Control1.Top + Control1.Height > Control2.Top And Control1.Top + Control1.Height < Control2.Top + Control2.Height Then
                Return True
            End If
        End If
        If Control1.Left + Control1.Width > Control2.Left And Control1.Left + Control1.Width < Control2.Left + Control2.Width Then
            If Control1.Top + Control1.Height > Control2.Top And Control1.Top + Control1.Height < Control2.Top + Control2.Height Then
                Return True
            End If
        End If
        Return False

    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        UpdateList()
    End Sub


    Private Sub format_ip_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles format_ip.SelectedIndexChanged
        ' Keeps the preview in step with the extension choice.
        preview_lb.Text = GetRealString()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' The folder goes into the literal box and becomes a token only through addstr.
        If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            string_ip.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub
End Class
