' ElnetoShared: the phrases of a text.
Namespace Global.ElnetoShared

    ''' <summary>
    ''' Splits KeywordList into its phrases, one a non-blank line, numbered from 1.
    ''' </summary>
    Public Class CKeywords

        Private m_phrases As String() = {}

        Public WriteOnly Property KeywordList() As String
            Set(ByVal value As String)
                m_phrases = (From line In value.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
                             Where line.Trim() <> ""
                             Select line.Trim()).ToArray()
            End Set
        End Property

        ''' <summary>
        ''' The phrase at that number, or "" past the last one.
        ''' </summary>
        Public ReadOnly Property PhraseItem(ByVal index As Integer) As String
            Get
                If index < 1 OrElse index > m_phrases.Length Then
                    Return ""
                End If
                Return m_phrases(index - 1)
            End Get
        End Property

    End Class

End Namespace
