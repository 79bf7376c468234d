Imports Syvoza.slBase.extDefs
Imports Syvoza.slTools
Imports System.Windows.Forms

Public Class frmDetail

    Private Shared WithEvents genTimer As New Timer
    Private Shared _nextGeneration As DateTime

    ''' <summary>
    ''' Must run before SendFact or any tick: it sets the log path and loads Config, which the timer
    ''' setup reads.
    ''' </summary>
    Public Shared Sub InitModule()
        gGenGCLogFile = Application.StartupPath & "\Factures\GenFactAuto.log"
        Config = CType(cXMLConfig.LoadConfig(configFile, Config), cPrintFactClientConfig)
        SetGenTimerOpt()
    End Sub

    Private Shared Sub SetGenTimerOpt()
        If Config.AutoGenerateFactClient Then
            ' startTime holds only a time, so parsing puts it on today's date; if that moment has
            ' passed, the first run is tomorrow.
            _nextGeneration = DateTime.Parse(Config.startTime)
            If Now.CompareTo(_nextGeneration) >= 0 Then
                ' génération planifiée passée -> generation à la plus prochaine heure et traitement pour la journée en cours  au prochain tick
                _nextGeneration = _nextGeneration.AddDays(1)
            End If
            ' The schedule is checked only every 5 minutes, so a run can start up to 5 minutes
            ' after the set hour.
            genTimer.Interval = 300000 ' 5 minutes
            genTimer.Start()
        Else
            genTimer.Stop()
        End If
    End Sub

    Public Shared Sub AddMenuItems(buttons As List(Of cMenuDest))
        buttons.Add(New cMenuDest("rbTabGC", "Envoi factures", "Envoi Factures", _
           "SendFact", My.Resources.Fact_Mail_32, "Configuration de l'envoi automatique des factures client"))
        buttons.Add(New cMenuDest("rbTabGC", "Envoi factures", "Mise à jour", _
           "UpdateExtModule", My.Resources.update_32, "Mise à jour du module"))
    End Sub

    Public Shared Sub SendFact()
        Using f As New frmGenGCFact
            f.Cfg = Config
            If f.ShowDialog = DialogResult.OK Then
                ' Saved and rescheduled only on OK; Cancel leaves the file and the timer
                ' unchanged.
                cXMLConfig.SaveConfig(configFile, Config)
                SetGenTimerOpt()
            End If
        End Using
    End Sub

    Private Shared Sub genTimer_Tick(sender As Object, e As System.EventArgs) Handles genTimer.Tick
        ' repetition du process jusqu'a ce que _nextgen = aujourd'hui
        If _nextGeneration.CompareTo(Now) < 0 Then
            ' Stopped while mails are sent so no tick fires during the run.
            genTimer.Stop()
            cPrintFactClient.Config = Config
            Try
                ' From the day of the planned run to today, so that a late tick or missed days
                ' also send the invoices of those days.
                cPrintFactClient.ProcessSendMails(_nextGeneration, Now)
            Catch ex As Exception
                ' A run that fails as a whole (database out of reach, log not written) goes to the
                ' log when it can, and the next run is planned all the same.
                Try
                    IO.File.AppendAllText(gGenGCLogFile, cPrintFactClient.GenerationLog & "ERREUR générale: " & ex.ToString & vbNewLine)
                Catch
                End Try
            End Try
            ' loop until nextGeneration >= now
            While _nextGeneration.CompareTo(Now) < 0
                ' Moves forward whole days until the next run is in the future, so a gap of
                ' several days gives only one run, which covers them all.
                _nextGeneration = _nextGeneration.AddDays(1)
            End While
            genTimer.Start()
        End If
    End Sub
End Class
