' Stand-in for the suite's common classes (cls共通): the period ranges around a base date
' (mCls日付管理) and mcls4Out5in, on which nothing is called.

Namespace cls共通

    ''' <summary>
    ''' The week, month, quarter and fiscal year that contain the base date mintStartDate, by the
    ''' week start day, the fiscal start month and the closing day; all dates yyyymmdd.
    ''' A month with closing day 20 runs from the 21st of the month before to the 20th, and is
    ''' counted as the month it closes in (3/21 to 4/20 is April); quarters and the fiscal year
    ''' are made of such months, counted from the fiscal start month.
    ''' </summary>
    Public Class mCls日付管理
        Public mint週開始 As Integer          ' 0 日曜日, 1 月曜日
        Public mint期首 As Integer            ' 期首月
        Public mint締日 As Integer            ' 0 or 31 月末
        Public mintStartDate As Integer       ' 基準日 yyyymmdd
        Public mintEndDate As Integer
        Public mintStart週日付, mintEnd週日付 As Integer
        Public mintStart月日付, mintEnd月日付 As Integer
        Public mintStart４半日付, mintEnd４半日付 As Integer
        Public mintStart年日付, mintEnd年日付 As Integer

        ''' <summary>
        ''' The week (7 days from the week start day) that contains the base date. False when the
        ''' base date is no date.
        ''' </summary>
        Public Function Fnc日付範囲取得() As Boolean
            Dim dtm基準 As Date
            If Not Fnc日付変換(mintStartDate, dtm基準) Then Return False

            Dim intSa As Integer = (CInt(dtm基準.DayOfWeek) - (mint週開始 Mod 7) + 7) Mod 7
            mintStart週日付 = Fnc日付数値(dtm基準.AddDays(-intSa))
            mintEnd週日付 = Fnc日付数値(dtm基準.AddDays(6 - intSa))
            Return True
        End Function

        ''' <summary>
        ''' The month, the fiscal quarter and the fiscal year that contain the base date, by the
        ''' closing day and the fiscal start month. False when the base date is no date.
        ''' </summary>
        Public Function Fnc年月範囲取得() As Boolean
            Dim dtm基準 As Date
            If Not Fnc日付変換(mintStartDate, dtm基準) Then Return False

            ' 締め月: the month whose closing day is the first on or after the base date
            Dim dtm締月 As New Date(dtm基準.Year, dtm基準.Month, 1)
            If dtm基準 > Fnc締日(dtm締月) Then dtm締月 = dtm締月.AddMonths(1)

            mintStart月日付 = Fnc日付数値(Fnc締日(dtm締月.AddMonths(-1)).AddDays(1))
            mintEnd月日付 = Fnc日付数値(Fnc締日(dtm締月))

            ' 期首からの月数 (0 to 11)
            Dim intKisyu As Integer = If(mint期首 >= 1 AndAlso mint期首 <= 12, mint期首, 1)
            Dim intTuki As Integer = (dtm締月.Month - intKisyu + 12) Mod 12

            Dim dtm四半期首 As Date = dtm締月.AddMonths(-(intTuki Mod 3))
            mintStart４半日付 = Fnc日付数値(Fnc締日(dtm四半期首.AddMonths(-1)).AddDays(1))
            mintEnd４半日付 = Fnc日付数値(Fnc締日(dtm四半期首.AddMonths(2)))

            Dim dtm期首 As Date = dtm締月.AddMonths(-intTuki)
            mintStart年日付 = Fnc日付数値(Fnc締日(dtm期首.AddMonths(-1)).AddDays(1))
            mintEnd年日付 = Fnc日付数値(Fnc締日(dtm期首.AddMonths(11)))
            Return True
        End Function

        ''' <summary>
        ''' The closing date of the month of dtm月 (the month end when the closing day is 0, 31 or
        ''' past the month's last day).
        ''' </summary>
        Private Function Fnc締日(ByVal dtm月 As Date) As Date
            Dim intMatu As Integer = Date.DaysInMonth(dtm月.Year, dtm月.Month)
            Dim intDay As Integer = intMatu
            If mint締日 > 0 AndAlso mint締日 < intMatu Then intDay = mint締日
            Return New Date(dtm月.Year, dtm月.Month, intDay)
        End Function

        Private Function Fnc日付変換(ByVal intDate As Integer, ByRef dtm As Date) As Boolean
            Return Date.TryParseExact(Format(intDate, "00000000"), "yyyyMMdd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dtm)
        End Function

        Private Function Fnc日付数値(ByVal dtm As Date) As Integer
            Return dtm.Year * 10000 + dtm.Month * 100 + dtm.Day
        End Function
    End Class

    Public Class mcls4Out5in
    End Class

End Namespace
