' Stand-in for the Flash ActiveX player (AxShockwaveFlashObjects.AxShockwaveFlash), which is a
' renderer that cannot be had here. It plays nothing: it shows the movie's name and the variables
' sent to it, and lets a person (the command and args boxes and the Send button) or a test
' (RaiseFSCommand) raise the FSCommand event that the movie would raise.
Namespace AxShockwaveFlashObjects

    Public Class _IShockwaveFlashEvents_FSCommandEvent
        Public command As String
        Public args As String

        Public Sub New(ByVal command As String, ByVal args As String)
            Me.command = command
            Me.args = args
        End Sub
    End Class

    Public Delegate Sub _IShockwaveFlashEvents_FSCommandEventHandler(ByVal sender As Object, ByVal e As _IShockwaveFlashEvents_FSCommandEvent)

    Public Class AxShockwaveFlash
        Inherits UserControl

        Private _movie As String = ""
        Private ReadOnly log As New ListBox
        Private ReadOnly commandBox As New TextBox
        Private ReadOnly argsBox As New TextBox
        Private ReadOnly sendButton As New Button

        ''' <summary>Every variable set so far, by name, the last value kept.</summary>
        Public ReadOnly Variables As New Dictionary(Of String, String)

        Public Event FSCommand As _IShockwaveFlashEvents_FSCommandEventHandler

        Public Sub New()
            Dim bar As New Panel With {.Dock = DockStyle.Bottom, .Height = 26}
            commandBox.SetBounds(2, 2, 110, 22)
            argsBox.SetBounds(116, 2, 220, 22)
            sendButton.SetBounds(340, 1, 70, 24)
            sendButton.Text = "Send"
            AddHandler sendButton.Click, Sub() RaiseFSCommand(commandBox.Text, argsBox.Text)
            bar.Controls.AddRange(New Control() {commandBox, argsBox, sendButton})
            log.Dock = DockStyle.Fill
            log.IntegralHeight = False
            Controls.Add(log)
            Controls.Add(bar)
            Size = New Size(420, 300)
            log.Items.Add("Movie: ")
        End Sub

        Public Property Movie As String
            Get
                Return _movie
            End Get
            Set(ByVal value As String)
                _movie = value
                log.Items(0) = "Movie: " & value
            End Set
        End Property

        Public Sub Play()
        End Sub

        Public Sub SetVariable(ByVal name As String, ByVal value As String)
            Variables(name) = value
            log.Items.Add(name & " = " & value)
        End Sub

        Public Sub RaiseFSCommand(ByVal command As String, ByVal args As String)
            RaiseEvent FSCommand(Me, New _IShockwaveFlashEvents_FSCommandEvent(command, args))
        End Sub
    End Class
End Namespace
