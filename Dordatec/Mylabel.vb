''' <summary>
''' A control that the user can drag and delete. The container constructor chains to the
''' parameterless one, adds the control to the container when given and keeps par in MyParent. Its
''' context menu's Delete item disposes the control. A mouse press sets IsOnMe and release clears
''' it; in between, each move shifts Left and Top by the cursor's offset from the control's center,
''' e.g. Width 40 and e.X 30 moves it 10 right.
''' </summary>
Public Class Mylabel

    Public MyParent As Control
    Private IsOnMe As Boolean = False
    Public IsFixed As Boolean
    Sub New(ByVal container As System.ComponentModel.IContainer, ByRef par As Control)
        MyClass.New()
        If container IsNot Nothing Then
            container.Add(Me)
        End If
        MyParent = par


    End Sub
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.AutoSize = True
        Me.BorderStyle = BorderStyle.FixedSingle
        Dim g_Menu As New ContextMenuStrip
        Dim m As New ToolStripMenuItem("Delete")
        AddHandler m.Click, AddressOf delme
        g_Menu.Items.Add(m)
        Me.Font = New Font("Arial", 10, FontStyle.Bold)
        Me.ContextMenuStrip = g_Menu
        Me.BackColor = Color.White
        Me.Cursor = Cursors.Hand

    End Sub
    Sub delme(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Dispose()
    End Sub
    Public Sub SetFont(ByVal f As Font)
        Me.Font = f
    End Sub
    Private Sub Mylabel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        IsOnMe = True
    End Sub

    Private Sub Mylabel_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        If (IsOnMe) Then
            Me.Left += (e.X - CInt(Me.Width / 2))
            Me.Top += (e.Y - CInt(Me.Height / 2))
        End If
    End Sub

    Private Sub Mylabel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        IsOnMe = False
    End Sub
End Class
