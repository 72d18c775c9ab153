''' <summary>
''' F8 ＣＳＶ on the display and the per-store screens, after F12 on March 2026: the file read
''' back; a cancelled dialog and a declined overwrite.
''' </summary>
Public Class CsvTests

    ''' <summary>
    ''' Shift_JIS is the encoding pfcCSV_Write_Item writes with, so the Japanese titles and names
    ''' read back as written.
    ''' </summary>
    Private Shared ReadOnly SJIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
    ''' <summary>
    ''' Each test deletes and remakes this folder before it runs, so a file left by an earlier test
    ''' can never satisfy a later assertion.
    ''' </summary>
    Private Shared ReadOnly mstrDir As String = Path.Combine(Path.GetTempPath, "mt5141csv")

    ''' <summary>
    ''' The message line is read from mcntFPstrMsg of the key bar named CntFP, searched through all
    ''' child controls; Single fails the test when the form has none or more than one.
    ''' </summary>
    Private Shared Function Footer(ByVal frm As Form) As String
        Return frm.Controls.Find("CntFP", True).OfType(Of cntFkeyPanel.cntFkeyPanel).Single.mcntFPstrMsg
    End Function

    ''' <summary>
    ''' The save dialog answers with the file, or is cancelled when strFile is Nothing.
    ''' </summary>
    Private Shared Sub SaveAs(ByVal strFile As String)
        ' This replaces the dialog call made in pfcCSV_Write_Main, so no window opens. Nothing
        ' answers Cancel, which sets status 1. Otherwise the name is put in the dialog and OK lets
        ' the extension and overwrite checks run.
        gobjCommDB.mfncCSV_Dialog = Function(dlg)
                                        If strFile Is Nothing Then Return DialogResult.Cancel
                                        dlg.FileName = strFile
                                        Return DialogResult.OK
                                    End Function
    End Sub

    Private Shared Function Lines(ByVal strFile As String) As String()
        ' Every line ends in CR LF, so the split leaves one empty entry after the last line; the
        ' expected arrays end in "" and the counts include it.
        Return File.ReadAllText(strFile, SJIS).Split({vbCrLf}, StringSplitOptions.None)
    End Function

    ''' <summary>
    ''' This always reports the step as done, whatever F1 does on the screen.
    ''' </summary>
    Private Shared Function CloseWithF1(ByVal frm As Form) As Boolean
        PressKey(frm, Keys.F1)
        Return True
    End Function

    <Fact>
    Public Sub DisplayWritesShownRowsInAmountAndQuantity()
        If Directory.Exists(mstrDir) Then Directory.Delete(mstrDir, True)
        Directory.CreateDirectory(mstrDir)
        ' strSuu has no extension; it is read back below as strSuu & ".csv", which checks that the
        ' filter's extension is added.
        Dim strKin As String = Path.Combine(mstrDir, "kin.csv"), strSuu As String = Path.Combine(mstrDir, "suu")
        Dim intRows As Integer, strMsg As String = Nothing
        RunProgram(
            DisplayTests.InquireMarch(),
            Function()
                Dim frm = Shown(Of FrmMT5141_表示)()
                If frm Is Nothing Then Return False
                ' The shown rows are counted before writing, so the file length can be checked
                ' against them.
                intRows = gdtbSub_Kin.Rows.Count
                SaveAs(strKin)
                PressKey(frm, Keys.F8)
                strMsg = Footer(frm)
                PressKey(frm, Keys.F11)
                SaveAs(strSuu)
                PressKey(frm, Keys.F8)
                Return CloseWithF1(frm)
            End Function,
            DisplayTests.EndProgram())

        Assert.Equal("ＣＳＶファイルを出力しました。", strMsg)
        ' The folder of the chosen file becomes the last write path.
        Assert.Equal(mstrDir, gstrIniCSV_WRITE_PATHLast)
        Dim kin = Lines(strKin)
        Assert.Equal({"商品別データ問合せ(MT5141)（金額） ", "",
                      "店舗,店舗名称,商品,ＥＯＳ,商品名称,分類,部門,部門名称,仕入,仕入名称,ﾒｰｶｰ,ﾒｰｶｰ名称,定価,売価,原価,初期在庫,仕入,売上,売上(売価),粗利,移動,振替,ロス,現在庫,"},
                     kin.Take(3))
        ' The title, the blank line and the column line come before the rows, and the empty entry
        ' comes after them. With 5 rows, that gives 3 + 5 + 1 = 9.
        Assert.Equal(intRows + 4, kin.Length)
        ' These amounts equal the breakdown quantities times the cost 80: store 1 starts with 26
        ' (2080) and sells 11 (880). Sales at price are 11 × 120 = 1320, so the gross profit is
        ' 1320 − 880 = 440.
        Assert.Contains("1,本店,4901000000011,110001,ミルクチョコ,1,10,菓子,100,東京食品卸,1000,甘味製菓,150,120,80,2080,800,880,1320,440,-240,0,-80,1680,", kin)
        ' Row 99999 holds the totals of the same kind: 40 × 80 = 3200 at the start, 18 sold for
        ' 1440 and 2160, and 720 gross profit. The moves of all stores cancel to 0, and the
        ' transfer is −2 × 80 = −160.
        Assert.Contains("99999,店舗合計,4901000000011,110001,ミルクチョコ,1,10,菓子,100,東京食品卸,1000,甘味製菓,150,120,80,3200,800,1440,2160,720,0,-160,-80,2320,", kin)
        ' The quantity file: the extension added, no sales at selling price and no gross profit.
        Dim suu = Lines(strSuu & ".csv")
        Assert.Equal("商品別データ問合せ(MT5141)（数量） ", suu(0))
        Assert.Equal("店舗,店舗名称,商品,ＥＯＳ,商品名称,分類,部門,部門名称,仕入,仕入名称,ﾒｰｶｰ,ﾒｰｶｰ名称,定価,売価,原価,初期在庫,仕入,売上,移動,振替,ロス,現在庫,", suu(2))
        Assert.Contains("2,駅前店,4901000000011,110001,ミルクチョコ,1,10,菓子,100,東京食品卸,1000,甘味製菓,150,120,80,6,0,5,3,-2,0,2,", suu)
    End Sub

    <Fact>
    Public Sub BreakdownWritesEachStoreOfTheProduct()
        If Directory.Exists(mstrDir) Then Directory.Delete(mstrDir, True)
        Directory.CreateDirectory(mstrDir)
        Dim strFile As String = Path.Combine(mstrDir, "tenpo.csv")
        RunProgram(
            DisplayTests.InquireMarch(),
            Function()
                Dim frm = Shown(Of FrmMT5141_表示)()
                If frm Is Nothing Then Return False
                PressKey(frm, Keys.F11)
                ' F11 is pressed before F12, and the breakdown file's title says （数量）.
                PressKey(frm, Keys.F12)
                Return True
            End Function,
            Function()
                Dim frm = Shown(Of FrmMT5141_店舗別)()
                If frm Is Nothing Then Return False
                SaveAs(strFile)
                PressKey(frm, Keys.F8)
                Return CloseWithF1(frm)
            End Function,
            DisplayTests.CloseDisplay(),
            DisplayTests.EndProgram())

        ' Row 99999 sums the three stores: 26 + 6 + 8 = 40 at the start and 21 + 2 + 6 = 29 now.
        Assert.Equal({"商品別データ問合せ_店舗別(MT5141)（数量） ", "",
                      "商品,ＥＯＳ,商品名称,店舗,店舗名称,初期在庫,仕入,売上,移動,振替,ロス,現在庫,",
                      "4901000000011,110001,ミルクチョコ,1,本店,26,10,11,-3,0,-1,21,",
                      "4901000000011,110001,ミルクチョコ,2,駅前店,6,0,5,3,-2,0,2,",
                      "4901000000011,110001,ミルクチョコ,3,郊外店,8,0,2,0,0,0,6,",
                      "4901000000011,110001,ミルクチョコ,99999,全店合計,40,10,18,0,-2,-1,29,", ""}, Lines(strFile))
    End Sub

    <Fact>
    Public Sub CancelAndDeclinedOverwriteWriteNothing()
        If Directory.Exists(mstrDir) Then Directory.Delete(mstrDir, True)
        Directory.CreateDirectory(mstrDir)
        Dim strFile As String = Path.Combine(mstrDir, "old.csv")
        ' The existing content "old" shows whether the declined overwrite left the file untouched.
        File.WriteAllText(strFile, "old")
        Dim lst As New List(Of String)
        Dim frmDisp As FrmMT5141_表示 = Nothing
        RunProgram(
            DisplayTests.InquireMarch(),
            Function()
                frmDisp = Shown(Of FrmMT5141_表示)()
                If frmDisp Is Nothing Then Return False
                ' Setting "前回" here shows that neither the cancel nor the decline changes the last
                ' write path.
                gstrIniCSV_WRITE_PATHLast = "前回"
                SaveAs(Nothing)
                PressKey(frmDisp, Keys.F8)
                lst.Add(Footer(frmDisp))
                SaveAs(strFile)
                PressKey(frmDisp, Keys.F8)
                Return True
            End Function,
            AnswerMessage(Sub(s) lst.Add(s), DialogResult.No),
            Function()
                ' While a message box is still visible the step answers False, so the footer is
                ' read only after the box has closed.
                If System.Windows.Forms.Application.OpenForms.Cast(Of Form).Any(Function(f) f.Visible AndAlso f.GetType.Name = "MessageBoxForm") Then Return False
                lst.Add(Footer(frmDisp))
                Return CloseWithF1(frmDisp)
            End Function,
            DisplayTests.EndProgram())

        ' The prompt text is the one built in pfcCSV_Write_Main with the full path. It comes
        ' between the cancel message and the footer shown after No.
        Assert.Equal({"キャンセルされました。", strFile & " は既に存在します。上書きしますか？", "ファイルは存在します。"}, lst)
        Assert.Equal("old", File.ReadAllText(strFile))
        Assert.Equal("前回", gstrIniCSV_WRITE_PATHLast)
    End Sub

End Class
