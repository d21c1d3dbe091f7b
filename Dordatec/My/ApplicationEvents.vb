Namespace My
    Partial Friend Class MyApplication
        ''' <summary>
        ''' The language chosen in the menu (config.xml's language) takes effect here, before the
        ''' main form is built.
        ''' </summary>
        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            Dim config As New Xml.XmlDocument With {.XmlResolver = Nothing}
            config.Load(System.Windows.Forms.Application.StartupPath & "/config.xml")
            Dim language As Xml.XmlNode = config.SelectSingleNode("//setting/language")
            If language IsNot Nothing AndAlso language.InnerText <> "" Then
                Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(language.InnerText)
            End If
        End Sub
    End Class
End Namespace
