Imports Frmプリント範囲

''' <summary>
''' The inquiry (F12 on the range screen): the aggregation fetch of the store product master, the
''' opening stock and the period's movements on the sample data, merged per store and into the
''' all-store total 99999, over the period type's range, in the chosen order.
''' </summary>
Public Class InquiryTests

    Private Const P1 As Long = 4901000000011, P2 As Long = 4901000000028, P3 As Long = 4901000000035, P4 As Long = 4901000000042

    ''' <summary>What one F12 gave: the tables the display shows, the period, message 15's text.</summary>
    Private Class Result
        Public Kin, Suu As DataTable
        Public DateS, DateE As Long
        Public Msg As String
    End Class

    Private Shared mblnBusy As Boolean

    ''' <summary>
    ''' Two steps: type the conditions on the range screen (everything over all codes, both check
    ''' boxes, amount basis, product order, then setup's changes) and press F12; then take what
    ''' the display shows, or message 15, and go back to the range screen.
    ''' </summary>
    Private Shared Function Inquiry(ByVal strDate As String, ByVal intPeriod As Integer, ByVal res As Result, Optional ByVal setup As Action(Of mFrmプリント範囲) = Nothing) As Func(Of Boolean)()
        Dim fncMsg As Func(Of Boolean) = AnswerMessage(Sub(s) res.Msg = s)
        Return {
            Function()
                Dim frm = Shown(Of mFrmプリント範囲)()
                If frm Is Nothing OrElse mblnBusy Then Return False
                For Each strBox As String In {"店舗:0:99999", "分類:0:9999", "部門:0:9999", "仕入先:0:999999", "メーカー:0:999999999", "商品:0:9999999999999", "日付:" & strDate & ":" & strDate}
                    Dim strPart() As String = strBox.Split(":"c)
                    CType(CallByName(frm, "txt" & strPart(0) & "From", CallType.Get), TextBox).Text = strPart(1)
                    CType(CallByName(frm, "txt" & strPart(0) & "To", CallType.Get), TextBox).Text = strPart(2)
                Next
                frm.chk1_1.Checked = True
                frm.chk1_2.Checked = True
                subRadio(frm, 1, 1)
                subRadio(frm, 2, intPeriod)
                subRadio(frm, 3, 5)
                If setup IsNot Nothing Then setup(frm)
                mblnBusy = True
                frm.BeginInvoke(Sub()
                                    PressKey(frm, Keys.F12)
                                    mblnBusy = False
                                End Sub)
                Return True
            End Function,
            Function()
                If fncMsg() Then Return True
                Dim dsp = Shown(Of FrmMT5141_表示)()
                If dsp Is Nothing Then Return False
                res.Kin = gdtbSub_Kin.Copy
                res.Suu = gdtbSub_Suu.Copy
                res.DateS = glngDate_S
                res.DateE = glngDate_E
                PressKey(dsp, Keys.F1)
                Return True
            End Function}
    End Function

    ''' <summary>The last step: F1 on the range screen ends the program.</summary>
    Private Shared Function Finish() As Func(Of Boolean)
        Return Function()
                   Dim frm = Shown(Of mFrmプリント範囲)()
                   If frm Is Nothing OrElse mblnBusy OrElse Shown(Of FrmMT5141_表示)() IsNot Nothing Then Return False
                   PressKey(frm, Keys.F1)
                   Return True
               End Function
    End Function

    Private Shared Sub Run(ParamArray inquiries()() As Func(Of Boolean))
        Dim lst As New List(Of Func(Of Boolean))
        For Each steps In inquiries
            lst.AddRange(steps)
        Next
        lst.Add(Finish())
        RunProgram(lst.ToArray)
    End Sub

    Private Shared Sub subRadio(ByVal frm As mFrmプリント範囲, ByVal intGroup As Integer, ByVal intNo As Integer)
        For i As Integer = 1 To 8
            CType(CallByName(frm, "rbn" & intGroup & "_" & i, CallType.Get), RadioButton).Checked = (i = intNo)
        Next
    End Sub

    Private Shared Function Row(ByVal dtb As DataTable, ByVal intTenpo As Integer, ByVal lngJan As Long) As DataRow
        Dim r As DataRow = dtb.Rows.Find(New Object() {intTenpo, lngJan})
        Assert.True(r IsNot Nothing, "no row " & intTenpo & "/" & lngJan)
        Return r
    End Function

    ''' <summary>The columns start, purchases, sales, moves, transfers, losses, end stock.</summary>
    Private Shared Function Figures(ByVal r As DataRow) As String
        Return String.Join(" ", {"SZAIKO", "SIR", "URIAGE", "IDO", "FURI", "ROSU", "EZAIKO"}.Select(Function(c) CDec(r(c)).ToString("0")))
    End Function

    Private Shared Function Order(ByVal dtb As DataTable) As String
        Return String.Join(" ", dtb.Rows.Cast(Of DataRow).Select(Function(r) r("TENPO") & ":" & CLng(r("SYOHN")) Mod 100))
    End Function

    <Fact>
    Public Sub MarchGivesStockFiguresPerStoreAndAllStoreTotal()
        Dim res As New Result
        Run(Inquiry("2026/03/15", 3, res))

        Assert.Equal(20260301, res.DateS)
        Assert.Equal(20260331, res.DateE)
        ' quantities, then amounts at cost: start, purchases, sales, moves, transfers, losses, end
        Dim expected(,) As Object = {
            {1, P1, "26 10 11 -3 0 -1 21", "2080 800 880 -240 0 -80 1680", 1320},
            {2, P1, "6 0 5 3 -2 0 2", "480 0 400 240 -160 0 160", 600},
            {99999, P1, "40 10 18 0 -2 -1 29", "3200 800 1440 0 -160 -80 2320", 2160},
            {1, P2, "32 -4 15 0 -2 0 11", "2880 -360 1350 0 -180 0 990", 1950},
            {2, P2, "9 6 8 0 0 -1 6", "810 540 720 0 0 -90 540", 1040},
            {99999, P2, "41 2 23 0 -2 -1 17", "3690 180 2070 0 -180 -90 1530", 2990}}
        For i As Integer = 0 To expected.GetUpperBound(0)
            Dim strKey As String = expected(i, 0) & "/" & expected(i, 1) & " "
            Assert.Equal(strKey & expected(i, 2), strKey & Figures(Row(res.Suu, expected(i, 0), expected(i, 1))))
            Dim rowKin As DataRow = Row(res.Kin, expected(i, 0), expected(i, 1))
            Assert.Equal(strKey & expected(i, 3), strKey & Figures(rowKin))
            Assert.Equal(CDec(expected(i, 4)), CDec(rowKin("URIAGE_U")))
            Assert.Equal(CDec(expected(i, 4)) - CDec(rowKin("URIAGE")), CDec(rowKin("SORI")))
        Next
        Assert.Equal("1:11 2:11 3:11 99999:11 1:28 2:28 99999:28 1:35 3:35 99999:35 2:42 99999:42", Order(res.Kin))

        ' the store's product master on the store row and on the total
        For Each intTenpo As Integer In {2, 99999}
            Dim r As DataRow = Row(res.Kin, intTenpo, P1)
            Assert.Equal("ミルクチョコ 1 10 100 1000 110001 150 80 120", String.Join(" ", {"NAME", "BUNRI", "BUMON", "SIIRE", "MAKER", "EOSCD", "TEIKA", "DKIN", "UKIN"}.Select(Function(c) r(c).ToString)))
        Next
        Assert.Equal("ミントキャンディ 0 30", Row(res.Kin, 2, P4)("NAME") & " " & Row(res.Kin, 2, P4)("EOSCD") & " " & Row(res.Kin, 1, P3)("BUMON"))
    End Sub

    <Fact>
    Public Sub PeriodTypesTakeTheirRangeByWeekStartClosingDayAndFiscalStart()
        ' The sample's fiscal year starts in April, months close at the month end; then a Monday
        ' week start and closing day 20 are set as the settings would give them.
        Dim res(6) As Result
        For i As Integer = 0 To 6
            res(i) = New Result
        Next
        Run(Inquiry("2026/02/10", 3, res(0)),
            Inquiry("2026/02/10", 4, res(1)),
            Inquiry("2026/02/10", 5, res(2)),
            Inquiry("2026/03/15", 2, res(3), Sub(frm) gintIni週開始曜日 = 1),
            Inquiry("2026/03/25", 3, res(4), Sub(frm) gint締日 = 20),
            Inquiry("2026/03/25", 4, res(5)),
            Inquiry("2026/03/25", 5, res(6)))

        Dim strExpected() As String = {
            "20260201-20260228", "20260101-20260331", "20250401-20260331",
            "20260309-20260315",
            "20260321-20260420", "20260321-20260620", "20260321-20270320"}
        For i As Integer = 0 To 6
            Assert.Equal(strExpected(i), res(i).DateS & "-" & res(i).DateE)
        Next
    End Sub

    <Fact>
    Public Sub SalesAndStockOrdersFollowAmountOrQuantityBasis()
        Dim res(3) As Result
        For i As Integer = 0 To 3
            res(i) = New Result
        Next
        Dim fncOrder = Function(intSort As Integer, intBasis As Integer) _
            New Action(Of mFrmプリント範囲)(Sub(frm)
                                               frm.chk1_2.Checked = False
                                               subRadio(frm, 1, intBasis)
                                               subRadio(frm, 3, intSort)
                                           End Sub)
        Run(Inquiry("2026/03/15", 3, res(0), fncOrder(6, 1)),
            Inquiry("2026/03/15", 3, res(1), fncOrder(6, 2)),
            Inquiry("2026/03/15", 3, res(2), fncOrder(7, 1)),
            Inquiry("2026/03/15", 3, res(3), fncOrder(7, 2)))

        ' sales at the selling price 1950 1320 1040 900 600 240 80 0; in quantity 15 11 8 5 2 2 1 0
        Assert.Equal("1:28 1:11 2:28 1:35 2:11 3:11 2:42 3:35", Order(res(0).Kin))
        Assert.Equal("1:28 1:11 2:28 2:11 1:35 3:11 2:42 3:35", Order(res(1).Kin))
        ' end stock at cost 1680 1500 1500 990 540 480 160 50; in quantity 21 11 6 6 5 5 2 1
        Assert.Equal("1:11 1:35 3:35 1:28 2:28 3:11 2:11 2:42", Order(res(2).Kin))
        Assert.Equal("1:11 1:28 2:28 3:11 1:35 3:35 2:11 2:42", Order(res(3).Kin))
        ' the per-store box alone shows no totals
        Assert.Equal(8, res(0).Suu.Rows.Count)
    End Sub

    <Fact>
    Public Sub AllStoreBoxAloneGivesTotalsWithTheirMaster()
        Dim res As New Result
        Run(Inquiry("2026/03/15", 3, res, Sub(frm) frm.chk1_1.Checked = False))

        Assert.Equal("99999:11 99999:28 99999:35 99999:42", Order(res.Suu))
        Assert.Equal("ミルクチョコ 10 110001", Row(res.Kin, 99999, P1)("NAME") & " " & Row(res.Kin, 99999, P1)("BUMON") & " " & Row(res.Kin, 99999, P1)("EOSCD"))
        Assert.Equal("40 10 18 0 -2 -1 29", Figures(Row(res.Suu, 99999, P1)))
    End Sub

    <Fact>
    Public Sub StoreAndDepartmentRangesAndFreeListNarrowEveryFetch()
        Dim resRange As New Result, resFree As New Result
        Run(Inquiry("2026/03/01", 6, resRange,
                    Sub(frm)
                        frm.txt日付To.Text = "2026/03/31"
                        frm.txt店舗From.Text = "2" : frm.txt店舗To.Text = "3"
                        frm.txt部門From.Text = "10" : frm.txt部門To.Text = "20"
                    End Sub),
            Inquiry("2026/03/15", 3, resFree,
                    Sub(frm)
                        ' 部門 chosen on the selection screen: 20 and 30 ticked, 10 not
                        gudt項目Data(6).mintFlag = 10
                        frm.gFrm部門選択.mintBumon_Max = 3
                        frm.gFrm部門選択.mudtBUMON_SET = {
                            New mFrm部門選択.udtSEL With {.intCd = 10},
                            New mFrm部門選択.udtSEL With {.intCd = 20, .blnBSEL = True},
                            New mFrm部門選択.udtSEL With {.intCd = 30, .blnBSEL = True}}
                    End Sub))

        Assert.Equal("2:11 3:11 99999:11 2:28 99999:28 2:42 99999:42", Order(resRange.Suu))
        ' the totals hold stores 2 and 3 only, opening stock included
        Assert.Equal("14 0 7 3 -2 0 8", Figures(Row(resRange.Suu, 99999, P1)))
        Assert.Equal("9 6 8 0 0 -1 6", Figures(Row(resRange.Suu, 99999, P2)))

        Assert.Equal("1:28 2:28 99999:28 1:35 3:35 99999:35", Order(resFree.Suu))
        Assert.Equal("9 3 2 0 0 0 10", Figures(Row(resFree.Suu, 99999, P3)))
    End Sub

    <Fact>
    Public Sub MonthEndStockIsNextMonthOpeningStock()
        ' January to April: the opening balances lie before the fiscal year, so none is lost
        Dim res() As Result = {New Result, New Result, New Result, New Result}
        Run(Inquiry("2026/01/15", 3, res(0)), Inquiry("2026/02/15", 3, res(1)), Inquiry("2026/03/15", 3, res(2)), Inquiry("2026/04/15", 3, res(3)))

        Dim fncKey = Function(r As DataRow) r("TENPO") & "/" & r("SYOHN") & " "
        For i As Integer = 0 To 2
            For Each dtb In {res(i).Suu, res(i).Kin}
                Dim dtbNext As DataTable = If(dtb Is res(i).Suu, res(i + 1).Suu, res(i + 1).Kin)
                For Each r As DataRow In dtb.Rows
                    Assert.Equal(fncKey(r) & CDec(r("EZAIKO")), fncKey(r) & CDec(Row(dtbNext, r("TENPO"), r("SYOHN"))("SZAIKO")))
                Next
                ' a row that first comes in the next month (2:42 in March) opens at 0
                For Each r As DataRow In dtbNext.Rows
                    If dtb.Rows.Find(New Object() {r("TENPO"), r("SYOHN")}) Is Nothing Then Assert.Equal(fncKey(r) & "0", fncKey(r) & CDec(r("SZAIKO")))
                Next
            Next
        Next
    End Sub

    <Fact>
    Public Sub DayWithoutDataGivesMessage15()
        Dim res As New Result
        Run(Inquiry("2025/03/30", 1, res))

        Assert.Equal("該当するデータがありません。", res.Msg)
        Assert.Null(res.Kin)
    End Sub

    <Fact>
    Public Sub CancelOnProgressWindowStopsTheInquiry()
        Dim res As New Result
        ' the last step waits for the range screen with no display open, so a display would time out
        Run({Inquiry("2026/03/15", 3, res)(0),
             Function()
                 Dim frm = Shown(Of Frm集計明細.mFrm集計明細)()
                 If frm Is Nothing Then Return False
                 frm.Controls.OfType(Of Button).Single.PerformClick()
                 Return True
             End Function})

        ' Whichever of the three fetches was cancelled, nothing is made for the display.
        Assert.Equal(0, gdtbSub_Kin.Rows.Count)
        Assert.Null(res.Msg)
    End Sub

End Class
