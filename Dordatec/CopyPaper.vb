' Copies a paper folder into a new folder, either whole or as a blank copy that keeps the
' top-level files and page images but gets a fresh database from the template. On load the form
' suggests a numbered title, and the original folder's parent as the save location. The copy
' button checks the title and calls DoCopyPaper. DoCopyPaper picks a free folder name and copies,
' then records path, date and title through MainForm and reloads the question list.
Imports System.IO

Public Class CopyPaper

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Suggests the first "(n)" suffix, starting at 1, for which originalpath plus that suffix is
    ''' not an existing folder; e.g. if X(1) and X(2) exist, count ends at 3 and the title becomes
    ''' originalpaper's text plus "(3)".
    ''' </summary>
    Private Sub CopyPaper_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim newname As String = originalpath.Text
        Dim count As Integer = 1
        newname &= "(1)"
        While (Directory.Exists(newname))
            count += 1
            newname = originalpath.Text & "(" & count & ")"
        End While
        newpapertitle.Text = originalpaper.Text & "(" & count & ")"
        ' The copy is offered beside the original, in the original folder's parent.
        newsavepath.Text = New DirectoryInfo(originalpath.Text).Parent.FullName
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If (Not MainForm.IsValidTitle(newpapertitle.Text)) Then
            MsgBox(My.Resources.Resources.Addnew2, MsgBoxStyle.Information)
            Exit Sub
        End If

        DoCopyPaper(originalpath.Text, newsavepath.Text, newpapertitle.Text, rd_needdata.Checked)
    End Sub

    Public Function DoCopyPaper(ByVal OriginPath As String, ByVal SavePath As String, ByVal PaperTitle As String, ByVal NeedData As Boolean) As Boolean

        Dim curpath As String = OriginPath
        Dim newpath As String = ""

        Dim newi As Integer = 0

        If (Directory.Exists(curpath)) Then
            newpath = SavePath & "\" & PaperTitle

            ' If SavePath\PaperTitle is taken, tries the suffixes (0), (1) and so on and keeps the
            ' first free one, so the final folder name may differ from PaperTitle.
            While (Directory.Exists(newpath))
                newpath = SavePath & "\" & PaperTitle & "(" & newi & ")"
                If Not Directory.Exists(newpath) Then
                    Exit While
                End If

                newi = newi + 1

            End While

            ' Blank copy: only top-level files and the image files below are taken, and other
            ' subfolders are left behind.
            If Not NeedData Then
                Directory.CreateDirectory(newpath)

                Dim files() As String = Directory.GetFiles(OriginPath)
                Dim str As String

                For Each str In files
                    File.Copy(str, newpath & "/" & New FileInfo(str).Name())
                Next

                Directory.CreateDirectory(newpath & "/image")

                newi = 1
                ' Page images are copied while consecutive temp_pN.jpg files exist from N=1, so
                ' the first missing number stops the loop and later pages are skipped.
                While (File.Exists(curpath & "/image/temp_p" & newi & ".jpg"))
                    File.Copy(curpath & "/image/temp_p" & newi & ".jpg", newpath & "/image/temp_p" & newi & ".jpg")
                    newi = newi + 1
                End While

                If File.Exists(curpath & "/image/temp_sn.jpg") Then
                    File.Copy(curpath & "/image/temp_sn.jpg", newpath & "/image/temp_sn.jpg")
                End If

                ' Overwrite is needed because a data.mdb among the copied top-level files would
                ' already be there; the template replaces it, and the info is reset to a not-ready
                ' database with zero rows.
                File.Copy(Application.StartupPath & "/template/db.mdb", newpath & "\data.mdb", True)
                MainForm.EditInfoData(newpath, "databaseready", "false")

                MainForm.EditInfoData(newpath, "datarow", "0")

            Else
                CopyDirectory(curpath, newpath)
            End If

            MainForm.EditInfoData(newpath, "path", newpath)
            MainForm.EditInfoData(newpath, "adddate", Now.ToString())
            ' The title comes from the final folder name, so it includes any suffix added above.
            MainForm.EditInfoData(newpath, "title", New DirectoryInfo(newpath).Name())
            MainForm.loadquelist(newpath)
            Me.Dispose()
        Else
            MsgBox(My.Resources.Resources.Copypaper1, MsgBoxStyle.Exclamation)
            Exit Function
        End If
    End Function

    Public Sub CopyDirectory(ByVal SourcePath As String, ByVal DestPath As String, Optional ByVal Overwrite As Boolean = False)
        Dim SourceDir As New System.IO.DirectoryInfo(SourcePath)
        Dim DestDir As New System.IO.DirectoryInfo(DestPath)

        ' the source directory must exist, otherwise throw an exception
        If SourceDir.Exists Then

            ' if destination SubDir's parent SubDir does not exist throw an exception
            If Not DestDir.Parent.Exists Then
                Throw New System.IO.DirectoryNotFoundException _
                    ("Destination directory does not exist: " + DestDir.Parent.FullName)
            End If

            If Not DestDir.Exists Then
                DestDir.Create()
            End If

            ' copy all the files into the new destination
            For Each file As System.IO.FileInfo In SourceDir.GetFiles
                ' Without Overwrite, files already present in the destination are kept and no copy
                ' error is raised.
                If Overwrite Then
                    file.CopyTo(System.IO.Path.Combine(DestDir.FullName, file.Name), True)
                Else
                    If Not System.IO.File.Exists(System.IO.Path.Combine(DestDir.FullName, file.Name)) Then
                        file.CopyTo(System.IO.Path.Combine(DestDir.FullName, file.Name), False)
                    End If
                End If
            Next

            ' copy all the sub-directories using recursion
            For Each subdir As System.IO.DirectoryInfo In SourceDir.GetDirectories
                ' Each subfolder's destination parent is DestDir, which exists by now, so the
                ' parent check cannot fail during recursion.
                CopyDirectory(subdir.FullName, System.IO.Path.Combine(DestDir.FullName, subdir.Name), Overwrite)
            Next

        Else
            Throw New System.IO.DirectoryNotFoundException _
                ("Source directory does not exist: " + SourceDir.FullName)
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The folder dialog opens at the current save path, and cancelling leaves that path
        ' unchanged.
        fbd1.SelectedPath = newsavepath.Text
        If fbd1.ShowDialog() = DialogResult.OK Then
            newsavepath.Text = fbd1.SelectedPath
        End If
    End Sub
End Class
