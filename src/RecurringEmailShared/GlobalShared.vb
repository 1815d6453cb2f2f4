' RecurringEmail.RecurringEmailShared: what the add-in's parts share.
Namespace Global.RecurringEmail.RecurringEmailShared

    Public NotInheritable Class GlobalShared

        ''' <summary>
        ''' Appends one line to Log.txt under category "RecurringEmail"; passing False means no
        ''' message box is shown.
        ''' </summary>
        Public Shared Sub WriteToLog(ByVal title As String, ByVal text As String)
            Dim log As New ElnetoShared.CLog

            log.SaveMessage("RecurringEmail", title, text, False)
        End Sub

    End Class

End Namespace
