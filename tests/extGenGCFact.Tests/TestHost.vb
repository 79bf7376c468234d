Imports System.IO
Imports Mono.Data.Sqlite

''' <summary>
''' Starts each test as the host starts the module on a new machine, and fills Detail.sdf, the
''' database the tests' .config names.
''' </summary>
Friend Module TestHost

    Private ReadOnly dbFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Detail.sdf")

    ''' <summary>
    ''' No file of the module's or of the host's beside the executable, a database made anew from
    ''' the module's schema, then the module started.
    ''' </summary>
    Sub Reset()
        For Each name In {"extGenGCFact.config.xml", "MailOptions.config.xml", "Operations.log"}
            File.Delete(Path.Combine(Application.StartupPath, name))
        Next
        Dim factures = Path.Combine(Application.StartupPath, "Factures")
        If Directory.Exists(factures) Then Directory.Delete(factures, True)
        SqliteConnection.ClearAllPools()
        File.Delete(dbFile)
        Execute(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Schema.sql")))
        frmDetail.InitModule()
    End Sub

    Sub AddClient(id As Integer, name As String, email As String)
        Execute("INSERT INTO FournMag (id, type, raison_sociale, tauxChange, emailFacturation) VALUES (@p0, 1, @p1, 1, @p2)", id, name, email)
    End Sub

    ''' <summary>
    ''' An invoice of type 5 with one delivery to the client; quantity -1 makes it an invoice of
    ''' deliveries, else a free invoice.
    ''' </summary>
    Sub AddInvoice(id As Integer, numero As String, dateFact As Date, idClient As Integer, Optional quantity As Decimal = -1, Optional sent As Boolean = False)
        Execute("INSERT INTO FactureAvoir (id, type, numero, dateFact, montant, montantHT, ech, montantTVA1, etat, qtt, exported, sent, nbrRelances) " &
                "VALUES (@p0, 5, @p1, @p2, 120.5, 100, 0, 20.5, 0, @p3, 0, @p4, 0)", id, numero, dateFact, quantity, sent)
        Execute("INSERT INTO LivraisonRetour (id, type, idMag, idFourn, dateLivr, idFact, tempo) VALUES (@p0, 1, 1, @p1, @p2, @p0, 0)", id, idClient, dateFact)
    End Sub

    Function IsSent(id As Integer) As Boolean
        Using cx As New SqliteConnection("Data Source=" & dbFile)
            cx.Open()
            Using cmd As New SqliteCommand("SELECT sent FROM FactureAvoir WHERE id = @p0", cx)
                cmd.Parameters.AddWithValue("@p0", id)
                Return CBool(cmd.ExecuteScalar())
            End Using
        End Using
    End Function

    Sub Execute(sql As String, ParamArray values() As Object)
        Using cx As New SqliteConnection("Data Source=" & dbFile)
            cx.Open()
            Using cmd As New SqliteCommand(sql, cx)
                For i = 0 To values.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, values(i))
                Next
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

End Module
