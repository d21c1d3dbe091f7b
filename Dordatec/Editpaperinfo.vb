' Edits the settings kept in a paper folder's info.pap XML file, and renames the folder when the
' title changes. On load, FillPaperInfo copies the XML values into the form's controls, falling
' back to defaults and to MainForm.CurPaperConfig's thresholds. Save validates the inputs and
' writes each setting through MainForm.EditInfoData. When the edited folder is the paper currently
' open, Save also updates CurPaperConfig in memory. IsTheOpenedPaper and InitPaperTitle are set by
' FillPaperInfo and read by Save, so FillPaperInfo must run first. A changed title ends in
' ChangeFolderName, which moves the folder and refreshes MainForm's history and list.
Imports System.Windows.Forms

Imports System.Drawing.SystemIcons

Imports System.Xml

Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.rtf
Imports System.IO

Public Class EditPaperInfo
    ''' <summary>
    ''' Must be set before the form loads; the Load handler reads it from this field, and Save
    ''' writes every setting to this folder.
    ''' </summary>
    Public PaperPathToEdit As String = ""

    Private Sub EditPaperInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FillPaperInfo(PaperPathToEdit)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Save()
    End Sub
    ''' <summary>
    ''' Set once in FillPaperInfo; decides whether Save also pushes the values into
    ''' MainForm.CurPaperConfig and asks before renaming.
    ''' </summary>
    Private IsTheOpenedPaper As Boolean
    ''' <summary>
    ''' Title as read from the file; Save compares it with the text box to detect a rename. It stays
    ''' empty when the file has no single title node.
    ''' </summary>
    Private InitPaperTitle As String = ""
    Public Function FillPaperInfo(ByVal path As String) As Boolean
        Try
            ' Backslashes become forward slashes on both sides, so "C:\p\A" and "C:/p/A" compare
            ' equal. Any exception during the comparison counts as not the opened paper.
            IsTheOpenedPaper = path.Replace("\", "/") = MainForm.CurPaperConfig.PaperPath.Replace("\", "/")
        Catch ex As Exception
            IsTheOpenedPaper = False
        End Try

        Dim PaperInfoXml As XmlDocument = New XmlDocument
        ' With no info.pap, the controls keep their designer values and no message is shown.
        If System.IO.File.Exists(path & "/info.pap") Then
            Try
                PaperInfoXml.Load(path & "/info.pap")
            Catch ex As Exception
                MsgBox(My.Resources.Editpaper1 & vbCrLf & ex.Message)
                Exit Function
            End Try
            ' Every setting is read only when exactly one title element exists under the
            ' "papaerinfo" root, spelled as the file stores it.
            If PaperInfoXml.SelectNodes("//papaerinfo/title").Count = 1 Then
                title.Text = PaperInfoXml.SelectNodes("//papaerinfo/title").Item(0).InnerText
                InitPaperTitle = title.Text
                ' Checking a radio button runs its CheckedChanged handler, which overwrites the
                ' three threshold boxes with that style's defaults. The assignments further down
                ' then replace those values, so this step must come first.
                If PaperInfoXml.SelectNodes("//papaerinfo/boxstyle").Count = 1 Then
                    If PaperInfoXml.SelectNodes("//papaerinfo/boxstyle").Item(0).InnerText = "dotted" Then
                        RadioButton1.Checked = True
                    Else
                        RadioButton2.Checked = True
                    End If
                End If

                ' Each flag starts checked and is cleared only when its node's text is exactly
                ' "false". A missing node or any other text leaves it checked.
                autorotate.Checked = True
                If PaperInfoXml.SelectNodes("//papaerinfo/autorotate").Count = 1 Then
                    If PaperInfoXml.SelectNodes("//papaerinfo/autorotate").Item(0).InnerText = "false" Then
                        autorotate.Checked = False
                    End If
                End If
                autocorrect.Checked = True
                If PaperInfoXml.SelectNodes("//papaerinfo/autocorrect").Count = 1 Then
                    If PaperInfoXml.SelectNodes("//papaerinfo/autocorrect").Item(0).InnerText = "false" Then
                        autocorrect.Checked = False
                    End If
                End If
                ' Thresholds start from the open paper's in-memory values, even when another paper
                ' is being edited; a valid specialsetting then overrides them.
                maxlen.Text = MainForm.CurPaperConfig.CriticalValue.NoiseReductionMaxLength.ToString()
                minper.Text = MainForm.CurPaperConfig.CriticalValue.MinimunPercent.ToString()
                noofmean.Text = MainForm.CurPaperConfig.CriticalValue.TimesOfMean.ToString()

                If PaperInfoXml.SelectNodes("//papaerinfo/specialsetting").Count = 1 Then
                    ' Stored as "timesOfMean,minPercent,maxLength", the reverse of the box order.
                    ' For example, "2.5,40,12" gives noofmean 2.5, minper 40 and maxlen 12. Any
                    ' other field count shows a warning and keeps the earlier values.
                    Dim setting() As String = Split(PaperInfoXml.SelectNodes("//papaerinfo/specialsetting").Item(0).InnerText, ",")
                    If setting.Length = 3 Then
                        maxlen.Text = setting(2)
                        minper.Text = setting(1)
                        noofmean.Text = setting(0)
                    Else
                        MsgBox(My.Resources.Editpaper2, MsgBoxStyle.Exclamation)
                    End If
                End If
                autozoom.Checked = True
                If PaperInfoXml.SelectNodes("//papaerinfo/autozoom").Count = 1 Then
                    If PaperInfoXml.SelectNodes("//papaerinfo/autozoom").Item(0).InnerText = "false" Then
                        autozoom.Checked = False
                    End If
                End If
                movesmoothly.Checked = True
                If PaperInfoXml.SelectNodes("//papaerinfo/smoothmoving").Count = 1 Then
                    If PaperInfoXml.SelectNodes("//papaerinfo/smoothmoving").Item(0).InnerText = "false" Then
                        movesmoothly.Checked = False
                    End If
                End If

            End If
        End If
    End Function

    ''' <summary>
    ''' Renames in two moves through the sibling folder SmartShootOMR_TempFolder: parent/Old goes to
    ''' parent/SmartShootOMR_TempFolder/New, then to parent/New, and the temporary folder is
    ''' deleted.
    ''' </summary>
    Public Function ChangeFolderName(ByVal Path As String, ByVal NewFolderName As String) As Boolean
        Try
            Dim Currenttitle As String = New DirectoryInfo(Path).Name
            System.IO.Directory.CreateDirectory(System.IO.Directory.GetParent(Path).FullName & "/SmartShootOMR_TempFolder")

            Dim NewTempPaperPath As String = System.IO.Directory.GetParent(Path).FullName & "/SmartShootOMR_TempFolder/" & NewFolderName
            System.IO.Directory.Move(Path, NewTempPaperPath)
            System.IO.Directory.Move(NewTempPaperPath, System.IO.Directory.GetParent(Path).FullName & "/" & NewFolderName)
            System.IO.Directory.Delete(System.IO.Directory.GetParent(Path).FullName & "/SmartShootOMR_TempFolder")

            ' After the move, MainForm's history entry is switched from the old folder name to the
            ' new path, and the title is written into the moved folder's info.pap before the list
            ' reloads. On any exception the error is shown and False returned; steps already done
            ' are not undone.
            MainForm.EditPathHistory(Currenttitle, NewFolderName, System.IO.Directory.GetParent(Path).FullName & "/" & NewFolderName)
            MainForm.EditInfoData(System.IO.Directory.GetParent(Path).FullName & "/" & NewFolderName, "title", Me.title.Text)
            MainForm.loadquelist("")
            Return True
        Catch ex As Exception
            MsgBox(My.Resources.Editpaper3 & ex.Message, MsgBoxStyle.Exclamation)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Settings are written to the old path first, and the folder rename comes last so those writes
    ''' land before the move.
    ''' </summary>
    Public Function Save() As Boolean
        If title.Text = "" Then
            title.Focus()
            Return False
        End If
        If MainForm.IsValidTitle(Me.title.Text) = False Then
            MsgBox(My.Resources.Addnew2, MsgBoxStyle.Exclamation)
            Return False
        End If

        ' When a box is not numeric, each failing box takes focus in turn, so the last one checked
        ' keeps it: maxlen, then minper, then noofmean.
        If IsNumeric(noofmean.Text) And IsNumeric(minper.Text) And IsNumeric(maxlen.Text) Then
            If IsTheOpenedPaper Then
                ' CInt rounds to the nearest integer, ties to even, so "12.5" becomes 12 in memory
                ' while the file keeps the text as typed.
                MainForm.CurPaperConfig.CriticalValue.NoiseReductionMaxLength = CInt(maxlen.Text)
                MainForm.CurPaperConfig.CriticalValue.TimesOfMean = Single.Parse(noofmean.Text)
                MainForm.CurPaperConfig.CriticalValue.MinimunPercent = CInt(minper.Text)
            End If
            ' Written in the same order FillPaperInfo splits it.
            MainForm.EditInfoData(PaperPathToEdit, "specialsetting", noofmean.Text & "," & minper.Text & "," & maxlen.Text)
        Else
            If Not IsNumeric(noofmean.Text) Then
                noofmean.Focus()
            End If
            If Not IsNumeric(minper.Text) Then
                minper.Focus()
            End If
            If Not IsNumeric(maxlen.Text) Then
                maxlen.Focus()
            End If
            Return False
        End If

        ' FillPaperInfo treats any value other than "dotted" as solid.
        If RadioButton1.Checked Then
            MainForm.EditInfoData(PaperPathToEdit, "boxstyle", "dotted")
        Else
            MainForm.EditInfoData(PaperPathToEdit, "boxstyle", "solid")
        End If

        ' Each flag is stored as the text "true" or "false", and mirrored into CurPaperConfig only
        ' for the opened paper.
        If autorotate.Checked Then
            If IsTheOpenedPaper Then
                MainForm.CurPaperConfig.AutoRotate = True
            End If
            MainForm.EditInfoData(PaperPathToEdit, "autorotate", "true")
        Else
            If IsTheOpenedPaper Then
                MainForm.CurPaperConfig.AutoRotate = False
            End If
            MainForm.EditInfoData(PaperPathToEdit, "autorotate", "false")
        End If
        If autocorrect.Checked Then
            If IsTheOpenedPaper Then
                MainForm.CurPaperConfig.AutoCorrect = True
            End If
            MainForm.EditInfoData(PaperPathToEdit, "autocorrect", "true")
        Else
            If IsTheOpenedPaper Then
                MainForm.CurPaperConfig.AutoCorrect = False
            End If
            MainForm.EditInfoData(PaperPathToEdit, "autocorrect", "false")
        End If

        If movesmoothly.Checked Then
            If IsTheOpenedPaper Then
                MainForm.CurPaperConfig.MoveSmoothly = True
            End If
            MainForm.EditInfoData(PaperPathToEdit, "smoothmoving", "true")
        Else
            If IsTheOpenedPaper Then
                MainForm.CurPaperConfig.MoveSmoothly = False
            End If
            MainForm.EditInfoData(PaperPathToEdit, "smoothmoving", "false")
        End If

        If autozoom.Checked Then
            If IsTheOpenedPaper Then
                MainForm.CurPaperConfig.AutoZoom = True
            End If
            MainForm.EditInfoData(PaperPathToEdit, "autozoom", "true")
        Else
            If IsTheOpenedPaper Then
                MainForm.CurPaperConfig.AutoZoom = False
            End If
            MainForm.EditInfoData(PaperPathToEdit, "autozoom", "false")
        End If

        ' A rename runs only if the title differs from the loaded one. For the opened paper, the
        ' user must confirm and the paper is closed before its folder is moved. Declining disposes
        ' the form, and the settings already written stay in the file.
        If InitPaperTitle <> title.Text Then
            If IsTheOpenedPaper Then
                If MsgBox(My.Resources.Editpaper4, vbYesNo) = vbYes Then
                    MainForm.ClosePaper()
                    If Not ChangeFolderName(PaperPathToEdit, Me.title.Text) Then
                        Return False
                    End If
                Else
                    Me.Dispose()
                End If
            Else
                If Not ChangeFolderName(PaperPathToEdit, Me.title.Text) Then
                    Return False
                End If
            End If
        End If

        MsgBox(My.Resources.Editpaper5, MsgBoxStyle.Information)
        ' Setting DialogResult closes a modally shown form with OK.
        DialogResult = Windows.Forms.DialogResult.OK
        Return True
    End Function

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Closes with Cancel and writes nothing.
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        ' The default string is read as maxlen, minper, noofmean, the reverse of specialsetting's
        ' order; for example, "12,40,2.5" gives maxlen 12. The handler runs whenever Checked
        ' changes, both when checking and unchecking, and also when code sets it.
        maxlen.Text = Split(MainForm.DefaultSettingForDotted, ",")(0)
        minper.Text = Split(MainForm.DefaultSettingForDotted, ",")(1)
        noofmean.Text = Split(MainForm.DefaultSettingForDotted, ",")(2)
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        ' Same as the dotted handler, using the solid-style defaults in the same field order.
        maxlen.Text = Split(MainForm.DefaultSettingForSolid, ",")(0)
        minper.Text = Split(MainForm.DefaultSettingForSolid, ",")(1)
        noofmean.Text = Split(MainForm.DefaultSettingForSolid, ",")(2)
    End Sub
End Class
