Imports System.Text.RegularExpressions
Imports Frmプリント範囲

''' <summary>
''' The range screen as the program lays it out and uses it: the layout from the definitions,
''' wrong entries refusing F12, the operator change (F13) and the free department selection.
''' </summary>
Public Class RangeScreenTests

    ''' <summary>
    ''' The definition file and the common settings file are read and written in this encoding, so
    ''' their Japanese tags survive the round trip.
    ''' </summary>
    Private Shared ReadOnly SJIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
    ''' <summary>
    ''' The footer message expected whenever a wrong entry refuses F12.
    ''' </summary>
    Private Const MSG17 As String = "入力内容に誤りがあります。確認してください。"

    ''' <summary>
    ''' Returns Nothing until the range screen is shown, so steps use it as their wait condition.
    ''' </summary>
    Private Shared Function Range() As mFrmプリント範囲
        Return Shown(Of mFrmプリント範囲)()
    End Function

    ''' <summary>
    ''' Presses a key after this step has returned (the key may open a modal screen).
    ''' </summary>
    Private Shared Sub PostKey(ByVal frm As Form, ByVal key As Keys, Optional ByVal done As Action = Nothing)
        ' Posting the key lets the step return first. Any modal screen the key opens then runs in
        ' the message loop, where the driver's timer keeps ticking and moves on to the next step.
        ' done runs only after PressKey returns, that is, after the modal screen has closed.
        frm.BeginInvoke(New MethodInvoker(Sub()
                                              PressKey(frm, key)
                                              If done IsNot Nothing Then done()
                                          End Sub))
    End Sub

    ''' <summary>
    ''' A step that closes what F12 opens (the aggregation, a message, the display) until isDone.
    ''' </summary>
    Private Shared Function CloseAllUntil(ByVal isDone As Func(Of Boolean)) As Func(Of Boolean)
        ' Each call closes at most one form and returns False. The driver calls the step again on
        ' each tick until nothing is left to close; only then does isDone decide.
        Return Function()
                   For Each f As Form In System.Windows.Forms.Application.OpenForms.Cast(Of Form).ToList
                       If f.Visible AndAlso (TypeOf f Is Frm集計明細.mFrm集計明細 OrElse TypeOf f Is FrmMT5141_表示 OrElse f.GetType.Name = "MessageBoxForm") Then
                           ' Setting gblnCancel on the aggregation window as well as its
                           ' DialogResult tells the aggregation to stop.
                           If TypeOf f Is Frm集計明細.mFrm集計明細 Then CType(f, Frm集計明細.mFrm集計明細).gblnCancel = True
                           f.DialogResult = DialogResult.Cancel
                           Return False
                       End If
                   Next
                   Return isDone()
               End Function
    End Function

    Private Shared Function Caption(ByVal frm As Form, ByVal strText As String) As Label
        ' Hidden labels are skipped, so the test finds the one visible caption with this text and
        ' fails if there are two.
        Return frm.Controls.OfType(Of Label).Single(Function(l) l.Visible AndAlso l.Text = strText)
    End Function

    <Fact>
    Public Sub ScreenIsLaidOutAsTheProgramDefinesIt()
        ' Without the definition file, the program writes its defaults at start, so the layout
        ' checked here is the default one.
        If File.Exists(DefinitionFile) Then File.Delete(DefinitionFile)
        RunProgram(
            Function()
                Dim frm = Range()
                If frm Is Nothing Then Return False
                ' The format "0000/00/00" turns a yyyymmdd number such as 20260315 into
                ' "2026/03/15".
                Dim strDate As String = Format(gobjCommDB.mintSYSDATE, "0000/00/00")
                Assert.Equal("商品別データ問合せ", frm.CntHP.mcntHP_NAME(0).Trim)
                ' The operator number from the common settings appears zero-padded to five digits
                ' in heading slot 8.
                Assert.Equal(Format(CLng(gobjCommDB.Xml初期設定.Xml担当者), "00000"), frm.CntHP.mcntHP_NAME(8))
                ' Store (flag 1, setting 999/55 = 1: a typed range) at its place, with its initial values.
                Assert.Equal(New System.Drawing.Point(220, 104), Caption(frm, "店舗コード*:").Location)
                Assert.True(frm.txt店舗From.Visible AndAlso frm.txt店舗To.Visible AndAlso frm.txt店舗From.Enabled)
                ' The text box sits at Top 100, four pixels above its caption's Y of 104.
                Assert.Equal(100, frm.txt店舗From.Top)
                Assert.Equal({"0", "99999"}, {frm.txt店舗From.Text, frm.txt店舗To.Text})
                Assert.Equal(5, frm.txt店舗From.MaxLength)
                ' The product range starts at 1, unlike the store range, which starts at 0.
                Assert.Equal({"1", "9999999999999"}, {frm.txt商品From.Text, frm.txt商品To.Text})
                ' Dates start at the system date; the year-month as yyyy/MM with its label.
                Assert.Equal({strDate, strDate}, {frm.txt日付From.Text, frm.txt日付To.Text})
                ' The first seven characters of the date give the year-month as yyyy/MM.
                Assert.Equal(strDate.Substring(0, 7), frm.txt年月From.Text)
                Assert.True(frm.lbl年月.Visible)
                ' Flag 0 items stay hidden.
                Assert.False(frm.txt大分類From.Visible OrElse frm.txt得意先From.Visible OrElse frm.txt担当者To.Visible)
                ' Tab order follows the order of the items: 分類, then 部門, then 仕入先.
                Assert.True(frm.txt分類From.TabIndex < frm.txt部門From.TabIndex AndAlso frm.txt部門From.TabIndex < frm.txt仕入先From.TabIndex)
                ' Groups and buttons from the definitions, ticks as the program sets them.
                Assert.Equal({False, True}, {frm.chk1_1.Checked, frm.chk1_2.Checked})
                Assert.True(frm.rbn1_2.Checked AndAlso frm.rbn2_3.Checked AndAlso frm.rbn3_1.Checked)
                Assert.Equal("金額ベース", frm.rbn1_1.Text)
                Assert.False(frm.rbn2_1.Visible OrElse frm.rbn1_3.Visible OrElse frm.chk2_1.Visible)
                Assert.True(frm.rbn3_7.Visible)
                ' The guidance of the item whose box has focus.
                frm.txt部門From.Focus()
                ' Focusing the department box puts that item's guidance text (item 6 of the
                ' definitions) into the footer.
                Assert.Equal(gudt項目Data(6).mstrMemo1.Trim, frm.CntFP.mcntFPstrMsg)
                ' F1 ends the program. RunProgram then checks that every step was done and that
                ' the program has closed.
                PressKey(frm, Keys.F1)
                Return True
            End Function)
    End Sub

    <Fact>
    Public Sub F12IsRefusedWhileFromIsAboveTo()
        Dim strErr As String = Nothing
        RunProgram(
            Function()
                Dim frm = Range()
                If frm Is Nothing Then Return False
                frm.txt部門From.Focus()
                ' The department check runs when focus leaves the To box's group: From 30 above To
                ' 10 sets the error when focus moves to 仕入先.
                frm.txt部門From.Text = "30"
                frm.txt部門To.Text = "10"
                frm.txt仕入先From.Focus()
                Assert.True(frm.mblnERR_On)
                ' The range error's own message is kept, so the test can later show that the
                ' correction replaces it.
                strErr = frm.CntFP.mcntFPstrMsg
                ' F12 is refused: the footer shows the general message, no aggregation window
                ' opens, and gdtbMain stays as the empty table ResetProgram gave it.
                PressKey(frm, Keys.F12)
                Assert.Equal(MSG17, frm.CntFP.mcntFPstrMsg)
                Assert.Null(Shown(Of Frm集計明細.mFrm集計明細)())
                Assert.Equal(0, gdtbMain.Rows.Count)
                ' Put right: the error and its message go.
                frm.txt部門To.Focus()
                ' To 40 is above From 30, so leaving the box clears the error.
                frm.txt部門To.Text = "40"
                frm.txt仕入先From.Focus()
                Assert.False(frm.mblnERR_On)
                Assert.NotEqual(strErr, frm.CntFP.mcntFPstrMsg)
                PressKey(frm, Keys.F1)
                Return True
            End Function)
        ' Checked after the run, so the range error is known to have had a message of its own.
        Assert.False(String.IsNullOrEmpty(strErr))
    End Sub

    <Fact>
    Public Sub TextAndBadDatesAreWrongEntriesUnlessTheCheckIsCancelled()
        RunProgram(
            Function()
                Dim frm = Range()
                If frm Is Nothing Then Return False
                ' Text in a number box, F12 pressed while the box still has focus.
                frm.txt仕入先To.Focus()
                ' "12a" is not a number. F12 is pressed while the box still has focus, and it
                ' still checks that box.
                frm.txt仕入先To.Text = "12a"
                PressKey(frm, Keys.F12)
                Assert.True(frm.mblnERR_On)
                Assert.Equal(MSG17, frm.CntFP.mcntFPstrMsg)
                ' A valid value is put back so this error does not hide the date checks below.
                frm.txt仕入先To.Text = "999999"
                ' A date that does not exist; one typed without slashes is taken and shown with them.
                frm.txt日付From.Focus()
                Assert.False(frm.mblnERR_On)
                ' February has no 30th, so leaving the box sets the error.
                frm.txt日付From.Text = "2026/02/30"
                frm.txt日付To.Focus()
                Assert.True(frm.mblnERR_On)
                ' Eight digits without slashes are accepted, and the boxes show them as yyyy/MM/dd
                ' when focus moves.
                frm.txt日付From.Text = "20260228"
                frm.txt日付To.Text = "20260301"
                frm.txt日付From.Focus()
                Assert.False(frm.mblnERR_On)
                Assert.Equal({"2026/02/28", "2026/03/01"}, {frm.txt日付From.Text, frm.txt日付To.Text})
                ' mblnChk_Cancel skips the next check only.
                frm.mblnChk_Cancel = True
                frm.txt日付From.Text = "x"
                frm.txt日付To.Focus()
                Assert.False(frm.mblnERR_On)
                frm.txt日付From.Focus()
                frm.txt日付To.Focus()
                Assert.True(frm.mblnERR_On)
                PressKey(frm, Keys.F1)
                Return True
            End Function)
    End Sub

    <Fact>
    Public Sub ShiftF1ChangesOperatorOnlyToAKnownOne()
        Dim lngNew As Long
        Dim frm As mFrmプリント範囲 = Nothing
        Dim intDone As Integer
        ' Shift+F1, then the operator number typed in the dialog.
        Dim Change As Func(Of Func(Of String), Func(Of Boolean)) =
            Function(fncCd) Function()
                                Dim dlg = Shown(Of mFrm担当者入力)()
                                If dlg Is Nothing Then Return False
                                dlg.txt担当者.Text = fncCd()
                                dlg.btnOK.PerformClick()
                                Return True
                            End Function
        RunProgram(
            Function()
                frm = Range()
                If frm Is Nothing Then Return False
                Assert.Equal(CLng(gobjCommDB.Xml初期設定.Xml担当者), frm.glngIni担当者)
                ' Picks an operator other than the current one, 1 or 2, so the change can be seen.
                lngNew = If(frm.glngIni担当者 = 2, 1, 2)
                ' Shift+F1 opens a modal dialog, so the key is posted. intDone counts the key
                ' handlings that have finished after their dialog closed.
                PostKey(frm, Keys.F1 Or Keys.Shift, Sub() intDone += 1)
                Return True
            End Function,
            Change(Function() CStr(lngNew)),
            Function()
                ' Waits until the first Shift+F1 has finished before checking the new operator.
                If intDone < 1 Then Return False
                Assert.Equal(lngNew, frm.glngIni担当者)
                Assert.Equal(Format(lngNew, "00000"), frm.CntHP.mcntHP_NAME(8))
                PostKey(frm, Keys.F1 Or Keys.Shift, Sub() intDone += 1)
                Return True
            End Function,
            Change(Function() "99"),
            Function()
                ' Operator 99 is unknown: the operator stays lngNew and the footer shows the
                ' not-registered message.
                If intDone < 2 Then Return False
                Assert.Equal(lngNew, frm.glngIni担当者)
                Assert.Equal(Format(lngNew, "00000"), frm.CntHP.mcntHP_NAME(8))
                Assert.Equal("担当者が登録されていません。", frm.CntFP.mcntFPstrMsg)
                PressKey(frm, Keys.F1)
                Return True
            End Function)
        ' Read after the program has ended: the common settings file holds the operator changed to
        ' (lngNew) in five digits, not the refused 99.
        Assert.Contains("<Xml担当者>" & Format(lngNew, "00000") & "</Xml担当者>", File.ReadAllText(Path.Combine(AppPath, "INI", "共通初期設定.xml"), SJIS))
    End Sub

    <Fact>
    Public Sub DepartmentsTickedInFreeSelectionLimitTheInquiry()
        ' Deleted so the run below writes a fresh default definition file to edit.
        If File.Exists(DefinitionFile) Then File.Delete(DefinitionFile)
        Dim agg As Frm集計明細.mFrm集計明細 = Nothing
        Dim blnF12Done As Boolean
        Try
            ' This run only starts and ends the program, which writes the definition file.
            RunProgram(Function()
                           If Range() Is Nothing Then Return False
                           PressKey(Range(), Keys.F1)
                           Return True
                       End Function)
            ' Xml部門: the third field is the flag; 0010 asks for the free selection.
            Dim strXml As String = File.ReadAllText(DefinitionFile, SJIS)
            ' Only the flag field 0001 of the Xml部門 entry changes. If the entry holds another flag
            ' there, nothing is replaced and the asserts below fail.
            strXml = Regex.Replace(strXml, "(<Xml部門>[^,]*,[^,]*,)0001,", "${1}0010,")
            File.WriteAllText(DefinitionFile, strXml, SJIS)
            RunProgram(
                Function()
                    Dim frm = Range()
                    If frm Is Nothing Then Return False
                    ' Captured here because each RunProgram gives the program a new aggregation
                    ' window. Its state is checked after the run.
                    agg = gFrm集計明細
                    ' With the free-selection flag, the department boxes are hidden and a select
                    ' button shows in their place.
                    Assert.False(frm.txt部門From.Visible)
                    Dim btn As Button = CType(frm.Controls.Find("btn選択6", True).Single, Button)
                    Assert.True(btn.Visible)
                    ' The click opens the modal selection screen, so it is posted.
                    frm.BeginInvoke(New MethodInvoker(Sub() btn.PerformClick()))
                    Return True
                End Function,
                Function()
                    Dim sel = Shown(Of mFrm部門選択)()
                    If sel Is Nothing Then Return False
                    Assert.Equal({"10  菓子", "20  飲料", "30  洗剤"}, sel.lst選択.Items.Cast(Of Object).Select(Function(o) o.ToString).ToArray)
                    ' Ticks codes 10 and 30 (indexes 0 and 2) and leaves 20 unticked.
                    sel.lst選択.SetItemChecked(0, True)
                    sel.lst選択.SetItemChecked(2, True)
                    sel.btnOK.PerformClick()
                    Return True
                End Function,
                Function()
                    If Shown(Of mFrm部門選択)() IsNot Nothing Then Return False
                    ' blnF12Done becomes True only after the F12 handling returns, which happens
                    ' once CloseAllUntil has closed the aggregation, any message and the display.
                    PostKey(Range(), Keys.F12, Sub() blnF12Done = True)
                    Return True
                End Function,
                CloseAllUntil(Function() blnF12Done),
                Function()
                    PressKey(Range(), Keys.F1)
                    Return True
                End Function)
        Finally
            ' The edited definition file is removed even on failure, so the next run writes the
            ' defaults again.
            File.Delete(DefinitionFile)
        End Try
        Assert.True(agg.mblnBumonFree)
        Assert.Equal(2, agg.mintBUMON_Free_MAX)
        ' The aggregation window received the free selection: two departments, 10 and 30.
        Assert.Equal(New Long() {10, 30}, agg.mudtBUMON_SET)
    End Sub

End Class
