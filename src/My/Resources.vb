Namespace My.Resources

    ''' <summary>
    ''' The module's images, embedded from the Resources folder.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources

        ''' <summary>
        ''' Each call reads the embedded resource again and returns a new Bitmap, which the caller
        ''' owns; for example, Fact_Mail_16 reads extGenGCFact.Fact_Mail_16.png.
        ''' </summary>
        Private Function GetImage(name As String) As Bitmap
            Using stream = GetType(Resources).Assembly.GetManifestResourceStream("extGenGCFact." & name & ".png")
                ' The image is copied into a new Bitmap before the Using block disposes the
                ' stream, because an Image made by FromStream needs its stream to stay open.
                Return New Bitmap(Image.FromStream(stream))
            End Using
        End Function

        Friend ReadOnly Property Fact_Mail_16() As Bitmap
            Get
                Return GetImage("Fact_Mail_16")
            End Get
        End Property

        Friend ReadOnly Property Fact_Mail_32() As Bitmap
            Get
                Return GetImage("Fact_Mail_32")
            End Get
        End Property

        Friend ReadOnly Property update_32() As Bitmap
            Get
                Return GetImage("update_32")
            End Get
        End Property
    End Module
End Namespace
