' Stand-in for the host's slConnect library: the connection string of the host's database.
Imports System.Configuration

Namespace Syvoza.slConnect

    Public Class cDBConfigMgr
        ''' <summary>
        ''' The connection string named "Detail" in the running program's .config.
        ''' </summary>
        Public ReadOnly Property cxString As String
            Get
                Return ConfigurationManager.ConnectionStrings("Detail").ConnectionString
            End Get
        End Property
    End Class

    Public Class defs
        Public Shared gDBConfigMgr As New cDBConfigMgr
    End Class

End Namespace
