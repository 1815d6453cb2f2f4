' ElnetoInterfaceEngine: the contract between the host program and its property panels.
Namespace Global.ElnetoInterfaceEngine

    ''' <summary>
    ''' What the host calls on a property panel that it loads.
    ''' </summary>
    Public Interface IModulePropAPI
        Sub SetHost(ByRef theHost As Object)
        ReadOnly Property Dirty() As Boolean
        WriteOnly Property Enabled() As Boolean
        Sub Apply()
        Sub LoadValues()
        Function SendPropMessage(ByRef theMessage As String, ByRef theData As String) As String
    End Interface

    ''' <summary>
    ''' The host's engine, which the host hands to a panel; it owns the Outlook application.
    ''' </summary>
    Public Interface IEngineAPI
        ReadOnly Property olApp() As Microsoft.Office.Interop.Outlook.Application
    End Interface

End Namespace
