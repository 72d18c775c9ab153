' Stand-in for the suite's common range-input screen (Frmプリント範囲.mFrmプリント範囲): it lays
' itself out from the definitions the program hands it and raises the program's events.

Namespace Frmプリント範囲

    ''' <summary>
    ''' One input item of the screen definition.
    ''' </summary>
    Public Structure udt項目Data
        Public mstrName As String
        Public mintFlag As Integer
        Public mintKey As Integer
        Public mintPosX As Integer
        Public mintPosY As Integer
        Public mintIndex As Integer
        Public mintTabStop As Integer
        Public mintHome As Integer
        Public mintOrder As Integer
        Public mintNoteFlag As Integer
        Public mstrNoteContents As String
        Public mintToTxtFlag As Integer
        Public mlngInitFrom As Long
        Public mlngInitTo As Long
        Public mstrInitFrom As String
        Public mstrInitTo As String
        Public mintNnsMaxByte As Integer
        Public mintCopyFlag As Integer
        Public mstrMemo1 As String
        Public mstrMemo2 As String
    End Structure

    ''' <summary>
    ''' A group of check boxes or radio buttons: the group caption, place and size, and up to eight
    ''' buttons with their caption, place, whether shown and whether ticked.
    ''' </summary>
    Public Structure udtボックス項目Data
        Public mintFlag As Integer
        Public mstrGbxNm As String
        Public mintLocationX, mintLocationY, mintSizeWidth, mintSizeHeight As Integer
        Public mblnchkNm1Flag, mblnchkNm2Flag, mblnchkNm3Flag, mblnchkNm4Flag As Boolean
        Public mblnchkNm5Flag, mblnchkNm6Flag, mblnchkNm7Flag, mblnchkNm8Flag As Boolean
        Public mintchkNm1_X, mintchkNm2_X, mintchkNm3_X, mintchkNm4_X, mintchkNm5_X, mintchkNm6_X, mintchkNm7_X, mintchkNm8_X As Integer
        Public mintchkNm1_Y, mintchkNm2_Y, mintchkNm3_Y, mintchkNm4_Y, mintchkNm5_Y, mintchkNm6_Y, mintchkNm7_Y, mintchkNm8_Y As Integer
        Public mstrchkNm1, mstrchkNm2, mstrchkNm3, mstrchkNm4, mstrchkNm5, mstrchkNm6, mstrchkNm7, mstrchkNm8 As String
        Public mblnchkNm1_Chk, mblnchkNm2_Chk, mblnchkNm3_Chk, mblnchkNm4_Chk As Boolean
        Public mblnchkNm5_Chk, mblnchkNm6_Chk, mblnchkNm7_Chk, mblnchkNm8_Chk As Boolean
    End Structure

    ''' <summary>
    ''' One comma-separated value of the command line.
    ''' </summary>
    Public Structure udtCommandData
        Public mstrConnand As String
    End Structure

    Public Class mFrmプリント範囲
        Inherits Form

        Public Event Frmプリント範囲_ShownGo()
        Public Event Frmプリント範囲_Disp_New_Go()
        Public Event Frmプリント範囲_Out(ByVal e As Integer)
        Public Event Frmプリント範囲_TxtIn(ByVal e As Integer)
        Public Event Frmプリント範囲_Lost(ByVal e As Integer)
        Public Event Frmプリント範囲_Got(ByVal e As Integer)
        Public Event Frmプリント範囲_Txtchg(ByVal e As Integer)
        Public Event Frmプリント範囲_Rbn1Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Rbn2Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Rbn3Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Chk1Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Chk2chg(ByVal e As Integer)

        Public mcnnMate As Npgsql.NpgsqlConnection
        Public gobjCommDB As clsCommDB.mclsCommDB
        Public intIn処理店舗 As Integer
        Public mstr画面定義_File As String
        Public glngIni担当者 As Long
        Public mblnChk_Cancel As Boolean
        Public mblnERR_On As Boolean
        Public Fkey(24) As Boolean

        Public gudt項目Data() As udt項目Data
        Public gudtチェックボックス項目Data() As udtボックス項目Data
        Public gudtラジオボックス項目Data() As udtボックス項目Data
        Public gudtCommandData() As udtCommandData

        Public WithEvents CntHP As New cntHaedPanel.cntHeadPanel
        Public WithEvents CntFP As New cntFkeyPanel.cntFkeyPanel

        Public WithEvents txt店舗From As New NnsTextBox.NnsTextBox
        Public WithEvents txt店舗To As New NnsTextBox.NnsTextBox
        Public WithEvents txt年月From As New NnsTextBox.NnsTextBox
        Public WithEvents txt年月To As New NnsTextBox.NnsTextBox
        Public WithEvents txt日付From As New NnsTextBox.NnsTextBox
        Public WithEvents txt日付To As New NnsTextBox.NnsTextBox
        Public WithEvents txt大分類From As New NnsTextBox.NnsTextBox
        Public WithEvents txt大分類To As New NnsTextBox.NnsTextBox
        Public WithEvents txt分類From As New NnsTextBox.NnsTextBox
        Public WithEvents txt分類To As New NnsTextBox.NnsTextBox
        Public WithEvents txt部門From As New NnsTextBox.NnsTextBox
        Public WithEvents txt部門To As New NnsTextBox.NnsTextBox
        Public WithEvents txt仕入先From As New NnsTextBox.NnsTextBox
        Public WithEvents txt仕入先To As New NnsTextBox.NnsTextBox
        Public WithEvents txtメーカーFrom As New NnsTextBox.NnsTextBox
        Public WithEvents txtメーカーTo As New NnsTextBox.NnsTextBox
        Public WithEvents txt商品From As New NnsTextBox.NnsTextBox
        Public WithEvents txt商品To As New NnsTextBox.NnsTextBox
        Public WithEvents txt得意先From As New NnsTextBox.NnsTextBox
        Public WithEvents txt得意先To As New NnsTextBox.NnsTextBox
        Public WithEvents txt担当者From As New NnsTextBox.NnsTextBox
        Public WithEvents txt担当者To As New NnsTextBox.NnsTextBox
        Public WithEvents txtクラスFrom As New NnsTextBox.NnsTextBox
        Public WithEvents txtクラスTo As New NnsTextBox.NnsTextBox
        Public WithEvents txt委託From As New NnsTextBox.NnsTextBox
        Public WithEvents txt委託To As New NnsTextBox.NnsTextBox
        Public WithEvents txtレポートFrom As New NnsTextBox.NnsTextBox
        Public WithEvents txtレポートTo As New NnsTextBox.NnsTextBox
        Public WithEvents txtレジFrom As New NnsTextBox.NnsTextBox
        Public WithEvents txtレジTo As New NnsTextBox.NnsTextBox
        Public WithEvents txt品番From As New NnsTextBox.NnsTextBox
        Public WithEvents txt品番To As New NnsTextBox.NnsTextBox
        Public WithEvents txtカラーFrom As New NnsTextBox.NnsTextBox
        Public WithEvents txtカラーTo As New NnsTextBox.NnsTextBox
        Public WithEvents txtサイズFrom As New NnsTextBox.NnsTextBox
        Public WithEvents txtサイズTo As New NnsTextBox.NnsTextBox
        Public WithEvents txt季節From As New NnsTextBox.NnsTextBox
        Public WithEvents txt季節To As New NnsTextBox.NnsTextBox
        Public WithEvents txt年月日From As New NnsTextBox.NnsTextBox
        Public WithEvents txt年月日To As New NnsTextBox.NnsTextBox
        Public WithEvents txt年月日２From As New NnsTextBox.NnsTextBox
        Public WithEvents txt年月日２To As New NnsTextBox.NnsTextBox
        Public WithEvents txt年月日３From As New NnsTextBox.NnsTextBox
        Public WithEvents txt年月日３To As New NnsTextBox.NnsTextBox
        Public WithEvents txt年月日４From As New NnsTextBox.NnsTextBox
        Public WithEvents txt年月日４To As New NnsTextBox.NnsTextBox
        Public WithEvents txt年月日５From As New NnsTextBox.NnsTextBox
        Public WithEvents txt年月日５To As New NnsTextBox.NnsTextBox
        Public WithEvents txtカラー名称From As New NnsTextBox.NnsTextBox
        Public WithEvents txtカラー名称To As New NnsTextBox.NnsTextBox
        Public WithEvents txtサイズ名称From As New NnsTextBox.NnsTextBox
        Public WithEvents txtサイズ名称To As New NnsTextBox.NnsTextBox
        Public lbl年月 As New Label
        Public lbl店舗NmFrom As New Label
        Public lbl店舗NmTo As New Label
        Public chk1_1 As New CheckBox
        Public chk1_2 As New CheckBox
        Public chk1_3 As New CheckBox
        Public chk1_4 As New CheckBox
        Public chk1_5 As New CheckBox
        Public chk1_6 As New CheckBox
        Public chk1_7 As New CheckBox
        Public chk1_8 As New CheckBox
        Public chk2_1 As New CheckBox
        Public chk2_2 As New CheckBox
        Public chk2_3 As New CheckBox
        Public chk2_4 As New CheckBox
        Public chk2_5 As New CheckBox
        Public chk2_6 As New CheckBox
        Public chk2_7 As New CheckBox
        Public chk2_8 As New CheckBox
        Public rbn1_1 As New RadioButton
        Public rbn1_2 As New RadioButton
        Public rbn1_3 As New RadioButton
        Public rbn1_4 As New RadioButton
        Public rbn1_5 As New RadioButton
        Public rbn1_6 As New RadioButton
        Public rbn1_7 As New RadioButton
        Public rbn1_8 As New RadioButton
        Public rbn2_1 As New RadioButton
        Public rbn2_2 As New RadioButton
        Public rbn2_3 As New RadioButton
        Public rbn2_4 As New RadioButton
        Public rbn2_5 As New RadioButton
        Public rbn2_6 As New RadioButton
        Public rbn2_7 As New RadioButton
        Public rbn2_8 As New RadioButton
        Public rbn3_1 As New RadioButton
        Public rbn3_2 As New RadioButton
        Public rbn3_3 As New RadioButton
        Public rbn3_4 As New RadioButton
        Public rbn3_5 As New RadioButton
        Public rbn3_6 As New RadioButton
        Public rbn3_7 As New RadioButton
        Public rbn3_8 As New RadioButton

        Public gFrm店舗選択 As New mFrm店舗選択
        Public gFrm部門選択 As New mFrm部門選択
        Public gFrm仕入選択 As New mFrm仕入選択
        Public gFrmメーカー選択 As New mFrmメーカー選択
        Public gFrm季節選択 As New mFrm季節選択

        ' 項目 1～26 の入力ボックス、見出し、「～」、自由選択ボタンとその件数
        Private ReadOnly mtxtFrom(26) As NnsTextBox.NnsTextBox
        Private ReadOnly mtxtTo(26) As NnsTextBox.NnsTextBox
        Private ReadOnly mlbl項目(26) As Label
        Private ReadOnly mlblKara(26) As Label
        Private ReadOnly mbtn選択(26) As Button
        Private ReadOnly mlbl選択(26) As Label
        Private ReadOnly mblnEntry(26) As Boolean               ' 入力ボックスで入力する項目
        Private ReadOnly mgbxChk(2) As GroupBox
        Private ReadOnly mgbxRbn(3) As GroupBox
        Private ReadOnly mdicErr As New Dictionary(Of Integer, String)  ' 項目№ → 誤りの内容
        Private mblnLayout As Boolean                          ' レイアウト中はイベントを出さない

        Private Const C_MSG数字 As String = "数字を入力してください。"
        Private Const C_MSG範囲 As String = "範囲の指定に誤りがあります。（開始が終了より大きい）"
        Private Const C_MSG日付 As String = "日付に誤りがあります。（yyyy/MM/dd）"
        Private Const C_MSG年月 As String = "年月に誤りがあります。（yyyy/MM）"
        Private Const C_MSG担当者 As String = "担当者が登録されていません。"

        Public Sub New()
            KeyPreview = True
            Size = New Size(1016, 740)
            FormBorderStyle = FormBorderStyle.FixedSingle
            MaximizeBox = False
            StartPosition = FormStartPosition.CenterScreen
            CntHP.Dock = DockStyle.Top
            CntFP.Dock = DockStyle.Bottom
            Controls.Add(CntHP)
            Controls.Add(CntFP)

            Dim aryFrom() As NnsTextBox.NnsTextBox = {Nothing, txt店舗From, txt年月From, txt日付From, txt大分類From, txt分類From,
                txt部門From, txt仕入先From, txtメーカーFrom, txt商品From, txt得意先From, txt担当者From, txtクラスFrom, txt委託From,
                txtレポートFrom, txtレジFrom, txt品番From, txtカラーFrom, txtサイズFrom, txt季節From, txt年月日From, txt年月日２From,
                txt年月日３From, txt年月日４From, txt年月日５From, txtカラー名称From, txtサイズ名称From}
            Dim aryTo() As NnsTextBox.NnsTextBox = {Nothing, txt店舗To, txt年月To, txt日付To, txt大分類To, txt分類To,
                txt部門To, txt仕入先To, txtメーカーTo, txt商品To, txt得意先To, txt担当者To, txtクラスTo, txt委託To,
                txtレポートTo, txtレジTo, txt品番To, txtカラーTo, txtサイズTo, txt季節To, txt年月日To, txt年月日２To,
                txt年月日３To, txt年月日４To, txt年月日５To, txtカラー名称To, txtサイズ名称To}
            For intI As Integer = 1 To 26
                Dim intNo As Integer = intI
                mtxtFrom(intI) = aryFrom(intI)
                mtxtTo(intI) = aryTo(intI)
                mlbl項目(intI) = New Label With {.AutoSize = True, .Visible = False}
                mlblKara(intI) = New Label With {.AutoSize = True, .Text = "～", .Visible = False}
                mbtn選択(intI) = New Button With {.Text = "選択", .Size = New Size(60, 24), .Visible = False}
                mlbl選択(intI) = New Label With {.AutoSize = True, .Visible = False}
                mbtn選択(intI).Name = "btn選択" & intI
                AddHandler mbtn選択(intI).Click, Sub() sub自由選択(intNo)
                Controls.AddRange({mlbl項目(intI), mlblKara(intI), mbtn選択(intI), mlbl選択(intI)})
                For Each txt As NnsTextBox.NnsTextBox In {mtxtFrom(intI), mtxtTo(intI)}
                    txt.Visible = False
                    AddHandler txt.Enter, Sub() sub項目_Got(intNo)
                    AddHandler txt.Leave, Sub() sub項目_Lost(intNo)
                    AddHandler txt.KeyDown, Sub(s As Object, e As KeyEventArgs) sub項目_KeyDown(intNo, e)
                    AddHandler txt.TextChanged, Sub() If Not mblnLayout Then RaiseEvent Frmプリント範囲_Txtchg(intNo)
                    Controls.Add(txt)
                Next
            Next
            For Each lbl As Label In {lbl年月, lbl店舗NmFrom, lbl店舗NmTo}
                lbl.AutoSize = True
                lbl.Visible = False
                Controls.Add(lbl)
            Next

            ' チェックボックス・ラジオボタンの枠（位置・大きさ・名称は定義から）
            Dim aryChk()() As CheckBox = {Nothing, New CheckBox() {chk1_1, chk1_2, chk1_3, chk1_4, chk1_5, chk1_6, chk1_7, chk1_8},
                New CheckBox() {chk2_1, chk2_2, chk2_3, chk2_4, chk2_5, chk2_6, chk2_7, chk2_8}}
            Dim aryRbn()() As RadioButton = {Nothing, New RadioButton() {rbn1_1, rbn1_2, rbn1_3, rbn1_4, rbn1_5, rbn1_6, rbn1_7, rbn1_8},
                New RadioButton() {rbn2_1, rbn2_2, rbn2_3, rbn2_4, rbn2_5, rbn2_6, rbn2_7, rbn2_8},
                New RadioButton() {rbn3_1, rbn3_2, rbn3_3, rbn3_4, rbn3_5, rbn3_6, rbn3_7, rbn3_8}}
            For intG As Integer = 1 To 2
                mgbxChk(intG) = New GroupBox With {.Visible = False, .TabIndex = 200 + intG}
                For intN As Integer = 1 To 8
                    Dim intGrp As Integer = intG, intBtn As Integer = intN
                    Dim chk As CheckBox = aryChk(intG)(intN - 1)
                    chk.AutoSize = True
                    mgbxChk(intG).Controls.Add(chk)
                    AddHandler chk.CheckedChanged,
                        Sub()
                            If mblnLayout Then Exit Sub
                            If intGrp = 1 Then RaiseEvent Frmプリント範囲_Chk1Chg(intBtn) Else RaiseEvent Frmプリント範囲_Chk2chg(intBtn)
                        End Sub
                Next
                Controls.Add(mgbxChk(intG))
            Next
            For intG As Integer = 1 To 3
                mgbxRbn(intG) = New GroupBox With {.Visible = False, .TabIndex = 210 + intG}
                For intN As Integer = 1 To 8
                    Dim intGrp As Integer = intG, intBtn As Integer = intN
                    Dim rbn As RadioButton = aryRbn(intG)(intN - 1)
                    rbn.AutoSize = True
                    mgbxRbn(intG).Controls.Add(rbn)
                    AddHandler rbn.CheckedChanged,
                        Sub()
                            If mblnLayout OrElse Not rbn.Checked Then Exit Sub
                            Select Case intGrp
                                Case 1 : RaiseEvent Frmプリント範囲_Rbn1Chg(intBtn)
                                Case 2 : RaiseEvent Frmプリント範囲_Rbn2Chg(intBtn)
                                Case 3 : RaiseEvent Frmプリント範囲_Rbn3Chg(intBtn)
                            End Select
                        End Sub
                Next
                Controls.Add(mgbxRbn(intG))
            Next
        End Sub

