Imports OleDb
Imports System.Data.SqlClient

Public Class Setting
    Dim cmd As New OleDbCommand
    Dim updater As New OleDbCommand
    Dim reader As OleDbDataReader
    Dim acc As New OleDbConnection
    Public Function SaveKey() As Boolean
        ' Empty fields are checked in order, user name, then new password, then its confirmation,
        ' and focus goes to the first empty one; nothing is saved until all are filled and the two
        ' new passwords match.
        If (un.Text = "") Then
            un.Focus()
        ElseIf (psw.Text = "") Then
            psw.Focus()
        ElseIf (psw2.Text = "") Then
            psw2.Focus()
        ElseIf (psw2.Text <> psw.Text) Then
            MsgBox(My.Resources.Setting1, (MsgBoxStyle.Exclamation))
        Else
            Try
                updater.Connection = acc
                cmd.CommandText = "select un,psw from [SS_Account]"
                reader = cmd.ExecuteReader
                ' No stored row means no account yet, so the typed name and password are inserted
                ' directly; otherwise the stored row must match before it is overwritten.
                If Not reader.Read Then
                    ' OleDb binds "?" placeholders by position, so the names given to AddWithValue
                    ' are ignored and the values must be added in un, psw order.
                    updater.CommandText = "insert into [SS_Account] (un,psw)values(?,?)"
                    updater.Parameters.Clear()
                    updater.Parameters.AddWithValue("@un", MainForm.MD5Encode(un.Text))
                    updater.Parameters.AddWithValue("@psw", MainForm.MD5Encode(psw.Text))
                    updater.ExecuteNonQuery()
                    MsgBox(My.Resources.Setting2, MsgBoxStyle.Information)
                    Me.Close()
                Else
                    ' Only MD5Encode outputs are stored, so the typed user name and old password
                    ' are hashed the same way and compared as strings against the first row read.
                    If ((MainForm.MD5Encode(un.Text) = reader(0).ToString) And (MainForm.MD5Encode(opsw.Text) = reader(1).ToString)) Then
                        ' With no WHERE clause every row in SS_Account is rewritten.
                        updater.CommandText = "update [SS_Account] set un=?,psw=?"
                        updater.Parameters.Clear()
                        updater.Parameters.AddWithValue("@un", MainForm.MD5Encode(un.Text))
                        updater.Parameters.AddWithValue("@psw", MainForm.MD5Encode(psw.Text))
                        updater.ExecuteNonQuery()
                        MsgBox(My.Resources.Setting3, MsgBoxStyle.Information)
                        Me.Close()
                    Else
                        MsgBox(My.Resources.Setting4, MsgBoxStyle.Exclamation)
                    End If
                End If
                reader.Close()
                updater.Dispose()
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                ' Also runs when a command throws, so the reader is not left open on the shared
                ' connection.
                If reader IsNot Nothing Then reader.Close()
            End Try
        End If
    End Function
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        SaveKey()
    End Sub

    Private Sub Setting_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        acc.Close()
    End Sub

    Private Sub Setting_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp, TabControl1.KeyUp
        ' Escape closes the connection itself because the form is disposed rather than closed.
        If e.KeyValue = Keys.Escape Then
            acc.Close()
            Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Opens the one connection that every later command on this form reuses, so SaveKey and
    ''' Button1_Click only work after this handler has run; it is closed again on form closing or
    ''' Escape.
    ''' </summary>
    Private Sub Setting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        acc.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "/template/system.mdb;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;"
        acc.Open()
        cmd.Connection = acc
        cmd.CommandText = "select * from [SS_Account]"
        ' The delete button and the old-password box are enabled only when SS_Account has a row,
        ' e.g. an empty table gives Read = False, both stay disabled, and SaveKey then takes its
        ' insert path without checking the old password.
        reader = cmd.ExecuteReader
        ' The dialog is shown again after a password was set or removed: follow the account each time.
        Button1.Enabled = reader.Read
        opsw.Enabled = Button1.Enabled
        reader.Close()
        ' The tuning controls start from MainForm's current values rather than from the stored
        ' settings.
        bwcriticalvalueslider.Value = MainForm.BWCriticalValue
        numberofthreadip.Value = MainForm.MaxTempImgAllow
        bwlabel.Text = bwcriticalvalueslider.Value.ToString
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            updater.Connection = acc
            cmd.CommandText = "select un,psw from [SS_Account]"
            reader = cmd.ExecuteReader

            ' With no stored account nothing is deleted and no message is shown.
            If reader.Read Then
                If ((MainForm.MD5Encode(un.Text) = reader(0).ToString) And (MainForm.MD5Encode(opsw.Text) = reader(1).ToString)) Then
                    ' The delete has no WHERE clause, so the whole account table is cleared, which
                    ' re-enables the insert path in SaveKey.
                    updater.CommandText = "delete from [SS_Account]"
                    updater.Parameters.Clear()
                    updater.ExecuteNonQuery()
                    MsgBox(My.Resources.Setting5, MsgBoxStyle.Information)
                    Me.Close()
                Else
                    MsgBox(My.Resources.Setting4, MsgBoxStyle.Exclamation)
                End If
            End If
            reader.Close()
            updater.Dispose()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            If reader IsNot Nothing Then reader.Close()
        End Try
    End Sub


    Private Sub applybt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles applybt.Click
        ' The values are both persisted through EditSetting and copied into MainForm, so they
        ' apply at once without reloading the settings.
        MainForm.EditSetting("bwcriticalvalue", bwcriticalvalueslider.Value.ToString)
        MainForm.EditSetting("cachenumber", numberofthreadip.Value.ToString)
        MainForm.MaxTempImgAllow = numberofthreadip.Value
        MainForm.BWCriticalValue = bwcriticalvalueslider.Value
        MsgBox(donemsg.Text, MsgBoxStyle.Information)
    End Sub

    Private Sub bwcriticalvalueslider_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bwcriticalvalueslider.Scroll
        ' Keeps the label in step with the slider, as Setting_Load does for the initial value.
        bwlabel.Text = bwcriticalvalueslider.Value.ToString
    End Sub

    Private Sub cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cancel.Click
        Me.Close()
    End Sub
End Class
