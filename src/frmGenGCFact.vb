' A dialog that edits the automatic invoice-mailing settings in Cfg and lets the user run a
' sending by hand over chosen dates. The caller assigns Cfg before showing the dialog. Load copies
' Cfg into the controls. OK writes the controls back only when the general mail settings are
' filled, and its OK result lets the caller save them. A manual run hands Cfg to cPrintFactClient
' and shows its log when the run fails.
Imports Syvoza.slCommun
Imports Syvoza.slBase.extDefs
Imports Syvoza.slTools
Imports System.Windows.Forms
Imports System.IO

Public Class frmGenGCFact

    Public Property Cfg As cPrintFactClientConfig

    Private Sub frmAutoGenFactClient_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        SetIcon(My.Resources.Fact_Mail_16)
        chkAutoGen.Checked = Cfg.AutoGenerateFactClient
        ' startTime holds only a short time string, written at OK, so parsing it gives today's
        ' date at that time, and a value that will not parse throws here.
        txtHeureGen.Value = DateTime.Parse(Cfg.startTime)
        tbMailTitle.Text = Cfg.MailTitle
        tbMailMessage.Value = Cfg.MailContent
    End Sub

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        If Not cMailSend.CheckMailConfigFilled Then
            SyvozaMessage.Show( _
                "Les paramètres généraux de mail n'ont pas été entrés.", _
                "Erreur")
            ' The dialog stays open: the button sets no DialogResult, only the end of this handler.
            Exit Sub
        End If

        Cfg.AutoGenerateFactClient = chkAutoGen.Checked
        ' Only the time of day is kept, and the picker's date part is dropped.
        Cfg.startTime = CDate(txtHeureGen.Value).ToShortTimeString
        Cfg.MailTitle = tbMailTitle.Text
        Cfg.MailContent = tbMailMessage.Value.ToString
        ' Setting DialogResult closes the modal dialog, and only then does the caller save Cfg and
        ' reschedule.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btViewLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btViewLog.Click
        If IO.File.Exists(gGenGCLogFile) Then Process.Start(gGenGCLogFile)
    End Sub

    Private Sub btGenerateNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btGenerateNow.Click
        Using f As New frmEnterDates
            If f.ShowDialog = DialogResult.OK Then
                Dim st As New frmStatus
                st.DisplayImage = frmStatus.StatusImageEnum.Wait
                st.Show("Génération et envoi des factures en cours ...")
                cPrintFactClient.Config = Cfg
                Try
                    ' A False result shows the collected GenerationLog as the error.
                    If Not cPrintFactClient.ProcessSendMails(f.StartDate, f.EndDate, False) Then
                        SyvozaMessage.Show(cPrintFactClient.GenerationLog, "Erreur de génération")
                    End If
                Catch ex As Exception
                    ' A run that fails as a whole (database out of reach, log not written) is shown too.
                    SyvozaMessage.Show(cPrintFactClient.GenerationLog & "ERREUR générale: " & ex.ToString, "Erreur de génération")
                End Try
                st.Hide()
            End If
        End Using
    End Sub

    Private Sub chkAutoGen_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoGen.CheckedChanged
        pnlGenActive.Enabled = chkAutoGen.Checked
    End Sub

    Private Sub btMailOpt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btMailOpt.Click
        Using f As New frmMailOptions
            f.ShowDialog()
        End Using
    End Sub
End Class
