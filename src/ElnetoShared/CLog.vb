' ElnetoShared: the add-ins' log.
Namespace Global.ElnetoShared

    ''' <summary>
    ''' Appends dated lines to Log.txt in the data folder.
    ''' </summary>
    Public Class CLog

        ''' <summary>
        ''' Writes one line: date, category, title and text. With display True the text is shown too.
        ''' </summary>
        Public Sub SaveMessage(ByVal category As String, ByVal title As String, ByVal text As String, ByVal display As Boolean)
            IO.File.AppendAllText(CYSUtil.YSUtil_GetAppDataFolder() & "Log.txt", Now.ToString("yyyy-MM-dd HH:mm:ss") & vbTab & category & vbTab & title & vbTab & text & Environment.NewLine)
            If display Then
                CYSUtil.YSUtil_MsgBox(text, , title)
            End If
        End Sub

    End Class

End Namespace
