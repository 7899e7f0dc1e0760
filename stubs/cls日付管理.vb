' Stand-in for the maker's date library (Nns日付管理): the starts of the week, the closing month,
' the quarter and the fiscal year that hold a date.
Namespace Nns日付管理

    Public Class cls日付管理
        Public mint週開始 As Integer        'first day of the week, 1 Sunday to 7 Saturday
        Public mint期首 As Integer          'first month of the fiscal year
        Public mint締日 As Integer          'closing day, 0 or 31 for the month end
        Public mintStartDate As Integer     'yyyymmdd
        Public mintEndDate As Integer       'yyyymmdd
        Public mintStart週日付 As Integer
        Public mintStart月日付 As Integer
        Public mintStart４半日付 As Integer
        Public mintStart年日付 As Integer

        ''' <summary>The first day of the week that holds mintStartDate.</summary>
        Public Function Fnc日付範囲取得() As Boolean
            Dim dtmDate As Date
            If Not fncDate(mintStartDate, dtmDate) Then Return False
            mintStart週日付 = fncInt(dtmDate.AddDays(-((Weekday(dtmDate) - mint週開始 + 7) Mod 7)))
            Return True
        End Function

        ''' <summary>The first days of the closing month, the quarter and the fiscal year that hold mintStartDate.</summary>
        Public Function Fnc年月範囲取得() As Boolean
            Dim dtmDate As Date
            If Not fncDate(mintStartDate, dtmDate) Then Return False
            ' The closing month that holds the date is named by the month it closes in.
            Dim dtmMonth As New Date(dtmDate.Year, dtmDate.Month, 1)
            If dtmDate > fnc締め(dtmMonth) Then dtmMonth = dtmMonth.AddMonths(1)
            Dim intOffset As Integer = (dtmMonth.Month - mint期首 + 12) Mod 12
            mintStart月日付 = fncInt(fnc締め(dtmMonth.AddMonths(-1)).AddDays(1))
            mintStart４半日付 = fncInt(fnc締め(dtmMonth.AddMonths(-(intOffset Mod 3) - 1)).AddDays(1))
            mintStart年日付 = fncInt(fnc締め(dtmMonth.AddMonths(-intOffset - 1)).AddDays(1))
            Return True
        End Function

        ''' <summary>The closing day of the month of dtmMonth.</summary>
        Private Function fnc締め(ByVal dtmMonth As Date) As Date
            Dim intDays As Integer = Date.DaysInMonth(dtmMonth.Year, dtmMonth.Month)
            Dim intDay As Integer = If(mint締日 <= 0, intDays, Math.Min(mint締日, intDays))
            Return New Date(dtmMonth.Year, dtmMonth.Month, intDay)
        End Function

        Private Shared Function fncDate(ByVal intDate As Integer, ByRef dtmDate As Date) As Boolean
            Return Date.TryParseExact(CStr(intDate), "yyyyMMdd", Nothing, Globalization.DateTimeStyles.None, dtmDate)
        End Function

        Private Shared Function fncInt(ByVal dtmDate As Date) As Integer
            Return dtmDate.Year * 10000 + dtmDate.Month * 100 + dtmDate.Day
        End Function
    End Class
End Namespace
