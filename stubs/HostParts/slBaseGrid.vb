' Stand-in for the host's slBaseGrid library: how a document form prints.

Namespace Syvoza.slBaseGrid

    Public Class defs
        Public Enum AutoPrintMode
            ''' <summary>
            ''' Prints the document to a file without showing the form.
            ''' </summary>
            silentClose
        End Enum
    End Class

End Namespace
