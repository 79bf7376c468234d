Imports System.IO
Imports System.Reflection
Imports PdfSharp.Pdf.IO
Imports Syvoza.slCommun
Imports Xunit

''' <summary>
''' cPrintFactClient.ProcessSendMails on a database made from the module's schema, mailing to a
''' fake SMTP server.
''' </summary>
Public Class GenerationTests
    Implements IDisposable

    ''' <summary>
    ''' The folder where runs write client PDFs and GenFactAuto.log; TestHost.Reset deletes it
    ''' before each test.
    ''' </summary>
    Private ReadOnly factFolder As String = Application.StartupPath & "\Factures"
    Private ReadOnly smtp As New SmtpSink
    ''' <summary>
    ''' Points mail at the sink's free loopback port; saved in the constructor after Reset, which
    ''' deletes MailOptions.config.xml.
    ''' </summary>
    Private ReadOnly mailConfig As New cMailConfig With {.SmtpServer = "localhost", .Port = smtp.Port, .Sender = "factures@example.org"}

    Public Sub New()
        ' Reset must come first: it recreates the database, so clients added before it would be
        ' lost.
        TestHost.Reset()
        TestHost.AddClient(1, "Dupont", "dupont@example.org")
        TestHost.AddClient(2, "Martin", "martin@example.org")
        mailConfig.Save()
        ' Set directly so generation tests need not go through the dialog.
        cPrintFactClient.Config = New cPrintFactClientConfig With {.MailTitle = "Vos factures"}
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Stopping the listener makes the serving thread's accept throw and end.
        smtp.Dispose()
    End Sub

    Private Function PageCount(file As String) As Integer
        ' Import mode is enough to read the page count without editing the file.
        Return PdfReader.Open(factFolder & "\" & file, PdfDocumentOpenMode.Import).PageCount
    End Function

    Private Function MailTo(address As String) As String
        ' Single throws on zero or several matches, so each call also checks exactly one mail went
        ' to the address; the sink keeps the RCPT lines, which carry "<address>".
        Return smtp.Messages.Single(Function(m) m.Contains("<" & address & ">"))
    End Function

    <Fact>
    Public Sub TwoClients_GetOneMergedPdfAndOneMailEach_AndInvoicesAreMarkedSent()
        ' Invoices 1 and 2 go to client 1 and invoice 3 to client 2; quantity 3 makes invoice 2 a
        ' free invoice, the others invoices of deliveries.
        TestHost.AddInvoice(1, "F1", #12/2/2026#, 1)
        TestHost.AddInvoice(2, "F2", #12/3/2026#, 1, quantity:=3)
        TestHost.AddInvoice(3, "F3", #12/3/2026#, 2)
        ' The run's log is the failure message, so a failed run shows why.
        Assert.True(cPrintFactClient.ProcessSendMails(#12/1/2026#, #12/3/2026#), cPrintFactClient.GenerationLog)

        ' The file is named from the client name and the first and last day as yyyyMMdd joined by
        ' "_"; client 1's two invoices give two pages.
        Assert.Equal(2, PageCount("Dupont 20261201_20261203.pdf"))
        Assert.Equal(1, PageCount("Martin 20261201_20261203.pdf"))
        Assert.Equal(2, smtp.Messages.Count)
        Assert.Contains("Subject: Vos factures", MailTo("dupont@example.org"))
        Assert.Contains("Dupont 20261201_20261203.pdf", MailTo("dupont@example.org"))
        Assert.True(TestHost.IsSent(1) And TestHost.IsSent(2) And TestHost.IsSent(3))
        ' The operations log lists a client's invoice numbers separated by ";".
        Assert.Contains("Envoi des factures N° F1;F2 à Dupont", File.ReadAllText(Application.StartupPath & "\Operations.log"))

        ' A second run over the same range finds every invoice marked sent, so no new mail is
        ' sent.
        Assert.True(cPrintFactClient.ProcessSendMails(#12/1/2026#, #12/3/2026#))
        Assert.Equal(2, smtp.Messages.Count)
    End Sub

    <Fact>
    Public Sub GenerateNow_InTheDialog_SendsTheChosenDays_AndShowsTheLogWhenAClientFails()
        TestHost.AddInvoice(1, "F1", #12/2/2026#, 1)
        ' Client 9 has no FournMag row, so that client fails while client 1 is still sent, and the
        ' dialog shows the log in a form titled "Erreur de génération".
        TestHost.AddInvoice(2, "F2", #12/2/2026#, 9)
        Dim ui As New UiSteps
        ui.Add(Of frmGenGCFact)(Sub(f) UiSteps.Find(Of Button)(f, "btGenerateNow").PerformClick())
        ui.Add(Of frmEnterDates)(
            Sub(f)
                ' Both pickers get the same day, so the file name below carries a single yyyyMMdd
                ' instead of a range.
                For Each picker In f.Controls.OfType(Of DateTimePicker)()
                    picker.Value = #12/2/2026#
                Next
                f.AcceptButton.PerformClick()
            End Sub)
        ui.Add(Function(f) f.Text = "Erreur de génération", Sub(f) f.Close())
        ui.Add(Of frmGenGCFact)(Sub(f) UiSteps.Find(Of Button)(f, "btCancel").PerformClick())
        frmDetail.SendFact()
        Assert.True(ui.AllDone)
        Assert.Contains("Dupont 20261202.pdf", MailTo("dupont@example.org"))
        Assert.True(TestHost.IsSent(1))
    End Sub

    <Fact>
    Public Sub GenerateNow_WhenTheRunFailsAsAWhole_ShowsTheError_AndHidesTheStatus()
        ' Without this table the whole run fails, not one client.
        TestHost.Execute("DROP TABLE LivraisonRetour")
        Dim ui As New UiSteps
        ui.Add(Of frmGenGCFact)(Sub(f) UiSteps.Find(Of Button)(f, "btGenerateNow").PerformClick())
        ui.Add(Of frmEnterDates)(Sub(f) f.AcceptButton.PerformClick())
        ui.Add(Function(f) f.Text = "Erreur de génération", Sub(f) f.Close())
        ui.Add(Of frmGenGCFact)(Sub(f) UiSteps.Find(Of Button)(f, "btCancel").PerformClick())
        frmDetail.SendFact()
        Assert.True(ui.AllDone)
        ' The status form shown during the run must not stay visible after the error.
        Assert.DoesNotContain(Application.OpenForms.OfType(Of frmStatus)(), Function(s) s.Visible)
    End Sub

    <Fact>
    Public Sub Forced_SendsInvoicesAlreadySent()
        TestHost.AddInvoice(1, "F1", #12/2/2026#, 1, sent:=True)
        ' The third argument forces sending, so the invoice already marked sent is included.
        Assert.True(cPrintFactClient.ProcessSendMails(#12/2/2026#, #12/2/2026#, True))
        Assert.Equal(1, PageCount("Dupont 20261202.pdf"))
        Assert.Single(smtp.Messages)
    End Sub

    <Fact>
    Public Sub MailFailure_FailsAndLeavesInvoicesUnsent_AndRemovesTheInvoiceFiles()
        TestHost.AddInvoice(1, "F1", #12/2/2026#, 1)
        ' With the sink stopped, the connection is refused and the client's mail fails.
        smtp.Dispose()
        ' The count is taken before the run; an equal count after shows the run removed the
        ' temporary files it made.
        Dim tempFiles = Directory.GetFiles(Path.GetTempPath(), "tmp*.tmp").Length
        Assert.False(cPrintFactClient.ProcessSendMails(#12/2/2026#, #12/2/2026#))
        Assert.Contains("ERREUR d'envoi", cPrintFactClient.GenerationLog)
        Assert.False(TestHost.IsSent(1))
        Assert.Equal(tempFiles, Directory.GetFiles(Path.GetTempPath(), "tmp*.tmp").Length)
    End Sub

    <Fact>
    Public Sub ExistingClientPdf_IsKept_AndTheNewOneGetsASuffix()
        TestHost.AddInvoice(1, "F1", #12/2/2026#, 1)
        Directory.CreateDirectory(factFolder)
        ' The earlier file must stay as it is and the new PDF take the "_1" suffix.
        File.WriteAllText(factFolder & "\Dupont 20261202.pdf", "earlier run")
        Assert.True(cPrintFactClient.ProcessSendMails(#12/2/2026#, #12/2/2026#))
        Assert.Equal("earlier run", File.ReadAllText(factFolder & "\Dupont 20261202.pdf"))
        Assert.Contains("Dupont 20261202_1.pdf", MailTo("dupont@example.org"))
    End Sub

    <Fact>
    Public Sub ClientNameWithACharacterBarredFromFileNames_IsSentUnderAFileNameWithoutIt()
        ' "/" cannot appear in a file name; the expected name has a space in its place.
        TestHost.AddClient(3, "Durand/Fils", "durand@example.org")
        TestHost.AddInvoice(1, "F1", #12/2/2026#, 3)
        Assert.True(cPrintFactClient.ProcessSendMails(#12/2/2026#, #12/2/2026#), cPrintFactClient.GenerationLog)
        Assert.Contains("Durand Fils 20261202.pdf", MailTo("durand@example.org"))
    End Sub

    <Fact>
    Public Sub NoInvoiceInRange_Succeeds_AndEachRunIsAppendedToTheLog()
        ' This invoice falls outside the range, so both runs succeed and send nothing.
        TestHost.AddInvoice(1, "F1", #12/1/2026#, 1)
        Assert.True(cPrintFactClient.ProcessSendMails(#12/2/2026#, #12/3/2026#))
        Dim firstRun = cPrintFactClient.GenerationLog
        Assert.True(cPrintFactClient.ProcessSendMails(#12/2/2026#, #12/3/2026#))
        ' GenFactAuto.log keeps both runs in order, while GenerationLog holds only the latest run.
        Assert.Equal(firstRun & cPrintFactClient.GenerationLog, File.ReadAllText(factFolder & "\GenFactAuto.log"))
        Assert.Empty(smtp.Messages)
    End Sub

    <Fact>
    Public Sub ClientWithoutBillingEmail_IsSkipped()
        TestHost.AddClient(3, "Durand", Nothing)
        TestHost.AddInvoice(1, "F1", #12/2/2026#, 3)
        Assert.True(cPrintFactClient.ProcessSendMails(#12/2/2026#, #12/2/2026#))
        ' A client with no billing email is skipped silently: nothing in the log and the invoice
        ' stays unsent.
        Assert.DoesNotContain("Durand", cPrintFactClient.GenerationLog)
        Assert.False(TestHost.IsSent(1))
    End Sub

    <Fact>
    Public Sub ClientWithoutFournMagRow_FailsWithAGeneralError_AndTheOthersAreStillSent()
        TestHost.AddInvoice(1, "F1", #12/2/2026#, 9)
        TestHost.AddInvoice(2, "F2", #12/2/2026#, 1)
        ' The missing FournMag row for client 9 makes the run return False with a general error,
        ' yet client 1's invoice is still sent.
        Assert.False(cPrintFactClient.ProcessSendMails(#12/2/2026#, #12/2/2026#))
        Assert.Contains("ERREUR générale", cPrintFactClient.GenerationLog)
        Assert.True(TestHost.IsSent(2))
    End Sub

    ''' <summary>
    ''' The timer's tick with the planned run set to the given moment; returns the next planned run.
    ''' </summary>
    Private Function Tick(plannedRun As Date) As Date
        ' Reflection reaches the planned time and the tick handler, both private and Shared; the
        ' handler gets Nothing as sender.
        Dim nextGeneration = GetType(frmDetail).GetField("_nextGeneration", BindingFlags.NonPublic Or BindingFlags.Static)
        nextGeneration.SetValue(Nothing, plannedRun)
        GetType(frmDetail).GetMethod("genTimer_Tick", BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, {Nothing, EventArgs.Empty})
        Return CDate(nextGeneration.GetValue(Nothing))
    End Function

    <Fact>
    Public Sub TimerTick_OnceTheHourHasPassed_SendsTheInvoicesFromThePlannedDayToToday_AndMovesTheRunToTheNextDay()
        TestHost.AddInvoice(1, "F1", Today.AddDays(-1), 1)
        TestHost.AddInvoice(2, "F2", Today, 1)
        ' Planned 25 hours ago, so the run covers yesterday through today and both invoices; the
        ' next run is expected at the planned time of day tomorrow, about 23 hours ahead.
        Dim nextRun = Tick(Now.AddDays(-1).AddHours(-1))
        Assert.True(TestHost.IsSent(1) And TestHost.IsSent(2), cPrintFactClient.GenerationLog)
        Assert.InRange(nextRun, Now.AddHours(22), Now.AddHours(23))
    End Sub

    <Fact>
    Public Sub TimerTick_WhenTheRunFails_LogsTheError_AndPlansTheNextRun()
        TestHost.Execute("DROP TABLE LivraisonRetour")
        ' A failed run must still move the next run to about 23 hours ahead rather than retry at
        ' once.
        Dim nextRun = Tick(Now.AddHours(-1))
        Assert.Contains("ERREUR générale", File.ReadAllText(factFolder & "\GenFactAuto.log"))
        Assert.InRange(nextRun, Now.AddHours(22), Now.AddHours(23))
        ' The timer must stay enabled after a failure so later runs still happen.
        Assert.True(CType(GetType(frmDetail).GetProperty("genTimer", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing), Timer).Enabled)
    End Sub

End Class
