Imports ARDoc = DataDynamics.ActiveReports.Document

''' <summary>
''' The two reports through the report window as F5, F6 and F7 open it, on rows and search
''' conditions set as an inquiry leaves them.
''' </summary>
Public Class ReportTests

    ''' <summary>
    ''' The range screen as the operator filled it: stores 1-3, the dates, department 10-20, and
    ''' the three options (期間指定 月次, 表示順序 部門); amount or quantity by intRbn1.
    ''' </summary>
    Private Shared Sub SetConditions(ByVal intRbn1 As Integer)
        ' The report's condition lines are read from these boxes; the preview test expects, for
        ' example, "店舗コード: 1 ～ 3" from the store pair and "基準日付: 2024/04/01 ～ 2024/04/30" from the
        ' date pair.
        With gFrmプリント範囲
            .txt店舗From.Text = "1" : .txt店舗To.Text = "3"
            .lbl年月.Visible = False
            .txt日付From.Text = "2024/04/01" : .txt日付To.Text = "2024/04/30" : .txt日付To.Visible = True
            .txt分類From.Text = "0" : .txt分類To.Text = "9999"
            .txt部門From.Text = "10" : .txt部門To.Text = "20"
            .txt仕入先From.Text = "0" : .txt仕入先To.Text = "999999"
            .txtメーカーFrom.Text = "0" : .txtメーカーTo.Text = "999999999"
            .txt商品From.Text = "1" : .txt商品To.Text = "9999999999999"
        End With
        gintIni処理店舗 = 99999
        ' The tests show what intRbn1 selects: 1 gives the title 商品別商品データ(金額) and 金額ベase; 2 gives
        ' 商品別商品データ(数量) and 個数ベース, and drops the 売上(売価) and 粗利 columns.
        gintRbn1_Type = intRbn1 : gintRbn2_Type = 3 : gintRbn3_Type = 2
        ' The same dates as the screen text, held as yyyymmdd integers, so the globals and the
        ' text boxes agree.
        glngDate_S = 20240401 : glngDate_E = 20240430
    End Sub

    ''' <summary>
    ''' A row of gdtbSub_Kin / gdtbSub_Suu: product n of the store (菓子, 東京食品卸, 甘味製菓).
    ''' </summary>
    Private Shared Sub AddRow(ByVal dtb As DataTable, ByVal intN As Integer, ByVal intTenpo As Integer)
        ' The row is built from the table's own schema, so every column named here must exist in
        ' it. Only TENPO, SYOHN, EOSCD and NAME depend on the arguments. For intN = 1 this gives
        ' 4900000000001, 7001 and チョコ1.
        Dim Row As DataRow = dtb.NewRow
        Row("TENPO") = intTenpo : Row("SYOHN") = 4900000000000L + intN : Row("EOSCD") = 7000 + intN
        Row("NAME") = "チョコ" & intN : Row("BUNRI") = 1 : Row("BUMON") = 10 : Row("SIIRE") = 100 : Row("MAKER") = 1000
        Row("TEIKA") = 150 : Row("UKIN") = 128 : Row("DKIN") = 90 : Row("SZAIKO") = 12 : Row("SIR") = 24
        ' These figures check number formatting: 1234567 prints as 1,234,567, and the negatives -2
        ' and -1 print as they are.
        Row("URIAGE") = 1234567 : Row("URIAGE_U") = 7654 : Row("SORI") = 3210 : Row("IDO") = -2 : Row("FURI") = 1
        Row("ROSU") = -1 : Row("EZAIKO") = 20
        dtb.Rows.Add(Row)
    End Sub

    ''' <summary>
    ''' The steps that open the report window as the display screens' F5/F6/F7 do (modal, from
    ''' the message loop), close a preview, and once the window has closed hand on the previewed
    ''' document (Nothing for print and PDF) and end the program.
    ''' </summary>
    Private Shared Function ReportWindow(ByVal fncSetup As Action, ByVal intType As Integer, ByVal onClosed As Action(Of ARDoc.Document)) As Func(Of Boolean)()
        ' Shared by the steps' closures. blnClosed turns True only after ShowDialog returns; doc
        ' is set by the preview step and read by the last step.
        Dim blnClosed As Boolean = False
        Dim doc As ARDoc.Document = Nothing
        ' Each step returns False while the window it waits for is not there yet, and True once it
        ' has acted.
        Dim lst As New List(Of Func(Of Boolean)) From {
            Function()
                ' Setup runs only once the range screen is shown, so it writes onto the live form
                ' and its globals.
                If Shown(Of Frmプリント範囲.mFrmプリント範囲)() Is Nothing Then Return False
                fncSetup()
                gintPrintType = intType
                ' BeginInvoke queues the modal ShowDialog on the form's message loop, so this step
                ' returns at once instead of blocking until the report window closes.
                gFrmプリント範囲.BeginInvoke(Sub()
                                                 Call New mFrmRptPrint().ShowDialog()
                                                 blnClosed = True
                                             End Sub)
                Return True
            End Function}
        ' Only preview needs a step that closes the window: 1 Mod 10 = 1 adds it. 13 Mod 10 = 3
        ' and 2 Mod 10 = 2 skip it, so doc stays Nothing, which the PDF and print tests assert.
        If intType Mod 10 = 1 Then
            lst.Add(Function()
                        Dim frm = Shown(Of mFrmRptPrint)()
                        If frm Is Nothing Then Return False
                        ' Takes the document from the window's first Viewer before closing it.
                        ' Closing ends ShowDialog and sets blnClosed.
                        doc = frm.Controls.OfType(Of DataDynamics.ActiveReports.Viewer).First.Document
                        frm.Close()
                        Return True
                    End Function)
        End If
        lst.Add(Function()
                    ' onClosed runs before F1, so the caller receives the document before the
                    ' program ends.
                    If Not blnClosed Then Return False
                    onClosed(doc)
                    PressKey(gFrmプリント範囲, Keys.F1)
                    Return True
                End Function)
        Return lst.ToArray
    End Function

    ''' <summary>
    ''' Text with each run of spaces as one space.
    ''' </summary>
    Private Shared Function Squeeze(ByVal strText As String) As String
        ' \s+ also matches tabs and line breaks. For example, "  店舗   名称 " becomes "店舗 名称".
        Return System.Text.RegularExpressions.Regex.Replace(strText, "\s+", " ").Trim
    End Function

    <Fact>
    Public Sub ProductReportPreviewShowsConditionsOptionsHeadingsAndStripedRowsOnTwoPages()
        Dim doc As ARDoc.Document = Nothing
        RunProgram(ReportWindow(Sub()
                                    SetConditions(1)
                                    For intI As Integer = 1 To 16
                                        ' Stores cycle as 1 + intI Mod 3: row 1 goes to store 2,
                                        ' row 2 to 3, row 3 to 1, and row 15 to 1. Row 16 uses
                                        ' 99999, which prints as 店舗合計.
                                        AddRow(gdtbSub_Kin, intI, If(intI = 16, 99999, 1 + intI Mod 3))
                                    Next
                                End Sub, 1, Sub(d) doc = d))

        Assert.Equal(2, doc.Pages.Count)
        For intPage As Integer = 1 To 2
            Dim lst As List(Of String) = doc.Pages(intPage - 1).Lines.Select(AddressOf Squeeze).ToList
            Assert.StartsWith("ID: MT5141 / " & gstrVER & " SEQ: 0 ", lst(0))
            Assert.EndsWith("商品別商品データ(金額) 2 頁中 " & intPage & " 頁", lst(0))
            ' "印字日時 : " is 7 characters and the yyyy年MM月dd日 date is 11, so 18 characters stop
            ' before the time, which cannot be predicted.
            Assert.Equal("印字日時 : " & Format(Now, "yyyy年MM月dd日"), lst(1).Substring(0, 18))
            ' The conditions by their place on the range screen, two columns of five.
            Assert.Equal({"店舗コード: 1 ～ 3 メーカー: 0 ～ 999999999 問合せ種別 金額ベース",
                          "基準日付: 2024/04/01 ～ 2024/04/30 商品: 1 ～ 9999999999999 期間指定 月 次",
                          "分類: 0 ～ 9999 表示順序 部門",
                          "部門: 10 ～ 20",
                          "仕入先: 0 ～ 999999"}, lst.GetRange(3, 5))
            Assert.Equal("店舗 店舗名称 商品 ＥＯＳ 商品名称 分類 部門 部門名称 仕入 仕入名称 ﾒｰｶｰ ﾒｰｶｰ名称", lst(9))
            Assert.Equal("定価 売価 原価 初期在庫 仕入 売上 売上(売価) 粗利 移動 振替 ロス 現在庫", lst(10))
        Next
        Dim lstP1 As List(Of String) = doc.Pages(0).Lines.Select(AddressOf Squeeze).ToList
        ' 11 heading lines (indexes 0 to 10) plus two lines for each of 15 rows makes 41. Row n
        ' starts at 11 + (n - 1) * 2, so row 15 is at 39, and row 16 falls to page 2.
        Assert.Equal(11 + 15 * 2, lstP1.Count)
        Assert.Equal("2 駅前店 4900000000001 7001 チョコ1 1 10 菓子 100 東京食品卸 1000 甘味製菓", lstP1(11))
        Assert.Equal("150 128 90 12 24 1,234,567 7,654 3,210 -2 1 -1 20", lstP1(12))
        Assert.Equal("1 本店 4900000000015 7015 チョコ15 1 10 菓子 100 東京食品卸 1000 甘味製菓", lstP1(39))
        Assert.Equal("99999 店舗合計 4900000000016 7016 チョコ16 1 10 菓子 100 東京食品卸 1000 甘味製菓", Squeeze(doc.Pages(1).Lines(11)))
        ' Stripes run on over the page break; one bookmark a row, on its page.
        Dim lstColors = doc.Pages.SelectMany(Function(p) p.Bands).Select(Function(b) b.BackColor).ToList
        ' There is one band per row across both pages. Index 15 (row 16, on page 2) is White, so
        ' the striping continues from page 1 rather than restarting at WhiteSmoke.
        Assert.Equal(Enumerable.Range(0, 16).Select(Function(i) If(i Mod 2 = 0, System.Drawing.Color.WhiteSmoke, System.Drawing.Color.White)), lstColors)
        Assert.Equal(16, doc.Bookmarks.Count)
        Assert.Equal("店舗：2 駅前店\商品:4900000000001 7001 チョコ1", doc.Bookmarks(0).Text)
        ' Bookmark 15 belongs to row 16, so it points to page 2.
        Assert.Equal(2, doc.Bookmarks(15).PageNumber)
    End Sub

    <Fact>
    Public Sub StoreReportPdfShowsProductConditionsAndEveryStoreWithRunningPageCount()
        Dim strFile As String = Path.GetTempFileName
        RunProgram(ReportWindow(
            Sub()
                SetConditions(1)
                gintIniTotalPage = 1
                ' The output goes to this temporary path. The test then reads it as text, with
                ' pages separated by form feeds.
                gobjCommDB.mstrCSV_Write_File_Name = strFile
                ' The per-store screen's product labels (Friend: set by name).
                For Each strSet As String In {"lblDate_from=2024/04/01", "lblDate_to=2024/04/30", "lblSyohnCD=4900000000001",
                        "lblEosCD=7001", "lblSyohnNm=チョコ1", "lblBunriCD=1", "lblBunriNM=食品", "lblBumonCD=10", "lblBumonNm=菓子",
                        "lblSiireCD=100", "lblSiireNM=東京食品卸", "lblMakerCD=1000", "lblMakerNm=甘味製菓", "lblTEIKAKin=150",
                        "lblBaikaKin=128", "lblGenkaKin=90"}
                    ' Find searches nested controls (True) and uses the first match. The text
                    ' before "=" names the control; the text after it is the value.
                    gFrm店舗別表示.Controls.Find(strSet.Split("="c)(0), True)(0).Text = strSet.Split("="c)(1)
                Next
                For intI As Integer = 1 To 30
                    ' The values are store, name and seven figures. 2000 + intI prints as 2,001 to
                    ' 2,030.
                    gdtbTenpo_kin.Rows.Add(intI, "店" & intI, 10, 2000 + intI, 30000, -1, 2, -3, 1234)
                Next
            End Sub, 13, Sub(d) Assert.Null(d)))

        ' Two parts means exactly one form feed in the file.
        Dim strPages() As String = File.ReadAllText(strFile).Split(vbFormFeed)
        File.Delete(strFile)
        Assert.Equal(2, strPages.Length)
        For intPage As Integer = 1 To 2
            ' Blank lines are dropped here, unlike in the preview test, so the indexes count only
            ' lines that have text.
            Dim lst As List(Of String) = strPages(intPage - 1).Split({vbCrLf}, StringSplitOptions.None).Select(AddressOf Squeeze).Where(Function(s) s <> "").ToList
            ' Total-page mode: the running page count alone.
            Assert.EndsWith("商品店舗別(原価) " & intPage & " 頁", lst(0))
            Assert.Equal({"対象日付: 2024/04/01 ～ 2024/04/30", "4900000000001 7001 チョコ1", "1 食品 10 菓子",
                          "100 東京食品卸 1000 甘味製菓", "定価: 150 売価: 128 原価: 90"}, lst.GetRange(3, 5))
            Assert.Equal("店舗 店舗名称 初期在庫 仕入 売上 移動 振替 ロス 現在庫", lst(9))
            ' After the 10 heading lines, page 1 holds stores 1 to 29 and page 2 holds store 30.
            Assert.Equal(If(intPage = 1, 29, 1), lst.Count - 10)
            Assert.Equal(If(intPage = 1, "1 店1 10 2,001 30,000 -1 2 -3 1,234", "30 店30 10 2,030 30,000 -1 2 -3 1,234"), lst(10))
        Next
    End Sub

    <Fact>
    Public Sub F7OnBothScreensAfterMarchInquiryWritesTheirReports()
        Dim strOut As String = Path.Combine(Path.GetTempPath, "mt5141_out.PDF"), strOutT As String = Path.Combine(Path.GetTempPath, "mt5141_outT.PDF")
        ' Deleted first, so a file left by an earlier run cannot pass the reads below.
        File.Delete(strOut) : File.Delete(strOutT)
        Dim strToday As String = Nothing
        RunProgram(
            DisplayTests.InquireMarch(),
            Function()
                Dim frm = Shown(Of FrmMT5141_表示)()
                If frm Is Nothing Then Return False
                ' A numeric custom format, for example 20260320 → "2026/03/20". This is the end
                ' date the header shows.
                strToday = Format(gobjCommDB.mintSYSDATE, "0000/00/00")
                ' The hook replaces the save dialog: it sets the output path and answers OK
                ' without showing anything.
                gobjCommDB.mfncCSV_Dialog = Function(dlg)
                                                dlg.FileName = strOut
                                                Return DialogResult.OK
                                            End Function
                PressKey(frm, Keys.F7)
                Return True
            End Function,
            Function()
                Dim frm = Shown(Of FrmMT5141_表示)()
                ' F12 is pressed only once the report window has closed, that is, after the file
                ' is written.
                If frm Is Nothing OrElse Shown(Of mFrmRptPrint)() IsNot Nothing Then Return False
                PressKey(frm, Keys.F12)
                Return True
            End Function,
            Function()
                Dim frm = Shown(Of FrmMT5141_店舗別)()
                If frm Is Nothing Then Return False
                gobjCommDB.mfncCSV_Dialog = Function(dlg)
                                                dlg.FileName = strOutT
                                                Return DialogResult.OK
                                            End Function
                PressKey(frm, Keys.F7)
                Return True
            End Function,
            Function()
                Dim frm = Shown(Of FrmMT5141_店舗別)()
                If frm Is Nothing OrElse Shown(Of mFrmRptPrint)() IsNot Nothing Then Return False
                PressKey(frm, Keys.F1)
                Return True
            End Function,
            DisplayTests.CloseDisplay(),
            DisplayTests.EndProgram())

        Dim lst As List(Of String) = File.ReadAllLines(strOut).Select(AddressOf Squeeze).ToList
        ' The start date comes from the March inquiry; the end date is the system date read above.
        Assert.Contains("基準日付: 2026/03/15 ～ " & strToday & " 商品: 1 ～ 9999999999999 表示順序 店舗", lst)
        Dim intAt As Integer = lst.IndexOf("1 本店 4901000000011 110001 ミルクチョコ 1 10 菓子 100 東京食品卸 1000 甘味製菓")
        Assert.Equal("150 120 80 2,080 800 880 1,320 440 -240 0 -80 1,680", lst(intAt + 1))
        lst = File.ReadAllLines(strOutT).Select(AddressOf Squeeze).ToList
        Assert.Equal({"対象日付: 2026/03/01 ～ 2026/03/31", "4901000000011 110001 ミルクチョコ"}, lst.GetRange(3, 2))
        ' The 全店合計 line is the sum of the three stores. For example, 2,080 + 480 + 640 = 3,200 and
        ' 1,680 + 160 + 480 = 2,320.
        Assert.Equal({"1 本店 2,080 800 880 -240 0 -80 1,680", "2 駅前店 480 0 400 240 -160 0 160",
                      "3 郊外店 640 0 160 0 0 0 480", "99999 全店合計 3,200 800 1,440 0 -160 -80 2,320"}, lst.Skip(lst.Count - 4))
        File.Delete(strOut) : File.Delete(strOutT)
    End Sub

    <Fact>
    Public Sub QuantityReportPrintedAtOnceOnCommonPrinterHidesSalesPriceAndProfit()
        Dim swOut As New StringWriter
        Dim twOld As TextWriter = Console.Out
        ' The print result is checked from console output. The Finally block restores the old
        ' writer even if the run fails.
        Console.SetOut(swOut)
        Try
            RunProgram(ReportWindow(Sub()
                                        SetConditions(2)
                                        AddRow(gdtbSub_Suu, 1, 1)
                                        ' With no screen printer set, the printout is expected
                                        ' under the common printer's name.
                                        gstrPrinterNm = ""
                                        gstrIniプリンター = "共通プリンター"
                                    End Sub, 2, Sub(d) Assert.Null(d)))
        Finally
            Console.SetOut(twOld)
        End Try

        ' Splits on both CRLF and LF, whichever the output uses.
        Dim lst As List(Of String) = swOut.ToString.Split({vbCrLf, vbLf}, StringSplitOptions.None).Select(AddressOf Squeeze).ToList
        Dim intAt As Integer = lst.IndexOf("[プリンター: 共通プリンター]")
        Assert.True(intAt >= 0, swOut.ToString)
        Assert.Contains("商品別商品データ(数量)", lst(intAt + 1))
        Assert.Contains("問合せ種別 個数ベース", lst(intAt + 4))
        ' Compared with the amount heading, 売上(売価) and 粗利 are missing. The figures line below
        ' lacks 7,654 and 3,210.
        Assert.Equal("定価 売価 原価 初期在庫 仕入 売上 移動 振替 ロス 現在庫", lst(intAt + 11))
        Assert.Equal("1 本店 4900000000001 7001 チョコ1 1 10 菓子 100 東京食品卸 1000 甘味製菓", lst(intAt + 12))
        Assert.Equal("150 128 90 12 24 1,234,567 -2 1 -1 20", lst(intAt + 13))
    End Sub

End Class
