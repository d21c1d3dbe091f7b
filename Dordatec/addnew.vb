''' <summary>
''' A dialog that creates a new project folder. On load it proposes a parent folder under the
''' startup path, named by year and month, and the user may pick another with a folder browser. On
''' confirm it checks the title, creates the folder and its image subfolder, copies a template
''' database, and writes info.pap and scandata.xml. It then hands the new path to MainForm and sends
''' WizardHandler a command. Closing or disposing the dialog re-enables MainForm.
''' </summary>
Public Class addnew
    ''' <summary>
    ''' Stays Nothing unless creation succeeds, when it becomes the project folder plus "/info.pap".
    ''' </summary>
    Public NewProjectFilePath As String = Nothing
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Dispose()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        fbd1.SelectedPath = Me.savepath.Text
        If fbd1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.savepath.Text = fbd1.SelectedPath
        End If
    End Sub

    Private Sub addnew_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Runs on disposal however the dialog ends, so the main window is always usable again.
        MainForm.Enabled = True
        MainForm.Focus()
    End Sub

    Private Sub addnew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The month is not zero-padded: March gives a suffix of "_3", not "_03".
        Dim m As String = CStr(Year(Now)) + "_" + CStr(Month(Now))
        savepath.Text = Application.StartupPath & "/questionaire/" & m
        ' Packs both sizes into one number as width*10000+height, so 500 by 300 gives 5000300;
        ' this only separates cleanly while the height stays below 10000.
        Call WizardHandler.SendCmd(WizardHandler.Cmds.ShowNewBox, Me.Width * 10000 + Me.Height)
    End Sub

    Private Sub Button3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Sends 0 here, unlike the packed size on load and 1 on success.
        Call WizardHandler.SendCmd(WizardHandler.Cmds.ShowNewBox, 0)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub


    Private Sub Button2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim tlateset As String = ""
        Dim boxtype As String
        Dim pid As String
        Dim info As String
        Dim p As String
        If titlestr.Text = "" Then
            MsgBox(My.Resources.Addnew1, MsgBoxStyle.Information)
            titlestr.Focus()
        Else
            If MainForm.IsValidTitle(titlestr.Text) = False Then
                MsgBox(My.Resources.Addnew2, MsgBoxStyle.Information)
            Else
                ' Quotes are stripped after IsValidTitle has run, so the folder name can differ
                ' from the title that was checked.
                titlestr.Text = Replace(titlestr.Text, """", "")
                ' An existing folder aborts before anything is written, so an existing project is
                ' never overwritten.
                If IO.Directory.Exists(savepath.Text & "\" & titlestr.Text) = False Then
                    IO.Directory.CreateDirectory(savepath.Text & "\" & titlestr.Text)
                    IO.Directory.CreateDirectory(savepath.Text & "\" & titlestr.Text & "\image")
                Else
                    MsgBox(My.Resources.Addnew3, MsgBoxStyle.Exclamation)
                    Exit Sub
                End If
                ' The chosen settings string is written into info.pap verbatim.
                If RadioButton1.Checked = True Then '選擇大螢幕
                    tlateset = "1.3,5,15"
                    boxtype = "dotted"
                    p = "false"
                Else
                    tlateset = "1.2,20,10"
                    boxtype = "solid"
                    p = "true"
                End If
                pid = savepath.Text & "/" & titlestr.Text
                ' File.Copy here does not overwrite, but the folder was just created, so no
                ' data.mdb is there yet.
                System.IO.File.Copy(System.Windows.Forms.Application.StartupPath & "/template/db.mdb", pid & "\data.mdb")
                info = "<?xml version=""1.0"" encoding=""utf-8""?>" & _
                    "<papaerinfo>" & _
                    "<title><![CDATA[" & titlestr.Text & "]]></title>" & _
                    "<specialsetting>" & tlateset & "</specialsetting>" & _
                    "<adddate><![CDATA[" & Now & "]]></adddate>" & _
                    "<boxstyle>" & boxtype & "</boxstyle>" & _
                    "<deleteborder>" & p & "</deleteborder>" & _
                    "</papaerinfo>"
                System.IO.File.AppendAllText(pid & "\info.pap", info)
                info = "<?xml version=""1.0"" standalone=""yes""?>" & _
                    "<DocumentElement>" & _
                    "<data />" & _
                    "<data />" & _
                    "</DocumentElement>"
                ' Seeds the scan data with two empty data rows.
                System.IO.File.AppendAllText(pid & "\scandata.xml", info)
                MsgBox(My.Resources.Addnew4, MsgBoxStyle.Information)
                ' MainForm is updated before NewProjectFilePath is set and the OK result closes
                ' the dialog.
                MainForm.AddPathHistory(titlestr.Text, pid)
                MainForm.loadquelist(pid)
                NewProjectFilePath = pid + "/info.pap"
                MainForm.ShowPaperInfo(pid)
                WizardHandler.SendCmd(WizardHandler.Cmds.ShowNewBox, 1)
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        End If
    End Sub

End Class
