''' <summary>
''' Commands between the new-paper wizard and the main form. SendCmd hands a command and its value
''' to HandleCmd, the receiver that the main form's message filter also calls; HandleCmd keeps the
''' last value of each command.
''' </summary>
Public Class WizardHandler
    Public Enum Cmds As Integer
        ShowNewBox = 1
    End Enum

    Public Shared ReadOnly State As New Dictionary(Of Cmds, Integer)

    Public Shared Sub SendCmd(ByVal cmd As Cmds, ByVal value As Integer)
        HandleCmd(cmd, value)
    End Sub

    Public Shared Sub HandleCmd(ByVal wParam As Integer, ByVal lParam As Integer)
        SyncLock State
            State(CType(wParam, Cmds)) = lParam
        End SyncLock
    End Sub
End Class
