''' <summary>
''' Shows per-store stock movement for one product in a grid bound to gdtbTenpo_kin, and offers
''' going back, printing, PDF output and CSV export through function keys. Load fills the labels and
''' Shown sets up the header and footer controls before sub処理開始 binds the grid. F1–F12 key presses
''' are passed to the footer control, and its cntFkey_Down event is handled by CntFP_cntFkey_Down,
''' which acts on the function number. Print, immediate print and PDF all open the same report
''' dialog and differ only in gintPrintType. CSV and PDF output first fill the gobjCommDB dialog
''' settings (title, path, name, filter), then call pfcCSV_Write_Main and act on its status.
''' </summary>
Public Class FrmMT5141_店舗別

    ''' <summary>
    ''' Read in Shown as the header title, which sub処理開始 then overwrites with a title chosen from
    ''' gintRbn1_Type.
    ''' </summary>
    Public gstrTitleName As String 'Public変数（ｿｰｽｲﾝｸﾘｰﾄﾞ指定用）   
    Public gintIni週開始曜日 As Integer                 '週開始用(0:日曜日、1:月曜日)
    Public mint期首 As Integer
    Public mint締日 As Integer
    Public mintPType As Integer

    '-----↓↓↓ 20110207 印刷範囲プレビュー-----
    '印刷範囲プレビュー起動用イベント
    Public Event Frmプリント範囲_Out(ByVal e As Integer)
    '-----↑↓↓ 20110207 印刷範囲プレビュー-----

    Private Fkey(24) As Boolean

    Dim mobj共通日付 As New cls共通.mCls日付管理                   '日付共通クラスのインスタンス化
    Private mobj4OUT5IN As New cls共通.mcls4Out5in                  'Out-in クラスのインスタンス生成

    Dim mdtmS_Date As Date          '開始日付
    Dim mdtmE_Date As Date          '終了日付

    Dim mintS_E_DateSa As Integer   '日付差
    Dim mint開始場所 As Integer     '開始行(Index)
    Dim mint終了場所 As Integer     '終了行(Index)

    ''' <summary>
    ''' Each function number equals its F-key number, e.g. F5 gives 5 = C_F印刷, so the key handler's
    ''' numbers select these cases directly.
    ''' </summary>
    Const C_F終了 = 1
    Const C_F中止 = 3
    Const C_F印刷 = 5
    Const C_F即印刷 = 6
    Const C_FＰＤＦ = 7
    Const C_FＣＳＶ = 8
    Const C_F実行 = 12

    Const C_P部門売上 = 1
    Const C_P商品売上 = 1
    Const C_Pメーカー売上 = 1
    '-------------------------------------------------------------------------------
    ' フォームイベント
    '-------------------------------------------------------------------------------
    '---------------------------------------------------------------------------------
    '機能：フォームCloseイベント
    '
    '引数：なし
    '
    '戻値：なし
    '
    '備考：
    '---------------------------------------------------------------------------------
    Private Sub FrmMT5141_店舗別_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub
    '---------------------------------------------------------------------------------
    '機能：フォームLoadイベント
    '
    '引数：なし
    '
    '戻値：なし
    '
    '備考：
    '---------------------------------------------------------------------------------
    Private Sub FrmMT5141_店舗別_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim intIndex As Integer

        ' Entry 3 of gudt帳票ヘッダー項目Data holds this screen's captions: Nm1–Nm10 for these labels
        ' here, and Nm11–Nm19 for the grid columns in sub処理開始.
        intIndex = 3

        '項目名セット
        lblDATE.Text = gudt帳票ヘッダー項目Data(intIndex).mstrHeaderNm1
        lblTENPO.Text = gudt帳票ヘッダー項目Data(intIndex).mstrHeaderNm2
        lblSyohn.Text = gudt帳票ヘッダー項目Data(intIndex).mstrHeaderNm3
        lblTEIKA.Text = gudt帳票ヘッダー項目Data(intIndex).mstrHeaderNm4
        lblBaika.Text = gudt帳票ヘッダー項目Data(intIndex).mstrHeaderNm5
        lblGenka.Text = gudt帳票ヘッダー項目Data(intIndex).mstrHeaderNm6
        lblBUNRI.Text = gudt帳票ヘッダー項目Data(intIndex).mstrHeaderNm7
        lblBumon.Text = gudt帳票ヘッダー項目Data(intIndex).mstrHeaderNm8
        lblSiire.Text = gudt帳票ヘッダー項目Data(intIndex).mstrHeaderNm9
        lblMaker.Text = gudt帳票ヘッダー項目Data(intIndex).mstrHeaderNm10
    End Sub
    '---------------------------------------------------------------------------------
    '機能：フォームshonwイベント
    '
    '引数：なし
    '
    '戻値：なし
    '
    '備考：
    '---------------------------------------------------------------------------------
    Private Sub FrmMT5141_店舗別_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim intIndex As Integer

        ' Both controls are initialised before any of their arrays are filled, and each is
        ' displayed only after its settings are in place.
        CntHP.mcntHP_Init()
        CntFP.mcntFP_Init()

        '---------------------------------------------------------------
        'ヘッダー部
        '---------------------------------------------------------------
        CntHP.mcntHP_NAME(0) = gstrTitleName
        ' Shows gstrTitleName for now; sub処理開始 replaces it and redisplays the header later in this
        ' same handler.
        CntHP.mcntHP_Disp()    '表示

        '---------------------------------------------------------------
        'フッダー部
        '---------------------------------------------------------------
        CntFP.mcntFPintF_FUNC(0) = True

        '----------
        'Ｆ1
        '----------
        CntFP.mcntFPintF_FUNC(C_F終了) = True
        ' Each key slot is switched on, then given its key label, button text and colours; slots
        ' are indexed by the C_F constants.
        CntFP.mcntFPstrL_NAME(C_F終了) = "F1"
        CntFP.mcntFPstrB_NAME(C_F終了) = "戻る"
        CntFP.mcntFPcolBColor(C_F終了) = Color.LightCoral
        CntFP.mcntFPcolFColor(C_F終了) = Color.Black

        '----------
        'Ｆ5
        '----------
        CntFP.mcntFPintF_FUNC(C_F印刷) = True
        CntFP.mcntFPstrL_NAME(C_F印刷) = "F5"
        CntFP.mcntFPstrB_NAME(C_F印刷) = "表示"
        CntFP.mcntFPcolBColor(C_F印刷) = gcolB表示
        CntFP.mcntFPcolFColor(C_F印刷) = gcolF表示

        '----------
        'Ｆ6
        '----------
        CntFP.mcntFPintF_FUNC(C_F即印刷) = True
        CntFP.mcntFPstrL_NAME(C_F即印刷) = "F6"
        CntFP.mcntFPstrB_NAME(C_F即印刷) = "即印字"
        CntFP.mcntFPcolBColor(C_F即印刷) = gcolB即印字
        CntFP.mcntFPcolFColor(C_F即印刷) = gcolF即印字

        '----------
        'Ｆ7
        '----------
        CntFP.mcntFPintF_FUNC(C_FＰＤＦ) = True
        CntFP.mcntFPstrL_NAME(C_FＰＤＦ) = "F7"
        CntFP.mcntFPstrB_NAME(C_FＰＤＦ) = "ＰＤＦ"
        CntFP.mcntFPcolBColor(C_FＰＤＦ) = gcolBＰＤＦ
        CntFP.mcntFPcolFColor(C_FＰＤＦ) = gcolFＰＤＦ

        '----------
        'Ｆ8
        '----------
        CntFP.mcntFPintF_FUNC(C_FＣＳＶ) = True
        CntFP.mcntFPstrL_NAME(C_FＣＳＶ) = "F8"
        CntFP.mcntFPstrB_NAME(C_FＣＳＶ) = "ＣＳＶ"
        CntFP.mcntFPcolBColor(C_FＣＳＶ) = gcolBＣＳＶ
        CntFP.mcntFPcolFColor(C_FＣＳＶ) = gcolFＣＳＶ

        '---------------------------------------------------------------
        ' 使用可能なファンクションキーの設定
        For intIndex = 1 To 24
            ' Copies enable flags 1–24 into Fkey; slot 0 is not copied, and slots not set above
            ' keep whatever mcntFP_Init left in them.
            Fkey(intIndex) = CntFP.mcntFPintF_FUNC(intIndex)
        Next

        '表示
        CntFP.cntsubFP_Disp(1)

        ' Runs after the footer is displayed, so the grid is bound and titled only once the
        ' function keys are on screen.
        Call sub処理開始()  'エラー（発生すると終了）

        dgvMT5141店舗.Focus()
    End Sub
    '---------------------------------------------------------------------------------
    '機能：フォームKeyDownイベント
    '
    '引数：なし
    '
    '戻値：なし
    '
    '備考：
    '---------------------------------------------------------------------------------
    Private Sub FrmMT5141_店舗別_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Keys.F1 to Keys.F12 are consecutive values, so subtracting F1 and adding 1 gives 1–12;
        ' e.g. F7 gives 7 = C_FＰＤＦ. Other keys are ignored here.
        If CInt(e.KeyCode) >= System.Windows.Forms.Keys.F1 And CInt(e.KeyCode) <= System.Windows.Forms.Keys.F12 Then
            CntFP.cntFkey_Down_Chk(CInt(e.KeyCode) - System.Windows.Forms.Keys.F1 + 1)
        End If

    End Sub
    '-------------------------------------------------------------------------------
    ' マスターメンテナンス処理
    '-------------------------------------------------------------------------------
    '---------------------------------------------------------------------------------
    '機能：フォームファンクション処理　CntFP_cntFkey_Down
    '
    '引数：なし
    '
    '戻値：なし
    '
    '備考：
    '---------------------------------------------------------------------------------
    Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down
        ' A new dialog is built on every event but used only by the three print cases, each of
        ' which disposes it after the modal call returns.
        Dim frmRptPrint As New mFrmRptPrint                      'レポートプレビュー画面インスタンス化

        Select Case e
            Case C_F終了
                Me.Close()
                '-------------------------------------------------------------
            Case C_F印刷
                ' gintPrintType is a shared value, so it is set before the dialog opens.
                gintPrintType = 11
                frmRptPrint.ShowDialog()
                frmRptPrint.Dispose()
                frmRptPrint = Nothing

            Case C_F即印刷
                ' The print type here is 12. F5 uses 11 and the PDF path 13, and
                ' the same mFrmRptPrint dialog opens in each case, so gintPrintType must be set
                ' before ShowDialog.
                gintPrintType = 12
                frmRptPrint.ShowDialog()
                frmRptPrint.Dispose()
                frmRptPrint = Nothing
                '-------------------------------------------------------------
            Case C_FＰＤＦ
                Dim intRtn As Integer

                ' The PDF routine only lets the user pick the output file and returns the dialog
                ' status; it has already put any cancel or error message in the footer.
                intRtn = subPDFFile_Out_店舗別()

                'PDF出力成功時
                If intRtn = 0 Then
                    gintPrintType = 13
                    frmRptPrint.ShowDialog()
                    frmRptPrint.Dispose()
                    frmRptPrint = Nothing
                End If

                '-------------------------------------------------------------
            Case C_FＣＳＶ
                ' The CSV routine reports its own result in the footer, so nothing is checked
                ' here.
                Call subＣＳＶ書出処理_店舗()

        End Select
        e = 0
    End Sub
    '-------------------------------------------------------------------------------
    ' ファンクション
    '-------------------------------------------------------------------------------
    Private Sub sub処理開始()

        Dim intIndex As Integer

        ' Only 1 gives the cost title; any other value, including 0, gives the quantity title.
        If gintRbn1_Type = 1 Then
            CntHP.mcntHP_NAME(0) = "商品店舗別(原価)"
        Else
            CntHP.mcntHP_NAME(0) = "商品店舗別(数量)"
        End If
        CntHP.mcntHP_Disp()

        '変換名セット
        '0:店舗別グリッドビュー項目名
        intIndex = 3

        ' Columns are looked up by name, so each of these names must exist in the grid's column
        ' set or the lookup throws.
        dgvMT5141店舗.Columns("TENPO").HeaderText = gudt帳票ヘッダー項目Data(intIndex).mstrHeaderNm11
        dgvMT5141店舗.Columns("TNAME").HeaderText = gudt帳票ヘッダー項目Data(intIndex).mstrHeaderNm12
        dgvMT5141店舗.Columns("SZAIKO").HeaderText = gudt帳票ヘッダー項目Data(intIndex).mstrHeaderNm13
        dgvMT5141店舗.Columns("SIIRE").HeaderText = gudt帳票ヘッダー項目Data(intIndex).mstrHeaderNm14
        dgvMT5141店舗.Columns("URIAGE").HeaderText = gudt帳票ヘッダー項目Data(intIndex).mstrHeaderNm15
        dgvMT5141店舗.Columns("IDO").HeaderText = gudt帳票ヘッダー項目Data(intIndex).mstrHeaderNm16
        dgvMT5141店舗.Columns("FURI").HeaderText = gudt帳票ヘッダー項目Data(intIndex).mstrHeaderNm17
        dgvMT5141店舗.Columns("ROSU").HeaderText = gudt帳票ヘッダー項目Data(intIndex).mstrHeaderNm18
        dgvMT5141店舗.Columns("EZAIKO").HeaderText = gudt帳票ヘッダー項目Data(intIndex).mstrHeaderNm19

        ' More than 18 rows makes the grid 18 pixels wider: 18 rows give 978, 19 give 996.
        If gdtbTenpo_kin.Rows.Count > 18 Then
            dgvMT5141店舗.Width = 996
        Else
            dgvMT5141店舗.Width = 978
        End If

        ' The grid shows gdtbTenpo_kin itself, the same table fncCSV_Write_Item exports, so the
        ' screen and the CSV rows come from one source.
        dgvMT5141店舗.DataSource = gdtbTenpo_kin

    End Sub
    '---------------------------------------------------------------------------------
    '機能：ＣＳＶ書出し処理
    '
    '引数：なし
    '
    '戻値：なし
    '
    '備考：
    '---------------------------------------------------------------------------------
    Private Sub subＣＳＶ書出処理_店舗()

        Dim strFile_Name As String
        Dim intWrite_Status As Integer

        '確認メッセージ
        With gobjCommDB
            ' Message 26 goes to the footer only if the lookup succeeds; otherwise the footer
            ' keeps its previous text.
            If .FncGET_MSG(26, 26) = True Then
                CntFP.mcntFPstrMsg = .mstrMsg_1
            End If
        End With

        '処理選択ファンクション表示
        CntFP.cntsubFP_Disp(5)

        '抽出条件画面タイトル（ファイルダイアログ表示用）ＣＳＶ出力テキストデータ（必ずセット）
        gobjCommDB.mstrCSV_Write_Title = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "(店舗別)ＣＳＶ書出し"

        '出力ファイルデフォルトパス（必要に応じて）
        If gintIniCSV_WRITE_Last = 1 Then           'iniファイルでラストの設定がされている時
            ' With the ini "last" option on, the dialog starts in the folder of the last
            ' successful CSV write, which this routine stores after a full success.
            gobjCommDB.mstrCSV_Write_Path = gstrIniCSV_WRITE_PATHLast
        Else
            gobjCommDB.mstrCSV_Write_Path = gstrIniCSV_WRITE_PATH
        End If

        '出力ファイルデフォルトファイル名（例：処理名 + ".csv"）（必ずセット）
        gobjCommDB.mstrCSV_Write_Name = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "_店舗別_" & gstrPGMID & ".csv"

        '出力ファイルフィルター
        gobjCommDB.mstrCSV_Write_Filter = "CSVファイル(*.csv)|*.CSV"
        'Ｃｉｎｉファイルに拡張子の指定あり時
        gobjCommDB.mstrCSV_Write_Filter_Chk = ".CSV"

        'ファイルダイアログから保存ファイル名を取得
        gobjCommDB.pfcCSV_Write_Main()

        '戻り値を変数にセット
        strFile_Name = gobjCommDB.mstrCSV_Write_File_Name
        ' Status 0 means a file was chosen, 1 cancel, 2 overwrite declined; anything else is
        ' treated as an error.
        intWrite_Status = gobjCommDB.mintCSV_Write_Status

        'Status値でそれぞれの処理を行う
        Select Case intWrite_Status
            Case 0      '書込み成功

                ' The data lines are written only if the heading and title rows succeeded, and the
                ' last-used folder is saved only if every line succeeded. Each failure has already
                ' shown its own MsgBox.
                If fncCSV_Write_Head() = True Then
                    If fncCSV_Write_Item() = True Then

                        ''CSV出力括終了メッセージ
                        With gobjCommDB
                            If .FncGET_MSG(27, 27) = True Then
                                CntFP.mcntFPstrMsg = .mstrMsg_1
                            End If
                        End With

                        '処理選択ファンクション表示
                        CntFP.cntsubFP_Disp(5)

                        '書込み成功時初期フォルダパスレジストリ書込み
                        gstrIniCSV_WRITE_PATHLast = gobjCommDB.mstrCSV_Write_Path
                    End If
                End If

            ' Cancel writes nothing and only shows message 21 in the footer.
            Case 1      'キャンセルボタン押下

                '情報メッセージ
                With gobjCommDB
                    If .FncGET_MSG(21, 21) = True Then
                        CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                CntFP.cntsubFP_Disp(5)

            Case 2      '上書き選択NO
                '情報メッセージ
                With gobjCommDB
                    If .FncGET_MSG(22, 22) = True Then
                        CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With

                '処理選択ファンクション表示
                CntFP.cntsubFP_Disp(5)

            ' Any status other than 0–2 shows message 20 and writes nothing.
            Case Else
                '上記以外
                'エラーメッセージ
                With gobjCommDB
                    If .FncGET_MSG(20, 20) = True Then
                        CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With

                '処理選択ファンクション表示
                CntFP.cntsubFP_Disp(5)

        End Select
    End Sub
    '---------------------------------------------------------------------------------
    '機能：ＣＳＶ見出し書込み　処理
    '
    '引数：なし
    '
    '戻値：ｂｏｏｌ値 False:書込み失敗　True:書込み成功
    '
    '備考：
    '---------------------------------------------------------------------------------
    Private Function fncCSV_Write_Head() As Boolean

        Dim strHead As String

        ' Spaces, full-width and half-width, are removed from the title; e.g. title "在庫 照会" with
        ' program ID "A1" gives "在庫照会_店舗別(A1)" followed by the mode suffix and CRLF.
        strHead = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "_店舗別(" & gstrPGMID & ")"

        ' Matches sub処理開始: 1 selects the amount label, any other value the quantity label.
        If gintRbn1_Type = 1 Then
            strHead = strHead & "（金額） " & vbCrLf
        Else
            strHead = strHead & "（数量） " & vbCrLf
        End If

        'ヘッダー部出力
        If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, False, strHead) = True Then
            '項目名出力
            If fncCSV_Write_Title() = True Then
                ' The heading's result mirrors the title row's result; a title failure has already
                ' shown its message in fncCSV_Write_Title.
                fncCSV_Write_Head = True
            Else
                fncCSV_Write_Head = False
            End If
        Else
            '失敗した場合エラーメッセージ、終了
            With gobjCommDB
                If .FncGET_MSG(20, 20) = True Then
                    MsgBox(.mstrMsg_1)
                End If
            End With

            fncCSV_Write_Head = False

            Exit Function
        End If

    End Function
    '-------------------------------------------------------------------------------
    '機能: ＣＳＶ項目名書込み　処理
    '
    '引数: ＣＳＶ項目名変更した場合レイアウト変更
    '
    '戻値: なし
    '
    '備考:
    '-------------------------------------------------------------------------------
    Private Function fncCSV_Write_Title() As Boolean

        Dim strHead As String
        Dim intIndex As Integer

        strHead = ""

        ' CSV column titles come from entries 1 and 2, not entry 3 used on screen: three from
        ' entry 1 plus nine from entry 2 make 12 columns, matching the 12 values of each data
        ' line. Every value is followed by a comma, so the line ends with a trailing comma.
        intIndex = 1
        strHead = strHead & gudt帳票ヘッダー項目Data(intIndex).mstrHeaderNm3 & ","
        strHead = strHead & gudt帳票ヘッダー項目Data(intIndex).mstrHeaderNm4 & ","
        strHead = strHead & gudt帳票ヘッダー項目Data(intIndex).mstrHeaderNm5 & ","

        intIndex = 2
        strHead = strHead & gudt帳票ヘッダー項目Data(intIndex).mstrHeaderNm4 & ","
        strHead = strHead & gudt帳票ヘッダー項目Data(intIndex).mstrHeaderNm5 & ","
        strHead = strHead & gudt帳票ヘッダー項目Data(intIndex).mstrHeaderNm6 & ","
        strHead = strHead & gudt帳票ヘッダー項目Data(intIndex).mstrHeaderNm7 & ","
        strHead = strHead & gudt帳票ヘッダー項目Data(intIndex).mstrHeaderNm8 & ","
        strHead = strHead & gudt帳票ヘッダー項目Data(intIndex).mstrHeaderNm9 & ","
        strHead = strHead & gudt帳票ヘッダー項目Data(intIndex).mstrHeaderNm10 & ","
        strHead = strHead & gudt帳票ヘッダー項目Data(intIndex).mstrHeaderNm11 & ","
        strHead = strHead & gudt帳票ヘッダー項目Data(intIndex).mstrHeaderNm12 & ","

        'ヘッダー部出力
        If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, True, strHead) = True Then
            ' Unlike the heading write, which passes False, this and every data-line write pass
            ' True as the second argument.
            fncCSV_Write_Title = True
        Else
            '失敗した場合エラーメッセージ、終了
            With gobjCommDB
                If .FncGET_MSG(20, 20) = True Then
                    MsgBox(.mstrMsg_1)
                End If
            End With

            fncCSV_Write_Title = False

            Exit Function
        End If

    End Function
    '-------------------------------------------------------------------------------
    '機能: ＣＳＶ項目書込み　処理
    '
    '引数: ＣＳＶ出力項目変更した場合レイアウト変更
    '
    '戻値: なし
    '
    '備考:
    '-------------------------------------------------------------------------------
    Private Function fncCSV_Write_Item() As Boolean

        Dim intCnt As Integer
        Dim intMAX As Integer
        Dim strOutLine As String
        Dim drInsSec As DataRow

        intCnt = 0
        ' With an empty table the progress maximum becomes -1, the loop does not run and the
        ' function returns True, leaving only the heading and title rows.
        intMAX = gdtbTenpo_kin.Rows.Count                   'mDt データセットの格納

        CntFP.mcntFPintPbar(0) = intMAX - 1
        CntFP.mcntFPintPbar(1) = 0

        fncCSV_Write_Item = True

        For intCnt = 0 To intMAX - 1

            ' The progress bar advances before each row is written, so on a failure it shows the
            ' row that failed.
            CntFP.mcntFPintPbar(1) = intCnt
            CntFP.cntsubFP_Disp(6)

            drInsSec = gdtbTenpo_kin.Rows(intCnt)

            strOutLine = ""
            ' The first three values come from labels on gFrm店舗別表示 and repeat unchanged on every
            ' line, since the table holds only per-store figures.
            With gFrm店舗別表示
                strOutLine = strOutLine & .lblSyohnCD.Text & ","                      '商品コード
                strOutLine = strOutLine & .lblEosCD.Text & ","                       'EOSコード
                ' Only the two text names pass through gFncCSV項目; codes and numbers are written as
                ' they are.
                strOutLine = strOutLine & gFncCSV項目(.lblSyohnNm.Text) & ","        '商品名
            End With

            ' Numbers are printed without decimals, e.g. SZAIKO 12.0 gives "12". A DBNull in any
            ' of these columns makes CInt, CDec or CStr throw.
            strOutLine = strOutLine & Format(CInt(drInsSec("TENPO")), "#0") & ","                          '店舗
            strOutLine = strOutLine & gFncCSV項目(CStr(drInsSec("NAME"))) & ","                            '店舗名
            strOutLine = strOutLine & Format(CDec(drInsSec("SZAIKO")), "#0") & ","                         '開始在庫
            strOutLine = strOutLine & Format(CDec(drInsSec("SIIRE")), "#0") & ","                          '仕入
            strOutLine = strOutLine & Format(CDec(drInsSec("URIAGE")), "#0") & ","                         '売上
            strOutLine = strOutLine & Format(CDec(drInsSec("IDO")), "#0") & ","                            '移動
            strOutLine = strOutLine & Format(CDec(drInsSec("FURI")), "#0") & ","                           '振替
            strOutLine = strOutLine & Format(CDec(drInsSec("ROSU")), "#0") & ","                           '棚卸ロス
            strOutLine = strOutLine & Format(CDec(drInsSec("EZAIKO")), "#0") & ","                         '現在庫数

            ' On the first failed line the loop shows message 20 and stops; lines already written
            ' are not undone here.
            If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, True, strOutLine) = True Then
            Else
                '失敗した場合エラーメッセージ、終了
                With gobjCommDB
                    If .FncGET_MSG(20, 20) = True Then                              '登録
                        MsgBox(.mstrMsg_1)
                    End If
                End With

                fncCSV_Write_Item = False
                Exit For
            End If
        Next
    End Function
    '-------------------------------------------------------------------------------
    '機能：ＰＤＦファイル書込み処理
    '
    '引数：なし
    '
    '戻値：０：変換成功  １：キャンセル　２：上書きNo
    '
    '備考：
    '-------------------------------------------------------------------------------
    Private Function subPDFFile_Out_店舗別() As Integer

        Dim strFile_Name As String
        Dim intWrite_Status As Integer

        'ファイルダイアログタイトル
        gobjCommDB.mstrCSV_Write_Title = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "(店舗別)ＰＤＦ書出し"

        '出力ファイルデフォルトパス
        gobjCommDB.mstrCSV_Write_Path = gstrIniPDF_PATH
        ' The PDF default folder always comes from gstrIniPDF_PATH, with no last-used option, and
        ' this routine never updates it.
        gobjCommDB.mstrCSV_Write_Name = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "_店舗別_" & gstrPGMID & ".PDF"
        gobjCommDB.mstrCSV_Write_Filter = "PDFファイル(*.pdf)|*.PDF"
        gobjCommDB.mstrCSV_Write_Filter_Chk = ".PDF"

        'ファイルダイアログから保存ファイル名を取得
        gobjCommDB.pfcCSV_Write_Main()

        strFile_Name = gobjCommDB.mstrCSV_Write_File_Name
        ' The chosen file name is held by gobjCommDB; this routine passes only the status on to
        ' the caller.
        intWrite_Status = gobjCommDB.mintCSV_Write_Status

        Select Case intWrite_Status

                'ファイルダイアログで OK を選択
            Case 0
                'PDF出力メッセージ
                With gobjCommDB
                    ' For status 0, message 29 is shown before the caller opens the report dialog
                    ' with print type 13.
                    If .FncGET_MSG(29, 29) = True Then
                        CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                CntFP.cntsubFP_Disp(5)

                'ファイルダイアログでキャンセルボタン押下 ( Quit )
            Case 1
                '情報メッセージ
                With gobjCommDB
                    If .FncGET_MSG(21, 21) = True Then
                        CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                CntFP.cntsubFP_Disp(5)

                'ファイルダイアログで上書き選択時にNo を選択
            Case 2
                '上書きメッセージ
                With gobjCommDB
                    If .FncGET_MSG(22, 22) = True Then
                        CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                CntFP.cntsubFP_Disp(5)
            Case Else
                '情報メッセージ
                With gobjCommDB
                    If .FncGET_MSG(20, 20) = True Then
                        CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                CntFP.cntsubFP_Disp(5)
        End Select

        ' Returns the raw status, so the caller goes on only for 0; cancel, overwrite declined and
        ' any error all return non-zero.
        subPDFFile_Out_店舗別 = intWrite_Status

    End Function
End Class
