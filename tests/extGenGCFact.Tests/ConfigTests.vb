Imports C1.Win.C1Input
Imports Syvoza.slCommun
Imports Syvoza.slTools
Imports Xunit

''' <summary>
''' The configuration dialog, opened by the ribbon's "Envoi Factures" (frmDetail.SendFact).
''' </summary>
Public Class ConfigTests

    ''' <summary>
    ''' The file the dialog's OK writes; TestHost.Reset deletes it, so its existence after a test
    ''' shows whether OK was accepted.
    ''' </summary>
    Private ReadOnly configFile As String = Application.StartupPath & "\extGenGCFact.config.xml"
    Private ReadOnly ui As New UiSteps

    Public Sub New()
        ' Reset removes both settings files, rebuilds the database and calls InitModule, so every
        ' test starts with no saved dialog or mail settings.
        TestHost.Reset()
    End Sub

    <Fact>
    Public Sub Ok_SavesTheEditedValues_InitModuleReadsTheFile_AndCancelChangesNothing()
        ' Mail settings are saved first because, as the second test shows, OK is refused without
        ' them.
        Dim mailConfig As New cMailConfig With {.SmtpServer = "localhost", .Sender = "factures@example.org"}
        mailConfig.Save()
        ' The step only runs once SendFact shows the dialog: the UiSteps timer finds the visible
        ' frmGenGCFact and runs the action on it.
        ui.Add(Of frmGenGCFact)(
            Sub(f)
                UiSteps.Find(Of CheckBox)(f, "chkAutoGen").Checked = True
                ' Today plus 6.5 hours is 06:30, which the assert below reads back from the saved
                ' startTime's time of day.
                UiSteps.Find(Of C1DateEdit)(f, "txtHeureGen").Value = Today.AddHours(6.5)
                UiSteps.Find(Of TextBox)(f, "tbMailTitle").Text = "Vos factures"
                UiSteps.Find(Of C1TextBox)(f, "tbMailMessage").Value = "Bonjour"
                UiSteps.Find(Of Button)(f, "btOK").PerformClick()
            End Sub)
        ' SendFact blocks while the dialog is modal; the queued steps run from its message loop,
        ' so AllDone is meaningful only after it returns.
        frmDetail.SendFact()
        Assert.True(ui.AllDone)
        ' LoadConfig returns the given default when the file is missing, so a refused OK would
        ' show up as failed value asserts rather than a read error.
        Dim saved = CType(cXMLConfig.LoadConfig(configFile, New cPrintFactClientConfig), cPrintFactClientConfig)
        Assert.True(saved.AutoGenerateFactClient)
        Assert.Equal(New TimeSpan(6, 30, 0), DateTime.Parse(saved.startTime).TimeOfDay)
        Assert.Equal({"Vos factures", "Bonjour"}, {saved.MailTitle, saved.MailContent})

        ' The file is changed outside the dialog and InitModule is called again, so the dialog
        ' must show the file's title, not a remembered one.
        saved.MailTitle = "Relevé"
        cXMLConfig.SaveConfig(configFile, saved)
        Dim before = IO.File.ReadAllText(configFile)
        frmDetail.InitModule()
        Dim shownTitle As String = Nothing, hourEditable As Boolean
        ui.Add(Of frmGenGCFact)(
            Sub(f)
                shownTitle = UiSteps.Find(Of TextBox)(f, "tbMailTitle").Text
                ' The panel's Enabled state follows chkAutoGen, which the saved file has set.
                hourEditable = UiSteps.Find(Of Panel)(f, "pnlGenActive").Enabled
                UiSteps.Find(Of TextBox)(f, "tbMailTitle").Text = "Changé"
                UiSteps.Find(Of Button)(f, "btCancel").PerformClick()
            End Sub)
        frmDetail.SendFact()
        Assert.Equal("Relevé", shownTitle)
        Assert.True(hourEditable)
        ' Compared text for text: Cancel must not rewrite the file even though the title was
        ' edited.
        Assert.Equal(before, IO.File.ReadAllText(configFile))
    End Sub

    <Fact>
    Public Sub Ok_WithoutMailSettings_IsRefused_AndTheDialogStaysOpen()
        ' Starts True so the False assert proves the step really read the panel.
        Dim hourEditable As Boolean = True
        ui.Add(Of frmGenGCFact)(
            Sub(f)
                UiSteps.Find(Of CheckBox)(f, "chkAutoGen").Checked = False
                hourEditable = UiSteps.Find(Of Panel)(f, "pnlGenActive").Enabled
                UiSteps.Find(Of Button)(f, "btOK").PerformClick()
            End Sub)
        ' The refusal is a form titled "Erreur", matched by its title; closing it returns to the
        ' still-open dialog, which the next step cancels.
        ui.Add(Function(f) f.Text = "Erreur", Sub(f) f.Close())
        ui.Add(Of frmGenGCFact)(Sub(f) UiSteps.Find(Of Button)(f, "btCancel").PerformClick())
        frmDetail.SendFact()
        Assert.True(ui.AllDone)
        Assert.False(hourEditable)
        Assert.False(IO.File.Exists(configFile))
    End Sub

    <Fact>
    Public Sub MailOptions_OkKeepsTheSettings_CancelLeavesThem_AndTheDialogThenAcceptsOk()
        ui.Add(Of frmGenGCFact)(Sub(f) UiSteps.Find(Of Button)(f, "btMailOpt").PerformClick())
        ui.Add(Of frmMailOptions)(
            Sub(f)
                ' The options form's text boxes are taken in control order; the assert on
                ' SmtpServer below shows the first is the server.
                Dim fields = f.Controls.OfType(Of TextBox).ToList()
                fields(0).Text = "localhost"
                fields(1).Text = "factures@example.org"
                f.AcceptButton.PerformClick()
            End Sub)
        ui.Add(Of frmGenGCFact)(Sub(f) UiSteps.Find(Of Button)(f, "btMailOpt").PerformClick())
        ui.Add(Of frmMailOptions)(
            Sub(f)
                ' The server is cleared, then cancelled: the value saved by the first options
                ' dialog must survive.
                f.Controls.OfType(Of TextBox).First().Text = ""
                f.CancelButton.PerformClick()
            End Sub)
        ' OK is now accepted because the first options dialog saved mail settings.
        ui.Add(Of frmGenGCFact)(Sub(f) UiSteps.Find(Of Button)(f, "btOK").PerformClick())
        frmDetail.SendFact()
        Assert.True(ui.AllDone)
        Assert.Equal("localhost", cMailConfig.Load().SmtpServer)
        Assert.True(IO.File.Exists(configFile))
    End Sub

End Class
