''' <summary>
''' Flash ActiveX host that drops right-button-down messages, so the player's context menu never
''' opens; every other message goes to the base control.
''' </summary>
Friend Class MyFLashPlayer
    Inherits AxShockwaveFlashObjects.AxShockwaveFlash

#Region "以下是禁止右菜单的代码"

    Private Const WM_RBUTTONDOWN As Integer = &H204


    Private Const WM_LBUTTONDOWN As Integer = &H201

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Select Case m.Msg
            Case WM_RBUTTONDOWN '禁止右键菜单
                Return
            Case Else
                MyBase.WndProc(m)
        End Select


    End Sub

#End Region


End Class
