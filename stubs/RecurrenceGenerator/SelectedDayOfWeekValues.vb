' Stand-in for the RecurrenceGenerator library, which can't be had here: the days chosen for a weekly series.

''' <summary>The days of the week a weekly series falls on.</summary>
Public Class SelectedDayOfWeekValues
    Public Property Sunday As Boolean
    Public Property Monday As Boolean
    Public Property Tuesday As Boolean
    Public Property Wednesday As Boolean
    Public Property Thursday As Boolean
    Public Property Friday As Boolean
    Public Property Saturday As Boolean
End Class
