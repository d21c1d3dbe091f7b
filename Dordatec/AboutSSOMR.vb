Partial Public NotInheritable Class AboutSSOMR

    Private Sub AboutBox1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' 添加程序集信息到窗体标题之后
        Me.Text &= MainForm.ProductName

        ' 初始化对话框
        Me.LabelProductName.Text = MainForm.ProductName
        Me.LabelVersion.Text &= "1.8.0"
        Me.LabelCopyright.Text &= "Example Author"
        Me.LabelCompanyName.Text &= "Example Studio"
        ' The description appends the licensee name read from MainForm's reg_user control, then
        ' contact lines separated by CRLF.
        Me.TextBoxDescription.Text &= "This copy of Smartshoot is licensed to " & MainForm.reg_user.Text & vbCrLf & _
        "Website:http://www.vendor.example" & vbCrLf & "Support:support@vendor.example" & vbCrLf & "Enquiry:info@vendor.example"
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

End Class
