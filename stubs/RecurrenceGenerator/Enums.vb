' Stand-in for the RecurrenceGenerator library, which can't be had here: the enumerations.
' The numbers matter, since callers cast combo box indexes and Outlook values to these types.

''' <summary>How a series ends.</summary>
Public Enum EndDateType
    NoEndDate = 0
    EndByDate = 1
    SpecificNumberOfOccurrences = 2
End Enum

''' <summary>The kind of series.</summary>
Public Enum RecurrenceType
    Daily = 0
    Weekly = 1
    Monthly = 2
    Yearly = 3
    Hourly = 4
    Random = 5
End Enum

Public Enum DailyRegenType
    ''' <summary>Every N days.</summary>
    EveryNumberOfDays = 0
    ''' <summary>Every Monday to Friday.</summary>
    EveryWeekday = 1
End Enum

Public Enum WeeklyRegenType
    EveryXWeeks = 0
End Enum

Public Enum MonthlyRegenType
    ''' <summary>On day D of the month.</summary>
    SpecificDate = 0
    ''' <summary>On the first ... last day / weekday / weekend day / named day of the month.</summary>
    CustomDate = 1
End Enum

Public Enum YearlyRegenType
    SpecificDate = 0
    CustomDate = 1
End Enum

Public Enum HourlyRegenType
    EveryNumberOfHours = 0
End Enum

Public Enum RandomRegenType
    RandomlyGenerated = 0
End Enum

Public Enum MonthlySpecificDatePartOne
    First = 0
    Second = 1
    Third = 2
    Fourth = 3
    Last = 4
End Enum

Public Enum MonthlySpecificDatePartTwo
    DayOfTheMonth = 0
    WeekDayOfTheMonth = 1
    WeekendDayOfTheMonth = 2
    Sunday = 3
    Monday = 4
    Tuesday = 5
    Wednesday = 6
    Thursday = 7
    Friday = 8
    Saturday = 9
End Enum

Public Enum YearlySpecificDatePartOne
    First = 0
    Second = 1
    Third = 2
    Fourth = 3
    Last = 4
End Enum

Public Enum YearlySpecificDatePartTwo
    DayOfTheYear = 0
    WeekDayOfTheYear = 1
    WeekendDayOfTheYear = 2
    Sunday = 3
    Monday = 4
    Tuesday = 5
    Wednesday = 6
    Thursday = 7
    Friday = 8
    Saturday = 9
End Enum

Public Enum YearlySpecificDatePartThree
    January = 1
    February = 2
    March = 3
    April = 4
    May = 5
    June = 6
    July = 7
    August = 8
    September = 9
    October = 10
    November = 11
    December = 12
End Enum