#Region "レイアウト"
        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            If gudt項目Data IsNot Nothing Then sub画面レイアウト()
            MyBase.OnLoad(e)
        End Sub

        ''' <summary>
        ''' Lays the screen out from the definitions the program handed over: items 1 to 26, the
        ''' check box and radio groups, the operator of the common settings.
        ''' </summary>
        Private Sub sub画面レイアウト()
            mblnLayout = True
            glngIni担当者 = CLng(Val(gobjCommDB.Xml初期設定.Xml担当者))
            mdicErr.Clear()
            mblnERR_On = False
            Dim strSysDate As String = Format(gobjCommDB.mintSYSDATE, "0000/00/00")

            For intI As Integer = 1 To 26
                Dim udt As udt項目Data = gudt項目Data(intI)
                Dim blnFixStore As Boolean = intI = 1 AndAlso intIn処理店舗 <> 99999
                Dim bln選択 As Boolean = (udt.mintFlag = 10 OrElse udt.mintFlag = 11) AndAlso fnc選択画面(intI) IsNot Nothing AndAlso Not blnFixStore
                mblnEntry(intI) = udt.mintFlag = 1 OrElse (blnFixStore AndAlso udt.mintFlag <> 0)
                Dim blnTo As Boolean = mblnEntry(intI) AndAlso (udt.mintToTxtFlag = 1 OrElse blnFixStore)
                Dim intX As Integer = udt.mintPosX + 120

                mlbl項目(intI).Text = Trim(udt.mstrName)
                mlbl項目(intI).Location = New Point(udt.mintPosX, udt.mintPosY + 4)
                mlbl項目(intI).Visible = mblnEntry(intI) OrElse bln選択

                ' 初期値（非表示の項目にも入れる：プログラムは非表示でも店舗を読む）
                Dim txtF As NnsTextBox.NnsTextBox = mtxtFrom(intI), txtT As NnsTextBox.NnsTextBox = mtxtTo(intI)
                Select Case fnc項目種別(intI)
                    Case 2
                        txtF.Text = strSysDate.Substring(0, 7) : txtT.Text = txtF.Text
                        txtF.MaxLength = 7
                    Case 3
                        txtF.Text = strSysDate : txtT.Text = strSysDate
                        txtF.MaxLength = 10
                    Case 4
                        txtF.Text = Trim(udt.mstrInitFrom) : txtT.Text = Trim(udt.mstrInitTo)
                        txtF.MaxLength = udt.mintNnsMaxByte
                    Case Else
                        txtF.Text = CStr(udt.mlngInitFrom) : txtT.Text = CStr(udt.mlngInitTo)
                        txtF.MaxLength = udt.mintNnsMaxByte
                End Select
                If blnFixStore Then
                    txtF.Text = gobjCommDB.Xml初期設定.Xml処理店舗.Trim : txtT.Text = txtF.Text
                End If
                txtT.MaxLength = txtF.MaxLength
                txtF.Enabled = Not blnFixStore : txtT.Enabled = Not blnFixStore

                Dim intW As Integer = 12 + 8 * Math.Max(txtF.MaxLength, 2)
                txtF.Size = New Size(intW, 22) : txtT.Size = txtF.Size
                txtF.Location = New Point(intX, udt.mintPosY)
                txtF.TabIndex = udt.mintIndex * 2 : txtT.TabIndex = udt.mintIndex * 2 + 1
                txtF.TabStop = udt.mintTabStop <> 0 : txtT.TabStop = txtF.TabStop
                intX += intW + 4
                If intI = 1 Then
                    lbl店舗NmFrom.Location = New Point(intX, udt.mintPosY + 4)
                    lbl店舗NmFrom.Visible = mblnEntry(intI)
                    intX += 110
                End If
                mlblKara(intI).Location = New Point(intX, udt.mintPosY + 4)
                txtT.Location = New Point(intX + 24, udt.mintPosY)
                If intI = 1 Then
                    lbl店舗NmTo.Location = New Point(txtT.Right + 4, udt.mintPosY + 4)
                    lbl店舗NmTo.Visible = blnTo
                ElseIf intI = 2 Then
                    lbl年月.Text = "（年/月）"
                    lbl年月.Location = New Point(If(blnTo, txtT.Right, txtF.Right) + 8, udt.mintPosY + 4)
                    lbl年月.Visible = mblnEntry(intI)
                End If
                txtF.Visible = mblnEntry(intI)
                txtT.Visible = blnTo
                mlblKara(intI).Visible = blnTo

                ' 自由選択（定義フラグ 10, 11）: 選択ボタンと選択件数。11 は全件選択から始める
                mbtn選択(intI).Visible = bln選択
                mlbl選択(intI).Visible = bln選択
                If bln選択 Then
                    mbtn選択(intI).Location = New Point(udt.mintPosX + 120, udt.mintPosY - 1)
                    mbtn選択(intI).TabIndex = udt.mintIndex * 2
                    mlbl選択(intI).Location = New Point(udt.mintPosX + 186, udt.mintPosY + 4)
                    With fnc選択画面(intI)
                        .mcnnMate = mcnnMate
                        .mintKaisya = CInt(Val(gobjCommDB.Xml初期設定.Xml会社))
                        .sub一覧_Get(udt.mintFlag = 11)
                    End With
                    sub選択件数_Disp(intI)
                End If
            Next
            sub店舗名称_Disp()

            For intG As Integer = 1 To 2
                sub枠レイアウト(mgbxChk(intG), gudtチェックボックス項目Data, intG)
            Next
            For intG As Integer = 1 To 3
                sub枠レイアウト(mgbxRbn(intG), gudtラジオボックス項目Data, intG)
            Next
            mblnLayout = False
        End Sub

        ''' <summary>
        ''' One group of check boxes or radio buttons: caption, place and size of the group, and
        ''' each button's caption, place, shown flag and tick (fields mstrchkNm1, mintchkNm1_X …).
        ''' </summary>
        Private Sub sub枠レイアウト(ByVal gbx As GroupBox, ByVal aryData() As udtボックス項目Data, ByVal intG As Integer)
            If aryData Is Nothing OrElse intG > aryData.GetUpperBound(0) Then Exit Sub
            Dim udt As Object = aryData(intG)
            gbx.Text = Trim(aryData(intG).mstrGbxNm)
            gbx.Location = New Point(aryData(intG).mintLocationX, aryData(intG).mintLocationY)
            gbx.Size = New Size(aryData(intG).mintSizeWidth, aryData(intG).mintSizeHeight)
            gbx.Visible = aryData(intG).mintFlag = 1
            For intN As Integer = 1 To 8
                Dim btn As ButtonBase = CType(gbx.Controls(intN - 1), ButtonBase)
                btn.Text = CStr(fnc枠項目(udt, "mstrchkNm" & intN))
                btn.Location = New Point(CInt(fnc枠項目(udt, "mintchkNm" & intN & "_X")), CInt(fnc枠項目(udt, "mintchkNm" & intN & "_Y")))
                btn.Visible = CBool(fnc枠項目(udt, "mblnchkNm" & intN & "Flag"))
                Dim blnChk As Boolean = CBool(fnc枠項目(udt, "mblnchkNm" & intN & "_Chk"))
                If TypeOf btn Is CheckBox Then CType(btn, CheckBox).Checked = blnChk Else CType(btn, RadioButton).Checked = blnChk
            Next
        End Sub

        Private Shared Function fnc枠項目(ByVal udt As Object, ByVal strField As String) As Object
            Return GetType(udtボックス項目Data).GetField(strField).GetValue(udt)
        End Function

        ''' <summary>
        ''' 2 年月 (yyyy/MM), 3 日付 (yyyy/MM/dd), 4 文字, 1 数字.
        ''' </summary>
        Private Shared Function fnc項目種別(ByVal intNo As Integer) As Integer
            Select Case intNo
                Case 2 : Return 2
                Case 3, 20 To 24 : Return 3
                Case 16, 25, 26 : Return 4
                Case Else : Return 1
            End Select
        End Function
#End Region

#Region "入力ボックス"
        Private Sub sub項目_Got(ByVal intNo As Integer)
            If mblnLayout Then Exit Sub
            RaiseEvent Frmプリント範囲_Got(intNo)
            subMsg_Disp(intNo)
        End Sub

        ''' <summary>
        ''' Leaving a box checks its item, unless mblnChk_Cancel asks to skip this one check.
        ''' </summary>
        Private Sub sub項目_Lost(ByVal intNo As Integer)
            If mblnLayout OrElse IsDisposed Then Exit Sub
            If Not mblnChk_Cancel Then sub項目チェック(intNo)
            RaiseEvent Frmプリント範囲_Lost(intNo)
            mblnChk_Cancel = False
            If intNo = 1 Then sub店舗名称_Disp()
        End Sub

        Private Sub sub項目_KeyDown(ByVal intNo As Integer, ByVal e As KeyEventArgs)
            If e.KeyCode <> Keys.Enter Then Exit Sub
            e.Handled = True
            e.SuppressKeyPress = True
            RaiseEvent Frmプリント範囲_TxtIn(intNo)
            SelectNextControl(ActiveControl, True, True, True, True)
        End Sub

        ''' <summary>
        ''' Checks item intNo and keeps mblnERR_On True while any item is wrong.
        ''' </summary>
        Private Sub sub項目チェック(ByVal intNo As Integer)
            Dim strErr As String = fnc項目エラー(intNo)
            If strErr = "" Then
                mdicErr.Remove(intNo)
            Else
                mdicErr(intNo) = strErr
            End If
            mblnERR_On = mdicErr.Count > 0
            subMsg_Disp(0, strErr)
        End Sub

        ''' <summary>
        ''' What is wrong with item intNo ("" when nothing): text where a number is asked, a date
        ''' that does not exist, From above To. A date typed without slashes gets them.
        ''' </summary>
        Private Function fnc項目エラー(ByVal intNo As Integer) As String
            If Not mblnEntry(intNo) OrElse Not mtxtFrom(intNo).Enabled Then Return ""
            Dim blnTo As Boolean = mtxtTo(intNo).Visible
            Dim txtF As NnsTextBox.NnsTextBox = mtxtFrom(intNo), txtT As NnsTextBox.NnsTextBox = mtxtTo(intNo)
            Select Case fnc項目種別(intNo)
                Case 2, 3
                    Dim strFmt As String = If(fnc項目種別(intNo) = 2, "yyyy/MM", "yyyy/MM/dd")
                    Dim dtmF, dtmT As Date
                    If Not fnc日付変換(txtF, strFmt, dtmF) OrElse (blnTo AndAlso Not fnc日付変換(txtT, strFmt, dtmT)) Then
                        Return If(strFmt = "yyyy/MM", C_MSG年月, C_MSG日付)
                    End If
                    If blnTo AndAlso dtmF > dtmT Then Return C_MSG範囲
                Case 4
                    If blnTo AndAlso String.CompareOrdinal(txtF.Text.Trim, txtT.Text.Trim) > 0 Then Return C_MSG範囲
                Case Else
                    Dim lngF, lngT As Long
                    If Not fnc数字(txtF.Text, lngF) OrElse (blnTo AndAlso Not fnc数字(txtT.Text, lngT)) Then Return C_MSG数字
                    If blnTo AndAlso lngF > lngT Then Return C_MSG範囲
            End Select
            Return ""
        End Function

        Private Shared Function fnc数字(ByVal strText As String, ByRef lngValue As Long) As Boolean
            Return Long.TryParse(strText.Trim, Globalization.NumberStyles.None, Globalization.CultureInfo.InvariantCulture, lngValue)
        End Function

        ''' <summary>
        ''' Reads a date (or year-month) typed with or without slashes and writes it back as strFmt.
        ''' </summary>
        Private Function fnc日付変換(ByVal txt As NnsTextBox.NnsTextBox, ByVal strFmt As String, ByRef dtm As Date) As Boolean
            Dim aryFmt() As String = If(strFmt = "yyyy/MM", {"yyyy/M", "yyyyMM"}, {"yyyy/M/d", "yyyyMMdd"})
            If Not Date.TryParseExact(txt.Text.Trim, aryFmt, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dtm) Then Return False
            Dim strNew As String = dtm.ToString(strFmt, Globalization.CultureInfo.InvariantCulture)
            If txt.Text <> strNew Then txt.Text = strNew
            Return True
        End Function

        ''' <summary>
        ''' The footer: the message of a wrong entry while there is one, else the guidance (Memo1)
        ''' of the item whose box has focus.
        ''' </summary>
        Private Sub subMsg_Disp(ByVal intNo As Integer, Optional ByVal strErr As String = "")
            If strErr = "" AndAlso mdicErr.Count > 0 Then strErr = mdicErr.Values.First
            If strErr <> "" Then
                CntFP.mcntFPstrMsg = strErr
            ElseIf intNo > 0 Then
                CntFP.mcntFPstrMsg = Trim(gudt項目Data(intNo).mstrMemo1)
            Else
                CntFP.mcntFPstrMsg = ""
            End If
            CntFP.cntsubFP_Disp(5)
        End Sub

        ''' <summary>
        ''' The store names of the store range, from the store master.
        ''' </summary>
        Private Sub sub店舗名称_Disp()
            lbl店舗NmFrom.Text = fnc名称("SELECT name FROM tenpo WHERE tenpo = @cd", txt店舗From.Text)
            lbl店舗NmTo.Text = fnc名称("SELECT name FROM tenpo WHERE tenpo = @cd", txt店舗To.Text)
        End Sub

        ''' <summary>
        ''' The name of a code by the query (one parameter @cd); "" when it is not a number or
        ''' unknown.
        ''' </summary>
        Private Function fnc名称(ByVal strSQL As String, ByVal strCd As String) As String
            Dim lngCd As Long
            If mcnnMate Is Nothing OrElse Not fnc数字(strCd, lngCd) OrElse lngCd > Integer.MaxValue Then Return ""
            Using cmd As New Npgsql.NpgsqlCommand(strSQL, mcnnMate)
                cmd.Parameters.AddWithValue("cd", CInt(lngCd))
                Dim obj As Object = cmd.ExecuteScalar()
                Return If(obj Is Nothing, "", CStr(obj))
            End Using
        End Function
#End Region

#Region "ファンクションキー"
        Protected Overrides Sub OnShown(ByVal e As EventArgs)
            MyBase.OnShown(e)
            RaiseEvent Frmプリント範囲_ShownGo()
            RaiseEvent Frmプリント範囲_Disp_New_Go()
        End Sub

        ''' <summary>
        ''' F1 to F12, and with Shift 13 to 24, raise Frmプリント範囲_Out(n) when Fkey(n) is on.
        ''' Shift held shows keys 13 to 24 on the panel.
        ''' </summary>
        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.KeyCode >= Keys.F1 AndAlso e.KeyCode <= Keys.F12 Then
                subFkey_Out(e.KeyCode - Keys.F1 + 1 + If(e.Shift, 12, 0))
                e.Handled = True
            ElseIf e.KeyCode = Keys.ShiftKey Then
                subShift_Disp(True)
            End If
        End Sub

        Protected Overrides Sub OnKeyUp(ByVal e As KeyEventArgs)
            MyBase.OnKeyUp(e)
            If e.KeyCode = Keys.ShiftKey Then subShift_Disp(False)
        End Sub

        ''' <summary>
        ''' The key panel shows keys 13 to 24 while Shift is held, else 1 to 12.
        ''' </summary>
        Private Sub subShift_Disp(ByVal blnShift As Boolean)
            If CntFP.mcntFPintF_FUNC(0) <> blnShift Then Exit Sub
            CntFP.mcntFPintF_FUNC(0) = Not blnShift
            CntFP.cntsubFP_Disp(1)
        End Sub

        ''' <summary>
        ''' Key intKey when it is on: 13 (担当者) is done here; any other key but F1 and F3 first
        ''' checks the entry that has focus (no focus change has checked it yet).
        ''' </summary>
        Private Sub subFkey_Out(ByVal intKey As Integer)
            If Not Fkey(intKey) Then Exit Sub
            If intKey = 13 Then
                sub担当者変更()
                subShift_Disp((Control.ModifierKeys And Keys.Shift) = Keys.Shift)
                Exit Sub
            End If
            If intKey <> 1 AndAlso intKey <> 3 AndAlso Not mblnChk_Cancel Then
                For intI As Integer = 1 To 26
                    If ActiveControl Is mtxtFrom(intI) OrElse ActiveControl Is mtxtTo(intI) Then sub項目チェック(intI)
                Next
            End If
            RaiseEvent Frmプリント範囲_Out(intKey)
            ' A screen the key opened may have taken the release of Shift.
            If Not IsDisposed Then subShift_Disp((Control.ModifierKeys And Keys.Shift) = Keys.Shift)
        End Sub

        Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down
            subFkey_Out(e)
        End Sub

        ''' <summary>
        ''' Shows the state of Fkey on the key panel.
        ''' </summary>
        Public Sub subFkey_Function()
            For intI As Integer = 1 To 24
                CntFP.mcntFPintF_FUNC(intI) = Fkey(intI)
            Next
            CntFP.cntsubFP_Disp(1)
        End Sub

        ''' <summary>
        ''' 担当者変更: asks for an operator number, checks it against the operator master and
        ''' sets glngIni担当者 and header name 8.
        ''' </summary>
        Private Sub sub担当者変更()
            Using frm As New mFrm担当者入力
                frm.txt担当者.Text = Format(glngIni担当者, "00000")
                If frm.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                Dim strName As String = fnc名称("SELECT name FROM tanto WHERE tanto = @cd", frm.txt担当者.Text)
                If strName = "" Then
                    CntFP.mcntFPstrMsg = C_MSG担当者
                Else
                    glngIni担当者 = CLng(frm.txt担当者.Text)
                    CntHP.mcntHP_NAME(8) = Format(glngIni担当者, "00000")
                    CntHP.mcntHP_Disp()
                    CntFP.mcntFPstrMsg = ""
                End If
                CntFP.cntsubFP_Disp(5)
            End Using
        End Sub
#End Region

#Region "自由選択"
        ''' <summary>
        ''' The selection screen of item intNo (1 店舗, 6 部門, 7 仕入先, 8 メーカー, 19 季節).
        ''' </summary>
        Private Function fnc選択画面(ByVal intNo As Integer) As mFrm選択Base
            Select Case intNo
                Case 1 : Return gFrm店舗選択
                Case 6 : Return gFrm部門選択
                Case 7 : Return gFrm仕入選択
                Case 8 : Return gFrmメーカー選択
                Case 19 : Return gFrm季節選択
                Case Else : Return Nothing
            End Select
        End Function

        Public Sub Sub店舗自由選択()
            sub自由選択(1)
        End Sub

        Private Sub sub自由選択(ByVal intNo As Integer)
            With fnc選択画面(intNo)
                .mcnnMate = mcnnMate
                .mintKaisya = CInt(Val(gobjCommDB.Xml初期設定.Xml会社))
                If Not .mbln取得済 Then .sub一覧_Get(gudt項目Data(intNo).mintFlag = 11)
                .ShowDialog(Me)
            End With
            sub選択件数_Disp(intNo)
        End Sub

        Private Sub sub選択件数_Disp(ByVal intNo As Integer)
            With fnc選択画面(intNo)
                mlbl選択(intNo).Text = "自由選択 " & .fnc選択件数() & "／" & .fnc件数() & " 件"
            End With
        End Sub
