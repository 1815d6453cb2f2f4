' RecurringEmail.RecurringEmailShared: the list of scheduled emails.
Namespace Global.RecurringEmail.RecurringEmailShared

    ''' <summary>
    ''' The one list of scheduled emails, kept in ScheduledEmails.xml in the data folder, or in the
    ''' file that the setting FileSettingsLocation names.
    ''' </summary>
    Public Class CScheduledEmails

        Private m_emails As New List(Of CScheduledEmail)

        Private Shared ReadOnly m_serializer As New Xml.Serialization.XmlSerializer(GetType(List(Of CScheduledEmail)))

        Private Shared Function FilePath() As String
            Return GetSetting(ElnetoShared.CYSUtil.YSUtil_GetAppTitle(), "RecurringEmail", "FileSettingsLocation", ElnetoShared.CYSUtil.YSUtil_GetAppDataFolder() & "ScheduledEmails.xml")
        End Function

        ''' <summary>
        ''' Reads the list; with no file yet the list is empty.
        ''' </summary>
        Public Function Load() As Boolean
            Dim path As String = FilePath()

            Try
                m_emails = New List(Of CScheduledEmail)
                If IO.File.Exists(path) Then
                    Using reader As IO.Stream = IO.File.OpenRead(path)
                        m_emails = m_serializer.Deserialize(reader)
                    End Using
                End If
                Return True
            Catch ex As Exception
                GlobalShared.WriteToLog("CScheduledEmails.Load", ex.Message)
                Return False
            End Try
        End Function

        Public Function Save() As Boolean
            Try
                Using writer As IO.Stream = IO.File.Create(FilePath())
                    m_serializer.Serialize(writer, m_emails)
                End Using
                Return True
            Catch ex As Exception
                GlobalShared.WriteToLog("CScheduledEmails.Save", ex.Message)
                Return False
            End Try
        End Function

        Public ReadOnly Property Count() As Integer
            Get
                Return m_emails.Count
            End Get
        End Property

        Public ReadOnly Property Item(ByVal index As Integer) As CScheduledEmail
            Get
                Return m_emails(index)
            End Get
        End Property

        ''' <summary>
        ''' Adds a new entry and gives it an ID that no other entry of the list has.
        ''' </summary>
        Public Function Add(ByVal email As CScheduledEmail) As Boolean
            email.ID = If(m_emails.Count = 0, 1, m_emails.Max(Function(entry) entry.ID) + 1)
            m_emails.Add(email)
            Return True
        End Function

        ''' <summary>
        ''' Removes the entry with that ID; False when there is none.
        ''' </summary>
        Public Function Remove(ByVal id As Integer) As Boolean
            Return m_emails.RemoveAll(Function(entry) entry.ID = id) > 0
        End Function

    End Class

End Namespace
