' Generates each client's unsent invoices for a date range as PDFs, merges them into one file per
' client and emails that file to the client's billing address, recording progress in a shared log.
' The query joins invoices to deliveries through dcGenFactDataContext and groups the rows by the
' delivery's idFourn, which is then looked up as a FournMag. For each client, every invoice is
' rendered silently by a detail form chosen by its Quantity, and the results are merged and sent.
' Invoices are flagged as sent only after a successful mail. Config supplies the mail title and
' body, so it must be assigned before a run.
Imports System.IO
Imports Syvoza.slConnect

Public Class cPrintFactClient
    Public Shared Property Config As cPrintFactClientConfig
    ''' <summary>
    ''' Holds the text of the latest run only, because ProcessSendMails clears it at the start of
    ''' every call.
    ''' </summary>
    Public Shared ReadOnly Property GenerationLog As String
        Get
            Return log.ToString
        End Get
    End Property

    Private Shared log As New System.Text.StringBuilder

    ''' <summary>
    ''' Covers invoices dated today and skips any already marked as sent.
    ''' </summary>
    Public Shared Function ProcessSendMails() As Boolean
        Return ProcessSendMails(Now, Now, False)
    End Function
    ''' <summary>
    ''' Returns False if any client fails to generate or send, and True when nothing fails or no
    ''' invoice matches. Each client runs in its own Try, so one failure does not stop the others.
    ''' With forceSended, invoices already marked as sent are generated and sent again.
    ''' </summary>
    Public Shared Function ProcessSendMails(ByVal startDate As DateTime, ByVal endDate As DateTime, Optional ByVal forceSended As Boolean = False) As Boolean
        Dim result As Boolean = True
        Dim factFolder As String = Application.StartupPath & "\Factures"
        If Not Directory.Exists(factFolder) Then
            Directory.CreateDirectory(factFolder)
        End If
        log.Clear()
        log.Append("-"c, 20)
        log.AppendLine()
        log.AppendFormat("{0:g}: Démarrage de la génération et de l'envoi des factures clients", Now)
        log.AppendLine()

        Using dcFact As New dcGenFactDataContext(defs.gDBConfigMgr.cxString)
            Dim tFact As Data.Linq.Table(Of FactureAvoir) = dcFact.FactureAvoir
            Dim tLiv As Data.Linq.Table(Of LivraisonRetour) = dcFact.LivraisonRetour
            ' The join yields one row per delivery, so an invoice with several deliveries appears
            ' several times in its group. The loops below regroup by invoice id so that each
            ' invoice is handled once.
            Dim factsGroupedByClient = From fact In tFact Join l In tLiv On fact.id Equals l.idFact _
                                       Where (fact.Kind = 5 Or fact.Kind = 6) _
                                        And fact.dateFact >= startDate.Date _
                                        And fact.dateFact <= endDate.Date _
                                        And fact.numero <> "-1" _
                                       Order By fact.dateFact _
                                       Group By idClient = l.idFourn Into factGrp = Group
            Dim pdfMerge As String
            Dim invoices As New Dictionary(Of String, String)

            For Each l In factsGroupedByClient
                Try
                    Dim mag As FournMag
                    ' First throws when no FournMag matches. The general Catch logs this, sets the
                    ' result to False and moves on to the next client.
                    mag = dcFact.FournMags.First(Function(f) f.id = CInt(l.idClient))

                    If String.IsNullOrEmpty(mag.emailFacturation) Then
                        Continue For
                    ElseIf Not forceSended AndAlso l.factGrp.Count(Function(f) Not f.fact.IsSent) = 0 Then
                        Continue For
                    End If

                    log.AppendLine()
                    log.AppendLine("Client: " & mag.raison_sociale)
                    ' Replaces these characters, and any other that a file name may not hold, in
                    ' the client name because it becomes part of the file name.
                    Dim clientName = mag.raison_sociale.Replace("*", " ").Replace("\", " ").Replace("?", " ")
                    For Each c In Path.GetInvalidFileNameChars()
                        clientName = clientName.Replace(c, " "c)
                    Next
                    Dim savedGCFile As String
                    Dim suffix As String = ""
                    Dim fileCounter As Integer = 0
                    If startDate.Date = endDate.Date Then
                        savedGCFile = String.Format("{0}\{1} {2:yyyyMMdd}", factFolder, clientName, startDate)
                    Else
                        savedGCFile = String.Format("{0}\{1} {2:yyyyMMdd}_{3:yyyyMMdd}", factFolder, clientName, startDate, endDate)
                    End If
                    ' Appends _1, _2 and so on until the name is free, so an existing merged file
                    ' is never overwritten.
                    Do While File.Exists(savedGCFile & suffix & ".pdf")
                        fileCounter += 1
                        suffix = "_" & fileCounter
                    Loop
                    pdfMerge = savedGCFile & suffix & ".pdf"
                    invoices.Clear()
                    For Each fact In l.factGrp.GroupBy(Function(f) f.fact.id)
                        If forceSended OrElse Not fact.First.fact.IsSent Then
                            log.AppendLine("  Génération facture N° " & fact.First.fact.numero)
                            ' A Quantity of -1 selects the standard form with detailed printing.
                            ' Any other value uses FrmDetailFaLibre.
                            If fact.First.fact.Quantity <> -1 Then
                                Using f As New Syvoza.Detail.dtBons2.FrmDetailFaLibre
                                    f.SkipPrintOpt = True
                                    f.OutputFile = Nothing
                                    f.ShowDialog(fact.Key, Syvoza.slBaseGrid.defs.AutoPrintMode.silentClose)
                                    ' Dictionary.Add throws on a duplicate invoice number, and
                                    ' that failure lands in the general Catch for this client.
                                    invoices.Add(fact.First.fact.numero, f.OutputFile)
                                End Using
                            Else
                                Using f As New Syvoza.Detail.dtBons2.FrmDetailFa
                                    f.LastPrintFactOptions = Syvoza.Detail.dtBons2.FrmPrintFactOptions.PrintFactOption.detailed
                                    f.OutputFile = Nothing
                                    f.ShowDialog(fact.Key, Syvoza.slBaseGrid.defs.AutoPrintMode.silentClose)
                                    invoices.Add(fact.First.fact.numero, f.OutputFile)
                                End Using
                            End If
                        End If
                    Next
                    log.AppendLine("  Création du fichier " & pdfMerge)
                    Syvoza.slCommun.cPDFTools.MergeFiles(invoices, pdfMerge)

                    log.AppendLine("  Envoi du fichier " & pdfMerge)
                    ' SendMail returning Nothing counts as success. Any other value is logged as
                    ' the error.
                    Dim er = Syvoza.slCommun.cMailSend.SendMail(mag.emailFacturation, Config.MailTitle, Config.MailContent, pdfMerge, "", False)
                    If er Is Nothing Then
                        Dim sep As New Syvoza.slTools.cStringSeparator(";")
                        For Each fact In l.factGrp.GroupBy(Function(f) f.fact.id)
                            If forceSended OrElse Not fact.First.fact.IsSent Then
                                ' Each SubmitChanges commits immediately, so flags already saved
                                ' stay set if a later invoice throws.
                                dcFact.FactureAvoir.First(Function(f) f.id = fact.Key).IsSent = True
                                dcFact.SubmitChanges()
                                sep.AddElement(fact.First.fact.numero)
                            End If
                        Next
                        ' Records one operation whose text lists the sent invoice numbers joined
                        ' by ";".
                        Syvoza.slCommun.Utils.LogOperation(Syvoza.slCommun.defs.gIdDepot, String.Format("Envoi des factures N° {0} à {1} ", sep.Build, mag.raison_sociale), 0.0, 0D, Syvoza.slBase.TypeOperation.Envoi, 0, False, False)
                    Else
                        log.AppendLine("ERREUR d'envoi: " & er.ToString)
                        result = False
                    End If
                Catch ex As Exception
                    log.AppendLine("ERREUR générale: " & ex.ToString)
                    result = False
                Finally
                    ' Deletes the per-invoice PDFs and keeps only the merged file. The File.Exists
                    ' check matters when a later client fails before invoices is cleared, because
                    ' the previous client's already deleted entries are still listed.
                    For Each sFile In invoices.Values
                        If File.Exists(sFile) Then File.Delete(sFile)
                    Next
                End Try
            Next
        End Using
        log.Append("-"c, 20)
        log.AppendLine()
        log.AppendLine()
        ' Appends rather than overwrites, so the log file keeps earlier runs.
        File.AppendAllText(AppGlobals.gGenGCLogFile, log.ToString)
        Return result
    End Function

End Class

''' <summary>
''' MailTitle and MailContent are the subject and body used for every client's mail.
''' </summary>
Public Class cPrintFactClientConfig
    Public AutoGenerateFactClient As Boolean = False
    Public startTime As String = "23:00"
    Public MailTitle As String = "Facture "
    Public MailContent As String = "Cher client," & vbNewLine & "Vous trouverez ci-jointes les factures en cours."
End Class
