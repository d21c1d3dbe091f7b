' Fills the question selectors and the weight grid from the paper's info file and its numbered
' template files, rebuilds the cache-slot icons on a toolstrip, and builds reports. Report
' building turns each template into a plugin question model, turns the visible cells of the result
' grid into rows, and hands both to a report plugin that writes an Excel or PDF file. Question
' weights are read back from the reportQue grid that InitSelectors fills, so InitSelectors must
' run before a report is built.
Option Strict Off
Imports System.Xml
Imports System.Security.Cryptography
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Drawing.Text
Imports System.ComponentModel
Imports ReportPluginAPI
Imports System.Drawing.Imaging

Partial Public Class MainForm
	Inherits System.Windows.Forms.Form
	Implements IMessageFilter

	Public Sub InitSelectors()
		sqlinput1.Items.Clear()
		Identity.Items.Clear()
		sqlinput1.Items.Add("ID")
		Identity.Items.Add("ID")
		Dim doc As New XmlDocument
		Dim QueXMLDoc As XmlDocument
		Dim IsQSConfigExist As Boolean = False

		doc.Load(CurPaperConfig.PaperPath + "\info.pap")

		' Per-question scores are used only when the quescore section exists; otherwise every
		' question gets weight 1.
		If doc.SelectNodes("//papaerinfo/quescore").Count > 0 Then
			IsQSConfigExist = True
		End If
		Dim itemcounter As Integer = 0
		' Serves only to reject repeats: Hashtable.Add throws on a duplicate title, so titles must
		' be unique across all templates.
		Dim SortedQue As New Hashtable
		For i As Integer = 1 To CurPaperConfig.TotalTempate

			QueXMLDoc = New XmlDocument
			Try
				QueXMLDoc.Load(CurPaperConfig.PaperPath + "\template_p" + i.ToString + ".tmp")
			Catch ex As Exception
				' A missing first template aborts with a message. A later failure ends the loop,
				' so the last readable template counts as the final page.
				If i = 1 Then
					MsgBox(My.Resources.Msg24, MsgBoxStyle.Information)
					Return
				Else
					Exit For
				End If
			End Try
			For Each xml_item As XmlNode In QueXMLDoc.SelectNodes("//itemlist/item")

				SortedQue.Add(xml_item.SelectSingleNode("title").InnerText, Nothing)
				reportQue.Rows.Add()
				reportQue.Rows(reportQue.RowCount - 1).Cells(0).Value = True
				reportQue.Rows(reportQue.RowCount - 1).Cells(1).Value = xml_item.SelectSingleNode("title").InnerText
				If IsQSConfigExist Then
					' A stored score is used only when exactly one matching node exists; zero or
					' several fall back to 1.
					If doc.SelectNodes("//papaerinfo/quescore/que_" + xml_item.SelectSingleNode("title").InnerText).Count = 1 Then
						reportQue.Rows(reportQue.RowCount - 1).Cells(2).Value = _
                            doc.SelectNodes("//papaerinfo/quescore/que_" + xml_item.SelectSingleNode("title").InnerText)(0).InnerText
					Else
						reportQue.Rows(reportQue.RowCount - 1).Cells(2).Value = 1
					End If
				Else
					reportQue.Rows(reportQue.RowCount - 1).Cells(2).Value = 1
				End If
				Identity.Items.Add(xml_item.SelectSingleNode("title").InnerText)
				' itemcounter runs across all templates, so the n-th item overall is matched to
				' structure cell n.
				If Not CurPaperConfig.StructureRow.Cell(itemcounter).Type = DataCell.DataType.image Then
					sqlinput1.Items.Add(xml_item.SelectSingleNode("title").InnerText)
				Else
					' Image columns are left out of sqlinput1, and their weight is the read-only
					' text "IMAGE".
					reportQue.Rows(reportQue.RowCount - 1).Cells(2).Value = "IMAGE"
					reportQue.Rows(reportQue.RowCount - 1).Cells(2).ReadOnly = True
				End If
				itemcounter = itemcounter + 1
			Next
		Next

		If IsQSConfigExist Then
			For Each que_node As XmlNode In doc.SelectSingleNode("//papaerinfo/quescore").ChildNodes
				' Nodes with more than one child hold a joined-question definition with action and
				' children; Substring(4) drops the "que_" prefix.
				If que_node.ChildNodes.Count > 1 Then
					Dim aq = New Dordatec.AddSpecQue.ReportQue(Dordatec.AddSpecQue.ReportQue.Types.JoinQue, que_node.Name.Substring(4), Nothing)
					aq.CurQueAction = _
						CInt([Enum].Parse(GetType(Dordatec.AddSpecQue.ReportQue.Actions), que_node.SelectSingleNode("action").InnerText))
					For Each cq As String In Split(que_node.SelectSingleNode("children").InnerText, ",")
						' Empty entries are skipped, so "a,b," yields two child questions.
						If Not cq = "" Then
							aq.ChildrenQues.Add( _
								New Dordatec.AddSpecQue.ReportQue(Dordatec.AddSpecQue.ReportQue.Types.RawQue, cq, Nothing))
						End If
					Next
					AddSpecQueFromQue(aq)
				End If
			Next
		End If
		ReLoadQueScoreSetting()
	End Sub
	Public Function InitCacheLabel() As Boolean
		Dim ArrayList As New List(Of ToolStripItem)

		' Matching labels are collected first and removed afterwards, because removing items
		' inside the For Each would invalidate its enumerator.
		For Each cl As ToolStripItem In ToolStrip_data_2.Items
			If cl.Name.StartsWith("cachelb_") Then
				ArrayList.Add(cl)
			End If
		Next
		For Each itm As ToolStripItem In ArrayList
			ToolStrip_data_2.Items.Remove(itm)
		Next

		' If MaxTempImgAllow is zero or less, no labels are added.
		For i As Integer = 1 To MaxTempImgAllow
			Dim tmp As New ToolStripLabel
			tmp.DisplayStyle = ToolStripItemDisplayStyle.Image
			tmp.Name = "cachelb_" + i.ToString
			tmp.Image = My.Resources.icon_1
			tmp.ToolTipText = My.Resources.Text22
			tmp.Margin = New Padding(5, 3, 0, 2)
			ToolStrip_data_2.Items.Add(tmp)
		Next
	End Function
	Public Sub report_counstructing()
		MsgBox(My.Resources.Msg26, MsgBoxStyle.Information)
		MainTabControl.SelectTab(3)
	End Sub
