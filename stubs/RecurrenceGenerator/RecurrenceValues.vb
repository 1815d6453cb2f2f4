' Stand-in for the RecurrenceGenerator library, which can't be had here: a series as made by the
' settings classes, with its series-info string and its dates.

''' <summary>A series: its pattern and its dates.</summary>
Public Class RecurrenceValues
    ''' <summary>How many dates Values holds for a series with no end.</summary>
    Private Const OpenEndedCount As Integer = 1000

    Private ReadOnly m_info As RecurrenceInfo
    Private m_values As List(Of DateTime)

    Friend Sub New(info As RecurrenceInfo)
        m_info = info
    End Sub

    ''' <summary>The series-info string holding the whole pattern; RecurrenceHelper reads it back.</summary>
    Public Function GetSeriesInfo() As String
        Return m_info.ToSeriesInfo()
    End Function

    ''' <summary>The dates of the series; for a series with no end, its first 1000.</summary>
    Public ReadOnly Property Values As List(Of DateTime)
        Get
            If m_values Is Nothing Then
                If m_info.EndDateType = EndDateType.NoEndDate Then
                    m_values = RecurrenceHelper.SeriesDates(m_info).Take(OpenEndedCount).ToList()
                Else
                    m_values = RecurrenceHelper.SeriesDates(m_info).ToList()
                End If
            End If
            Return m_values
        End Get
    End Property
End Class