#End Region
    End Class

    ''' <summary>
    ''' The operator number asked by 担当者変更 (F13).
    ''' </summary>
    Public Class mFrm担当者入力
        Inherits Form
        Public txt担当者 As New NnsTextBox.NnsTextBox With {.Location = New Point(110, 20), .Size = New Size(80, 22), .MaxLength = 5}
        Public btnOK As New Button With {.Text = "OK", .Location = New Point(40, 60), .DialogResult = DialogResult.OK}
        Public btnCancel As New Button With {.Text = "キャンセル", .Location = New Point(130, 60), .DialogResult = DialogResult.Cancel}

        Public Sub New()
            Text = "担当者"
            ClientSize = New Size(250, 100)
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterParent
            MaximizeBox = False : MinimizeBox = False
            Controls.Add(New Label With {.Text = "担当者番号:", .Location = New Point(20, 24), .AutoSize = True})
            Controls.AddRange({txt担当者, btnOK, btnCancel})
            AcceptButton = btnOK
            CancelButton = btnCancel
        End Sub
    End Class

    ''' <summary>
    ''' The free selection screens: the master's codes and names with a tick each, OK and cancel.
    ''' Each screen keeps the result in the members the program reads.
    ''' </summary>
    Public MustInherit Class mFrm選択Base
        Inherits Form
        Public mcnnMate As Npgsql.NpgsqlConnection
        Public mintKaisya As Integer
        Public mbln取得済 As Boolean
        Public lst選択 As New CheckedListBox With {.Location = New Point(10, 36), .Size = New Size(380, 400), .CheckOnClick = True}
        Public btnOK As New Button With {.Text = "OK", .Location = New Point(210, 446), .Size = New Size(80, 28)}
        Public btnCancel As New Button With {.Text = "キャンセル", .Location = New Point(300, 446), .Size = New Size(90, 28), .DialogResult = DialogResult.Cancel}
        Protected mintCd() As Integer = {}
        Protected mblnSel() As Boolean = {}
        Private mstrName() As String = {}

        ''' <summary>
        ''' SELECT code, name of the master; @kaisya is the company where the table has one.
        ''' </summary>
        Protected MustOverride ReadOnly Property mstrSQL As String
        ''' <summary>
        ''' Copies mintCd and mblnSel into the screen's own members.
        ''' </summary>
        Protected MustOverride Sub subSel_Set()

        Protected Sub New(ByVal strTitle As String)
            Text = strTitle
            ClientSize = New Size(400, 486)
            Controls.Add(New Label With {.Text = strTitle & "（選ぶものにチェックを付けてください）", .Location = New Point(10, 12), .AutoSize = True})
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterParent
            MaximizeBox = False : MinimizeBox = False
            Controls.AddRange({lst選択, btnOK, btnCancel})
            AcceptButton = btnOK
            CancelButton = btnCancel
            AddHandler btnOK.Click,
                Sub()
                    For intI As Integer = 0 To mintCd.Length - 1
                        mblnSel(intI) = lst選択.GetItemChecked(intI)
                    Next
                    subSel_Set()
                    DialogResult = DialogResult.OK
                End Sub
        End Sub

        ''' <summary>
        ''' Reads the master's codes and names, each ticked when blnAll.
        ''' </summary>
        Public Sub sub一覧_Get(ByVal blnAll As Boolean)
            Dim lstCd As New List(Of Integer), lstName As New List(Of String)
            Using cmd As New Npgsql.NpgsqlCommand(mstrSQL, mcnnMate)
                If mstrSQL.Contains("@kaisya") Then cmd.Parameters.AddWithValue("kaisya", mintKaisya)
                Using rdr As Npgsql.NpgsqlDataReader = cmd.ExecuteReader()
                    While rdr.Read()
                        lstCd.Add(CInt(rdr(0)))
                        lstName.Add(CStr(rdr(1)))
                    End While
                End Using
            End Using
            mintCd = lstCd.ToArray
            mstrName = lstName.ToArray
            mblnSel = Enumerable.Repeat(blnAll, mintCd.Length).ToArray
            mbln取得済 = True
            subSel_Set()
        End Sub

        Public Function fnc件数() As Integer
            Return mintCd.Length
        End Function

        Public Function fnc選択件数() As Integer
            Return mblnSel.Count(Function(b) b)
        End Function

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            lst選択.Items.Clear()
            For intI As Integer = 0 To mintCd.Length - 1
                lst選択.Items.Add(Format(mintCd(intI), "0") & "  " & mstrName(intI), mblnSel(intI))
            Next
            MyBase.OnLoad(e)
        End Sub
    End Class

    Public Class mFrm店舗選択
        Inherits mFrm選択Base
        Public Structure udtSEL
            Public intCd As Integer
            Public blnTSEL As Boolean
        End Structure
        Public mintTenpo_Max As Integer
        Public mudtTENPO_SET() As udtSEL

        Public Sub New()
            MyBase.New("店舗選択")
        End Sub
        Protected Overrides ReadOnly Property mstrSQL As String = "SELECT tenpo, name FROM tenpo ORDER BY tenpo"
        Protected Overrides Sub subSel_Set()
            mintTenpo_Max = mintCd.Length
            ReDim mudtTENPO_SET(mintCd.Length - 1)
            For intI As Integer = 0 To mintCd.Length - 1
                mudtTENPO_SET(intI).intCd = mintCd(intI) : mudtTENPO_SET(intI).blnTSEL = mblnSel(intI)
            Next
        End Sub
    End Class

    Public Class mFrm部門選択
        Inherits mFrm選択Base
        Public Structure udtSEL
            Public intCd As Integer
            Public blnBSEL As Boolean
        End Structure
        Public mintBumon_Max As Integer
        Public mudtBUMON_SET() As udtSEL

        Public Sub New()
            MyBase.New("部門選択")
        End Sub
        Protected Overrides ReadOnly Property mstrSQL As String = "SELECT bumon, name FROM bumon WHERE kaisya = @kaisya ORDER BY bumon"
        Protected Overrides Sub subSel_Set()
            mintBumon_Max = mintCd.Length
            ReDim mudtBUMON_SET(mintCd.Length - 1)
            For intI As Integer = 0 To mintCd.Length - 1
                mudtBUMON_SET(intI).intCd = mintCd(intI) : mudtBUMON_SET(intI).blnBSEL = mblnSel(intI)
            Next
        End Sub
    End Class

    Public Class mFrm仕入選択
        Inherits mFrm選択Base
        Public Structure udtSEL
            Public intCd As Integer
            Public blnSEL As Boolean
        End Structure
        Public mintSiire_Max As Integer
        Public mudtSiire_SET() As udtSEL

        Public Sub New()
            MyBase.New("仕入先選択")
        End Sub
        Protected Overrides ReadOnly Property mstrSQL As String = "SELECT siire, name FROM siire ORDER BY siire"
        Protected Overrides Sub subSel_Set()
            mintSiire_Max = mintCd.Length
            ReDim mudtSiire_SET(mintCd.Length - 1)
            For intI As Integer = 0 To mintCd.Length - 1
                mudtSiire_SET(intI).intCd = mintCd(intI) : mudtSiire_SET(intI).blnSEL = mblnSel(intI)
            Next
        End Sub
    End Class

    Public Class mFrmメーカー選択
        Inherits mFrm選択Base
        Public Structure udtSEL
            Public intCd As Integer
            Public blnSEL As Boolean
        End Structure
        Public mintmaker_Max As Integer
        Public mudtmaker_SET() As udtSEL

        Public Sub New()
            MyBase.New("メーカー選択")
        End Sub
        Protected Overrides ReadOnly Property mstrSQL As String = "SELECT maker, name FROM maker ORDER BY maker"
        Protected Overrides Sub subSel_Set()
            mintmaker_Max = mintCd.Length
            ReDim mudtmaker_SET(mintCd.Length - 1)
            For intI As Integer = 0 To mintCd.Length - 1
                mudtmaker_SET(intI).intCd = mintCd(intI) : mudtmaker_SET(intI).blnSEL = mblnSel(intI)
            Next
        End Sub
    End Class

    Public Class mFrm季節選択
        Inherits mFrm選択Base
        Public Structure udtSEL
            Public intCd As Integer
            Public blnSEL As Boolean
        End Structure
        Public mintKisetu_Max As Integer
        Public mudtKISETU_SET() As udtSEL

        Public Sub New()
            MyBase.New("季節選択")
        End Sub
        Protected Overrides ReadOnly Property mstrSQL As String = "SELECT kisetu, name FROM kisetu ORDER BY kisetu"
        Protected Overrides Sub subSel_Set()
            mintKisetu_Max = mintCd.Length
            ReDim mudtKISETU_SET(mintCd.Length - 1)
            For intI As Integer = 0 To mintCd.Length - 1
                mudtKISETU_SET(intI).intCd = mintCd(intI) : mudtKISETU_SET(intI).blnSEL = mblnSel(intI)
            Next
        End Sub
    End Class

End Namespace
