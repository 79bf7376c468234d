' Stand-in for the host's slCommun library: messages, the general mail settings and sending,
' PDF merging and the operation journal.
Imports System.IO
Imports System.Net.Mail
Imports PdfSharp.Pdf
Imports PdfSharp.Pdf.IO
Imports Syvoza.slBase
Imports Syvoza.slTools

Namespace Syvoza.slCommun

    Public Class SyvozaMessage
        Public Shared Sub Show(text As String, caption As String)
            MessageBox.Show(text, caption)
        End Sub
    End Class

    Public Class defs
        ''' <summary>
        ''' The depot the host works for, written in each journal line.
        ''' </summary>
        Public Shared gIdDepot As Integer
    End Class

    ''' <summary>
    ''' The host's general mail settings, kept beside the executable.
    ''' </summary>
    Public Class cMailConfig
        Public SmtpServer As String = ""
        Public Port As Integer = 25
        Public Sender As String = ""

        Private Shared ReadOnly Property ConfigFile As String
            Get
                Return Application.StartupPath & "\MailOptions.config.xml"
            End Get
        End Property

        Public Shared Function Load() As cMailConfig
            Return CType(cXMLConfig.LoadConfig(ConfigFile, New cMailConfig), cMailConfig)
        End Function

        Public Sub Save()
            cXMLConfig.SaveConfig(ConfigFile, Me)
        End Sub
    End Class

    Public Class cMailSend

        ''' <summary>
        ''' True when the general mail settings name a server and a sender.
        ''' </summary>
        Public Shared Function CheckMailConfigFilled() As Boolean
            Dim cfg = cMailConfig.Load()
            Return Not String.IsNullOrWhiteSpace(cfg.SmtpServer) AndAlso Not String.IsNullOrWhiteSpace(cfg.Sender)
        End Function

        ''' <summary>
        ''' Sends the mail through the server of the general mail settings; returns Nothing on
        ''' success, else the error.
        ''' </summary>
        Public Shared Function SendMail(mailTo As String, subject As String, body As String, attachment As String, copyTo As String, isBodyHtml As Boolean) As Exception
            Dim cfg = cMailConfig.Load()
            Try
                Using msg As New MailMessage(cfg.Sender, mailTo, subject, body), client As New SmtpClient(cfg.SmtpServer, cfg.Port)
                    msg.IsBodyHtml = isBodyHtml
                    If Not String.IsNullOrEmpty(copyTo) Then msg.CC.Add(copyTo)
                    If Not String.IsNullOrEmpty(attachment) Then msg.Attachments.Add(New Attachment(attachment))
                    client.Send(msg)
                End Using
                Return Nothing
            Catch ex As Exception
                Return ex
            End Try
        End Function
    End Class

    Public Class cPDFTools
        ''' <summary>
        ''' Writes one PDF of all the pages of the files, in the dictionary's order.
        ''' </summary>
        Public Shared Sub MergeFiles(files As Dictionary(Of String, String), target As String)
            Using output As New PdfDocument
                For Each file In files.Values
                    Using input = PdfReader.Open(file, PdfDocumentOpenMode.Import)
                        For Each page As PdfPage In input.Pages
                            output.AddPage(page)
                        Next
                    End Using
                Next
                output.Save(target)
            End Using
        End Sub
    End Class

    Public Class Utils
        ''' <summary>
        ''' Appends one line to the host's operation journal, Operations.log beside the executable.
        ''' </summary>
        Public Shared Sub LogOperation(idDepot As Integer, text As String, quantity As Double, amount As Decimal, type As TypeOperation, idDocument As Integer, option1 As Boolean, option2 As Boolean)
            File.AppendAllText(Application.StartupPath & "\Operations.log",
                String.Format("{0:g}|{1}|{2}|{3}|{4}|{5}|{6}", Now, idDepot, type, text, quantity, amount, idDocument) & Environment.NewLine)
        End Sub
    End Class

End Namespace
