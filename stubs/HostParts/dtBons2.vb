' Stand-in for the host's dtBons2 library: the invoice forms. The host's invoice printing is not
' rebuilt: printing an invoice writes a one-page PDF of its number, date and amount.
Imports System.IO
Imports System.Data.SqlServerCe
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts
Imports PdfSharp.Pdf
Imports Syvoza.slBaseGrid.defs

Namespace Syvoza.Detail.dtBons2

    Public Class FrmPrintFactOptions
        Public Enum PrintFactOption
            detailed
        End Enum
    End Class

    ''' <summary>
    ''' What both invoice forms share: printing an invoice without showing the form.
    ''' </summary>
    Public MustInherit Class FrmInvoicePrint
        Inherits Form

        Public Property OutputFile As String

        ''' <summary>
        ''' Prints invoice id to a new temporary PDF, named in OutputFile, and shows no window.
        ''' </summary>
        Public Overloads Sub ShowDialog(id As Integer, mode As AutoPrintMode)
            OutputFile = Write(id)
        End Sub

        Private Shared Function Write(id As Integer) As String
            Dim numero As String, dateFact As Date, montant As Decimal
            Using cx As New SqlCeConnection With {.ConnectionString = Syvoza.slConnect.defs.gDBConfigMgr.cxString}
                cx.Open()
                Using cmd = cx.CreateCommand()
                    cmd.CommandText = "SELECT numero, dateFact, montant FROM FactureAvoir WHERE id = @id"
                    Dim p = cmd.CreateParameter()
                    p.ParameterName = "@id"
                    p.Value = id
                    cmd.Parameters.Add(p)
                    Using r = cmd.ExecuteReader()
                        If Not r.Read() Then Throw New ArgumentException("Facture introuvable: " & id)
                        numero = r.GetString(0)
                        dateFact = r.GetDateTime(1)
                        montant = r.GetDecimal(2)
                    End Using
                End Using
            End Using

            If GlobalFontSettings.FontResolver Is Nothing Then GlobalFontSettings.FontResolver = New DejaVuFontResolver
            Dim file = Path.GetTempFileName()
            Using doc As New PdfDocument
                Using gfx = XGraphics.FromPdfPage(doc.AddPage())
                    Dim font As New XFont("DejaVu Sans", 14)
                    gfx.DrawString("Facture N° " & numero, font, XBrushes.Black, 50, 80)
                    gfx.DrawString("Date : " & dateFact.ToShortDateString(), font, XBrushes.Black, 50, 110)
                    gfx.DrawString("Montant : " & montant.ToString("N2"), font, XBrushes.Black, 50, 140)
                End Using
                doc.Save(file)
            End Using
            Return file
        End Function

        ''' <summary>
        ''' PDFsharp finds no fonts of its own outside Windows: every face is Debian's DejaVu Sans.
        ''' </summary>
        Private Class DejaVuFontResolver
            Implements IFontResolver

            Public Function ResolveTypeface(familyName As String, bold As Boolean, italic As Boolean) As FontResolverInfo Implements IFontResolver.ResolveTypeface
                Return New FontResolverInfo("DejaVuSans")
            End Function

            Public Function GetFont(faceName As String) As Byte() Implements IFontResolver.GetFont
                Return File.ReadAllBytes("/usr/share/fonts/truetype/dejavu/DejaVuSans.ttf")
            End Function
        End Class
    End Class

    ''' <summary>
    ''' Invoice of deliveries.
    ''' </summary>
    Public Class FrmDetailFa
        Inherits FrmInvoicePrint

        Public Property LastPrintFactOptions As FrmPrintFactOptions.PrintFactOption
    End Class

    ''' <summary>
    ''' Invoice typed in freely.
    ''' </summary>
    Public Class FrmDetailFaLibre
        Inherits FrmInvoicePrint

        Public Property SkipPrintOpt As Boolean
    End Class

End Namespace
