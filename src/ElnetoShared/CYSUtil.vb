' ElnetoShared: the helpers that the maker's add-ins share.
Namespace Global.ElnetoShared

    ''' <summary>
    ''' The number of the language string that each of these messages shows.
    ''' </summary>
    Public Enum YSUtil_Enum_Help
        MsgStartDateLargerThanEndDate = 173
    End Enum

    ''' <summary>
    ''' Language strings and help texts, messages, the settings' application name, the data folder,
    ''' the theme, form placement and the folder picker.
    ''' </summary>
    Public Module CYSUtil

        ''' <summary>
        ''' Fills strings from the module's language strings file, which lies beside this library:
        ''' one "number=text" line a string.
        ''' </summary>
        Public Sub YSUtil_LoadLanguageStrings(ByRef strings As Dictionary(Of String, String), ByVal moduleName As String)
            Dim line As String
            Dim separator As Integer

            strings = New Dictionary(Of String, String)
            For Each line In IO.File.ReadAllLines(IO.Path.Combine(IO.Path.GetDirectoryName(New Uri(GetType(CYSUtil).Assembly.CodeBase).LocalPath), moduleName & ".strings"))
                separator = line.IndexOf("="c)
                If separator > 0 Then
                    strings(line.Substring(0, separator)) = line.Substring(separator + 1)
                End If
            Next
        End Sub

        ''' <summary>
        ''' The text for a string number or a control's name; "" for a key that the dictionary does
        ''' not hold, or a dictionary not filled yet.
        ''' </summary>
        Public Function YSUtil_GetHelpForControl(ByVal strings As Dictionary(Of String, String), ByVal key As String) As String
            Dim text As String = Nothing

            If strings Is Nothing OrElse Not strings.TryGetValue(key, text) Then
                text = ""
            End If
            Return text
        End Function

        Public Function YSUtil_MsgBox(ByVal text As String, Optional ByVal buttons As MsgBoxStyle = MsgBoxStyle.OkOnly, Optional ByVal title As String = "") As MsgBoxResult
            Return MsgBox(text, buttons, title)
        End Function

        ''' <summary>
        ''' The application name under which every setting is kept, and the data folder's name.
        ''' </summary>
        Public Function YSUtil_GetAppTitle() As String
            Return "RecurringEmail"
        End Function

        ''' <summary>
        ''' The add-in's data folder, ending in a separator; made first unless createIfMissing is
        ''' False.
        ''' </summary>
        Public Function YSUtil_GetAppDataFolder(Optional ByVal createIfMissing As Boolean = True) As String
            Dim folder As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), YSUtil_GetAppTitle())

            If createIfMissing Then
                IO.Directory.CreateDirectory(folder)
            End If
            Return folder & IO.Path.DirectorySeparatorChar
        End Function

        ''' <summary>
        ''' Gives a form or control the panel's light blue background.
        ''' </summary>
        Public Sub YSUtil_SetTheme(ByVal target As Control)
            target.BackColor = Color.FromArgb(234, 241, 250)
        End Sub

        Public Sub YSUtil_CenterForm(ByVal target As Form)
            Dim area As Rectangle = Screen.FromControl(target).WorkingArea

            target.StartPosition = FormStartPosition.Manual
            target.Location = New Point(area.Left + (area.Width - target.Width) \ 2, area.Top + (area.Height - target.Height) \ 2)
        End Sub

        ''' <summary>
        ''' Lets the user pick a folder; "" when the picker is cancelled. The owner's window handle
        ''' is not needed here.
        ''' </summary>
        Public Function YSUtil_ChooseFolder_Display(ByVal ownerHandle As Integer, ByVal title As String, ByVal showNewFolderButton As Boolean, ByVal startFolder As String) As String
            Using picker As New FolderBrowserDialog()
                picker.Description = title
                picker.ShowNewFolderButton = showNewFolderButton
                picker.SelectedPath = startFolder
                If picker.ShowDialog() = DialogResult.OK Then
                    Return picker.SelectedPath
                End If
            End Using
            Return ""
        End Function

        ''' <summary>
        ''' The name of an Outlook item's type, such as "AppointmentItem".
        ''' </summary>
        Public Function OutlookTypeName(ByVal item As Object) As String
            Return TypeName(item)
        End Function

    End Module

End Namespace
