' Holds the settings file path, the shared settings object and the log path.
Imports Syvoza.slBase.extDefs
Imports Syvoza.slTools

Module AppGlobals

    Public ReadOnly configFile As String = Application.StartupPath & "\extGenGCFact.config.xml"
    Public Config As New cPrintFactClientConfig

    Public gGenGCLogFile As String

End Module
