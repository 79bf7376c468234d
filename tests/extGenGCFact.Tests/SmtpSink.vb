Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

''' <summary>
''' A fake SMTP server on a free loopback port that keeps every message it receives. The fake
''' servers on NuGet don't serve here: netDumbster fails on attachments under Mono and SmtpServer
''' needs .NET Standard 2.1.
''' </summary>
Friend Class SmtpSink
    Implements IDisposable

    Private ReadOnly listener As New TcpListener(IPAddress.Loopback, 0)

    ''' <summary>
    ''' Each message as received: its RCPT commands, then its data.
    ''' </summary>
    Public ReadOnly Messages As New List(Of String)

    Public ReadOnly Property Port As Integer

    Public Sub New()
        listener.Start()
        Port = CType(listener.LocalEndpoint, IPEndPoint).Port
        Dim serving As New Thread(AddressOf Serve) With {.IsBackground = True}
        serving.Start()
    End Sub

    Private Sub Serve()
        Try
            Do
                Using client = listener.AcceptTcpClient(), stream = client.GetStream(),
                      reader As New StreamReader(stream), writer As New StreamWriter(stream) With {.AutoFlush = True, .NewLine = vbCrLf}
                    writer.WriteLine("220 localhost")
                    Dim message As New Text.StringBuilder
                    Dim line = reader.ReadLine()
                    Do Until line Is Nothing OrElse line.ToUpperInvariant() = "QUIT"
                        If line.ToUpperInvariant() = "DATA" Then
                            writer.WriteLine("354 End data with .")
                            line = reader.ReadLine()
                            Do Until line = "."
                                message.AppendLine(line)
                                line = reader.ReadLine()
                            Loop
                            SyncLock Messages
                                Messages.Add(message.ToString())
                            End SyncLock
                            message.Clear()
                        ElseIf line.ToUpperInvariant().StartsWith("RCPT") Then
                            message.AppendLine(line)
                        End If
                        writer.WriteLine("250 OK")
                        line = reader.ReadLine()
                    Loop
                    writer.WriteLine("221 Bye")
                End Using
            Loop
        Catch ex As SocketException
            ' The listener was stopped.
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        listener.Stop()
    End Sub
End Class
