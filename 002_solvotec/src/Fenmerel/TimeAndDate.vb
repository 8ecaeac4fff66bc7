Imports System.Globalization

Namespace Fenmerel
''' <summary>
''' Übergreifende Funktionen zu Datum und Zeit
''' </summary>
Public NotInheritable Class TimeAndDate
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Ermittelt das Datum des Montags der Woche
    ''' </summary>
    Public Shared Function GetWeekOfYearStart(ByVal [Date] As Date) As Date
        ' Nothing equals Date.MinValue and is returned unchanged.
        If [Date] = Nothing Then Return Nothing
        ' Weeks run Monday to Sunday, so Sunday steps back six days.
        Select Case [Date].DayOfWeek
            Case DayOfWeek.Tuesday : Return [Date].AddDays(-1)
            Case DayOfWeek.Wednesday : Return [Date].AddDays(-2)
            Case DayOfWeek.Thursday : Return [Date].AddDays(-3)
            Case DayOfWeek.Friday : Return [Date].AddDays(-4)
            Case DayOfWeek.Saturday : Return [Date].AddDays(-5)
            Case DayOfWeek.Sunday : Return [Date].AddDays(-6)
            Case Else : Return [Date]
        End Select
    End Function
    ''' <summary>
    ''' Ermittelt das Datum des Sonntags der Woche
    ''' </summary>
    Public Shared Function GetWeekOfYearEnd(ByVal [Date] As Date) As Date
        If [Date] = Nothing Then Return Nothing
        Return GetWeekOfYearStart([Date]).AddDays(6)
    End Function
    ''' <summary>
    ''' Ermittelt die deutsche Kalenderwoche
    ''' </summary>
    Public Shared Function GetGermanWeekOfYear(ByVal [Date] As Date) As Integer
        ' Week 1 is the first week with at least four days in January.
        Dim ci As CultureInfo = CultureInfo.CreateSpecificCulture(Localized.de_DE)
        Dim c As Calendar = ci.Calendar
        Return c.GetWeekOfYear([Date], CalendarWeekRule.FirstFourDayWeek, DayOfWeek.Monday)
    End Function
    ''' <summary>
    ''' Ermittelt einen Tag anhand der deutschen Kalenderwoche
    ''' </summary>
    Public Shared Function DateOfDayOfWeekOfYear(ByVal WeekNum As Integer, ByVal Year As Integer, ByVal DayOfWeek As DayOfWeek) As Date
        Dim tDate As Date
        tDate = New Date(Year, 1, 1)
        Dim iWeekVar As Integer = GetGermanWeekOfYear(tDate)
        ' If 1 January lies in week 1, walk back to its Monday; otherwise walk forward, e.g.
        ' Friday 1st to Monday 4th.
        Dim i As Integer = If(iWeekVar = 1, -1, 1)
        While tDate.DayOfWeek <> System.DayOfWeek.Monday ' Montag suchen
            tDate = tDate.AddDays(i)
        End While
        ' A week's number is that of its Thursday, which lies in the week's own year even when
        ' the Monday is in December.
        iWeekVar = GetGermanWeekOfYear(tDate.AddDays(3))
        ' Jump whole weeks; passing into the next year throws.
        While iWeekVar <> WeekNum
            tDate = tDate.AddDays(7)
            iWeekVar = GetGermanWeekOfYear(tDate.AddDays(3))
            If tDate.Year > Year Then Throw New ArgumentOutOfRangeException
        End While
        ' Counts forward from Monday, so Sunday lands six days later.
        While tDate.DayOfWeek <> DayOfWeek
            tDate = tDate.AddDays(1)
        End While
        Return tDate
    End Function
End Class
End Namespace
