''' <summary>
''' The display screens after F12 on March 2026 (月次, month-end closing): amount and quantity,
''' names and headings, and the per-store breakdown of a product.
''' </summary>
Public Class DisplayTests

    ''' <summary>
    ''' Product code of the one product these tests read; Cell uses it with a store number to find a
    ''' row by its TENPO and SYOHN columns.
    ''' </summary>
    Private Const P1 As Long = 4901000000011

    ''' <summary>
    ''' The range screen with individual stores ticked, the amount basis and 2026/03/15, then F12.
    ''' </summary>
    Friend Shared Function InquireMarch() As Func(Of Boolean)
        ' The step returns False until the range screen is shown, so the driver calls it again on
        ' the next tick. The date is set to a day in March, and the display then covers that
        ' month.
        Return Function()
                   Dim frm = Shown(Of Frmプリント範囲.mFrmプリント範囲)()
                   If frm Is Nothing Then Return False
                   frm.txt日付From.Text = "2026/03/15"
                   frm.chk1_1.Checked = True
                   frm.rbn1_1.Checked = True
                   PressKey(frm, Keys.F12)
                   Return True
               End Function
    End Function

    ''' <summary>
    ''' A step: once the per-store screen has closed, F1 on the display.
    ''' </summary>
    Friend Shared Function CloseDisplay() As Func(Of Boolean)
        Return Function()
                   Dim frm = Shown(Of FrmMT5141_表示)()
                   ' The display stays open under the per-store screen, so the step must also wait
                   ' for the per-store screen to close before it presses F1.
                   If frm Is Nothing OrElse Shown(Of FrmMT5141_店舗別)() IsNot Nothing Then Return False
                   PressKey(frm, Keys.F1)
                   Return True
               End Function
    End Function

    ''' <summary>
    ''' The last step: once the display has closed, F1 on the range screen ends the program.
    ''' </summary>
    Friend Shared Function EndProgram() As Func(Of Boolean)
        Return Function()
                   ' The range screen is reached through the program's own global form, and the
                   ' step presses F1 on it only once no display is shown.
                   If Shown(Of FrmMT5141_表示)() IsNot Nothing Then Return False
                   PressKey(gFrmプリント範囲, Keys.F1)
                   Return True
               End Function
    End Function

    Private Shared Function Cell(ByVal dgv As DataGridView, ByVal intTenpo As Integer, ByVal strColumn As String) As Object
        ' Single throws when no row or more than one row matches. The driver catches that
        ' exception inside the step and fails the run.
        Dim r = dgv.Rows.Cast(Of DataGridViewRow).Single(Function(x) CInt(x.Cells("TENPO").Value) = intTenpo AndAlso CLng(x.Cells("SYOHN").Value) = P1)
        Return r.Cells(strColumn).Value
    End Function

    <Fact>
    Public Sub DisplayShowsAmountThenQuantityWithHeadings()
        Dim lst As New List(Of String)
        RunProgram(
            InquireMarch(),
            Function()
                Dim frm = Shown(Of FrmMT5141_表示)()
                If frm Is Nothing Then Return False
                ' Find with True also searches nested containers, so the grid is found wherever it
                ' sits on the form.
                Dim dgv = frm.Controls.Find("dgvMT5141表示", True).OfType(Of DataGridView).Single
                lst.Add(frm.Controls.Find("CntHP", True).OfType(Of cntHaedPanel.cntHeadPanel).Single.mcntHP_NAME(0) & "|" & dgv.Columns("SNAME").HeaderText & "|" & dgv.Columns("URIAGE_U").Visible)
                ' On the amount basis, store 1 shows: start 2080, sales at cost 880, sales at
                ' selling price 1320, margin 440 (1320 − 880), end stock 1680.
                lst.Add(String.Join(",", Cell(dgv, 1, "SNAME"), Cell(dgv, 1, "SZAIKO"), Cell(dgv, 1, "URIAGE"), Cell(dgv, 1, "URIAGE_U"), Cell(dgv, 1, "SORI"), Cell(dgv, 1, "EZAIKO")))
                ' F11 switches to quantity. The same grid object is read again afterwards, so its
                ' heading and hidden columns show the switch.
                PressKey(frm, Keys.F11)
                lst.Add(frm.Controls.Find("CntHP", True).OfType(Of cntHaedPanel.cntHeadPanel).Single.mcntHP_NAME(0) & "|" & dgv.Columns("URIAGE_U").Visible & "|" & dgv.Columns("SORI").Visible)
                ' In quantity, store 1 starts at 26, store 2 sells 5, and store 1 ends at 21.
                lst.Add(String.Join(",", Cell(dgv, 1, "SZAIKO"), Cell(dgv, 2, "URIAGE"), Cell(dgv, 1, "EZAIKO")))
                ' After F10, store 2's end stock reads 160. That is its amount at cost, not the
                ' quantity 2, so F10 brings back the amount figures.
                PressKey(frm, Keys.F10)
                lst.Add(CStr(Cell(dgv, 2, "EZAIKO")))
                ' Closing the display here lets EndProgram's wait end.
                PressKey(frm, Keys.F1)
                Return True
            End Function,
            EndProgram())
        Assert.Equal({"商品別データ(金額)|商品名称|True", "ミルクチョコ,2080,880,1320,440,1680",
                      "商品別データ(数量)|False|False", "26,5,21", "160"}, lst)
    End Sub

    <Fact>
    Public Sub BreakdownListsEachStoreAndTotalWithNames()
        Dim lst As New List(Of String)
        RunProgram(
            InquireMarch(),
            Function()
                Dim frm = Shown(Of FrmMT5141_表示)()
                If frm Is Nothing Then Return False
                ' Both keys are pressed in one step: F11 makes the breakdown show quantities, and
                ' F12 opens it from the display.
                PressKey(frm, Keys.F11)
                PressKey(frm, Keys.F12)
                Return True
            End Function,
            Function()
                Dim frm = Shown(Of FrmMT5141_店舗別)()
                If frm Is Nothing Then Return False
                ' Single fails when the control name is missing or is not unique.
                Dim lbl = Function(s As String) frm.Controls.Find(s, True).Single.Text
                lst.Add(String.Join(",", lbl("lblDate_from"), lbl("lblDate_to"), lbl("lblSyohnCD"), lbl("lblEosCD"), lbl("lblSyohnNm")))
                lst.Add(String.Join(",", lbl("lblBunriNM"), lbl("lblBumonNm"), lbl("lblSiireNM"), lbl("lblMakerNm"), lbl("lblTEIKAKin"), lbl("lblBaikaKin"), lbl("lblGenkaKin")))
                Dim dgv = frm.Controls.Find("dgvMT5141店舗", True).OfType(Of DataGridView).Single
                ' One row per store that has the product, then the all-store total under 99999.
                For Each r As DataGridViewRow In dgv.Rows
                    lst.Add(String.Join(",", r.Cells("TENPO").Value, r.Cells("TNAME").Value, r.Cells("SZAIKO").Value, r.Cells("EZAIKO").Value))
                Next
                ' F1 closes only the breakdown. CloseDisplay then waits for it to close and closes
                ' the display.
                PressKey(frm, Keys.F1)
                Return True
            End Function,
            CloseDisplay(),
            EndProgram())
        ' A mid-March date gives 2026/03/01–2026/03/31. The total row sums the stores: start
        ' 26+6+8 = 40, end 21+2+6 = 29.
        Assert.Equal({"2026/03/01,2026/03/31,4901000000011,110001,ミルクチョコ",
                      "食品,菓子,東京食品卸,甘味製菓,150,120,80",
                      "1,本店,26,21", "2,駅前店,6,2", "3,郊外店,8,6", "99999,全店合計,40,29"}, lst)
    End Sub

End Class
