' Stand-in for the host's slCommun dialogs: the general mail settings, the date range and the
' status window.

Namespace Syvoza.slCommun

    ''' <summary>
    ''' Small dialog with a row of labelled fields and OK and Cancel buttons.
    ''' </summary>
    Public Class frmFieldsDlg
        Inherits Form

        Private row As Integer

        Public Sub New(title As String)
            Text = title
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterParent
            ClientSize = New Size(320, 150)
            Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(150, 115)}
            Dim cancel As New Button With {.Text = "Annuler", .DialogResult = DialogResult.Cancel, .Location = New Point(235, 115)}
            Controls.AddRange({ok, cancel})
            AcceptButton = ok
            CancelButton = cancel
        End Sub

        Protected Sub AddField(label As String, field As Control)
            Controls.Add(New Label With {.Text = label, .Location = New Point(10, 15 + row * 30), .AutoSize = True})
            field.Location = New Point(120, 12 + row * 30)
            field.Width = 190
            Controls.Add(field)
            row += 1
        End Sub
    End Class

    ''' <summary>
    ''' Edits the general mail settings; OK saves them.
    ''' </summary>
    Public Class frmMailOptions
        Inherits frmFieldsDlg

        Private ReadOnly cfg As cMailConfig = cMailConfig.Load()
        Private ReadOnly tbServer As New TextBox With {.Text = cfg.SmtpServer}
        Private ReadOnly nudPort As New NumericUpDown With {.Maximum = 65535, .Value = cfg.Port}
        Private ReadOnly tbSender As New TextBox With {.Text = cfg.Sender}

        Public Sub New()
            MyBase.New("Options de mail")
            AddField("Serveur SMTP", tbServer)
            AddField("Port", nudPort)
            AddField("Expéditeur", tbSender)
        End Sub

        Protected Overrides Sub OnFormClosed(e As FormClosedEventArgs)
            If DialogResult = DialogResult.OK Then
                cfg.SmtpServer = tbServer.Text
                cfg.Port = CInt(nudPort.Value)
                cfg.Sender = tbSender.Text
                cfg.Save()
            End If
            MyBase.OnFormClosed(e)
        End Sub
    End Class

    ''' <summary>
    ''' Asks for a range of dates, today to today at first.
    ''' </summary>
    Public Class frmEnterDates
        Inherits frmFieldsDlg

        Private ReadOnly dtStart As New DateTimePicker With {.Format = DateTimePickerFormat.Short}
        Private ReadOnly dtEnd As New DateTimePicker With {.Format = DateTimePickerFormat.Short}

        Public Sub New()
            MyBase.New("Dates")
            AddField("Du", dtStart)
            AddField("Au", dtEnd)
        End Sub

        Public ReadOnly Property StartDate As DateTime
            Get
                Return dtStart.Value
            End Get
        End Property

        Public ReadOnly Property EndDate As DateTime
            Get
                Return dtEnd.Value
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Window that says what runs while the program works.
    ''' </summary>
    Public Class frmStatus
        Inherits Form

        Public Enum StatusImageEnum
            Wait
        End Enum

        Public Property DisplayImage As StatusImageEnum
        Private ReadOnly lblText As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}

        Public Sub New()
            FormBorderStyle = FormBorderStyle.FixedToolWindow
            StartPosition = FormStartPosition.CenterScreen
            ClientSize = New Size(360, 60)
            Controls.Add(lblText)
        End Sub

        Public Overloads Sub Show(text As String)
            lblText.Text = text
            UseWaitCursor = DisplayImage = StatusImageEnum.Wait
            Show()
            Refresh()
        End Sub
    End Class

End Namespace
