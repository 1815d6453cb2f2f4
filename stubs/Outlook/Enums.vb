' Stand-in for Outlook (Microsoft.Office.Interop.Outlook), a host program that can't be had here:
' the enums the callers use, with the values documented for Outlook's object model.

Public Enum OlItemType
    olMailItem = 0
End Enum

Public Enum OlSaveAsType
    olMSGUnicode = 9
End Enum

Public Enum OlRecurrenceState
    olApptNotRecurring = 0
    olApptMaster = 1
End Enum

Public Enum OlRecurrenceType
    olRecursDaily = 0
    olRecursWeekly = 1
    olRecursMonthly = 2
    olRecursMonthNth = 3
    olRecursYearly = 5
    olRecursYearNth = 6
End Enum

<Flags>
Public Enum OlDaysOfWeek
    olSunday = 1
    olMonday = 2
    olTuesday = 4
    olWednesday = 8
    olThursday = 16
    olFriday = 32
    olSaturday = 64
End Enum