#Region "Report Constructing"

	Private Sub ReportAdpter(ByVal generator As IReportPlugin)
		' Page ids start at 1 and follow the order of CurPaperConfig.Template.
		Dim pageid As Integer = 1
		Dim tempArray As New List(Of Template)

		For Each temp As TemplateConfig In CurPaperConfig.Template
			Dim tmp As New Template
			tmp.BlankString = blankString
			tmp.DuplicateString = dupString
			tmp.PageID = pageid
			For Each item As XmlNode In temp.XML.SelectNodes("//itemlist/item")

				Dim tempQue As New Template.Question
				tempQue.Title = item.SelectSingleNode("title").InnerText
				tempQue.ColumnName = GetQueName(tempQue.Title)
				If item.SelectNodes("ismulti").Count > 0 Then
					tempQue.IsMultiple = Boolean.Parse(item.SelectSingleNode("ismulti").InnerText)
				End If

				For Each box As XmlNode In item.SelectNodes("boxlist/box")
					Dim tmpBox As New Template.Question.Box
					tmpBox.Label = box.SelectSingleNode("value").InnerText
					tmpBox.Value = box.SelectSingleNode("value").InnerText
					' An unparsable weight is only logged, and the box keeps its default weight.
					Try
						tmpBox.Weight = Double.Parse(box.SelectSingleNode("weight").InnerText)
					Catch ex As Exception
						Console.WriteLine("Invalid weight")
					End Try

					tempQue.Boxes.Add(tmpBox)
				Next
				tempQue.IsScorable = QueNeedOutput(tempQue.Title)
				tempQue.Weight = GetQuestionWeight(tempQue.Title)
				tmp.Questions.Add(tempQue)
			Next
			pageid = pageid + 1
			tempArray.Add(tmp)
		Next

		Dim datarowarray As New List(Of DataRow)

		For Each drow As DataGridViewRow In reportdatalist.Rows
			Dim tmpr As New DataRow
			' Column 0 is skipped. Index counts only the kept cells, so with columns 1 and 3
			' visible and 2 hidden the indexes are 0 and 1.
			For i As Integer = 1 To drow.Cells.Count - 1
				Dim curCell = drow.Cells(i)
				If (reportdatalist.Columns(curCell.ColumnIndex).Visible) Then
					Dim tmpcell As New DataRow.cell
					tmpcell.DisplayValue = curCell.Value.ToString()
					tmpcell.Values = New List(Of String)
					tmpcell.Values.Add(curCell.Value.ToString())
					tmpcell.Index = tmpr.Cells.Count
					tmpr.Cells.Add(tmpcell)
				End If
			Next

			'Insert to first if is answer
			If (drow.Cells("isanswer").Value.ToString = "1") Then
				' Answer rows go to the front. With several answer rows, the last one read ends up
				' first.
				datarowarray.Insert(0, tmpr)
			Else
				datarowarray.Add(tmpr)
			End If
		Next

		' The extension check ignores case. FileMode.Create overwrites an existing file, and any
		' other extension goes to the PDF writer.
		If savepath.Text.ToLower.EndsWith(".xls") Then
			Dim book As New NPOI.HSSF.UserModel.HSSFWorkbook()
			generator.WriteContentToExcel(book, datarowarray, tempArray)
			Using fs As New IO.FileStream(savepath.Text, IO.FileMode.Create)
				book.Write(fs)
			End Using
		Else
			generator.WriteContentToPDF(outputtitle.Text, datarowarray, tempArray, savepath.Text)
		End If

		If MsgBox(My.Resources.Msg31, MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
			Try
				' Opens the written file with its associated application; a failure is shown
				' rather than thrown.
				Process.Start(Replace(savepath.Text, "\", "/"))

			Catch ex As Exception
				MsgBox(ex.Message, MsgBoxStyle.Exclamation)
			End Try
		End If
	End Sub

	Public Function GetQuestionWeight(ByVal queName As String) As Integer
		GetQuestionWeight = 0
		' The first row whose title matches decides. With no match, or a non-numeric value such as
		' "IMAGE", the result is 0. CInt rounds halves to even, so "2.5" gives 2.
		For i As Integer = 0 To reportQue.RowCount - 1

			If (reportQue.Rows(i).Cells(1).Value.ToString = queName) Then
				If IsNumeric(reportQue.Rows(i).Cells(2).Value.ToString()) Then
					GetQuestionWeight = CInt(reportQue.Rows(i).Cells(2).Value.ToString)
				End If
				Exit For
			End If
		Next
	End Function
#End Region

End Class
