''' <summary>
''' Shows product-level totals in a grid bound to one of two shared tables: gdtbSub_Kin for amounts
''' or gdtbSub_Suu for quantities. The shared gintRbn1_Type flag chooses between them, and F10 and
''' F11 switch it. The title panel and grid headers are filled once in Shown from the range form
''' gFrmプリント範囲 and the shared header sets. After that, every function key arrives through
''' CntFP_cntFkey_Down. F5, F6 and F7 open the shared print form, F8 writes a CSV, and F12 or a
''' double-click builds a per-store table for the selected product and opens the store form. CSV and
''' PDF output both fill gobjCommDB's file settings, call pfcCSV_Write_Main, then read its status.
''' </summary>
Public Class FrmMT5141_表示

    Public gstrTitleName As String  'タイトル名

    Public gintIni週開始曜日 As Integer  '週集計開始曜日
    Public mint期首 As Integer      '決算月
    Public mint締日 As Integer      '締日
    Public mintPType As Integer     '月＆週＆日集計用単位


    Public Event Frmプリント範囲_Out(ByVal e As Integer)

    Private Fkey(24) As Boolean 'ユーザー制御Ｆキー情報

    Private mobj共通日付 As New cls共通.mCls日付管理
    Private mobj4OUT5IN As New cls共通.mcls4Out5in

    ' 定数定義
    Private Const C_F終了 As Integer = 1
    Private Const C_F中止 As Integer = 3
    Private Const C_F印刷 As Integer = 5     '印刷
    Private Const C_F即印刷 As Integer = 6    '即印刷
    Private Const C_FＰＤＦ As Integer = 7  'PDF出力

    Private Const C_F金額 As Integer = 10
    Private Const C_F数量 As Integer = 11
    Private Const C_F店舗別 As Integer = 12

    Private mdtmS_Date As Date  '開始日
    Private mdtmE_Date As Date  '終了日
    Private mintS_E_DateSa As Integer '開始日＆終了 
    Private mint開始場所 As Integer '開始場所
    Private mint終了場所 As Integer '終了場所


    ''EXCEL定数
    Private Const C_Pメーカー売上 As Integer = 1   'メーカー売上
    Private Const C_P商品売上 As Integer = 1       '商品売上

    Private Sub FrmMT5141_問合せ_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Runs when the form first appears. Both panels are initialised, filled and drawn, and the
    ''' grid column titles are set before sub処理開始 binds the data.
    ''' </summary>
    Private Sub FrmMT5141_問合せ_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown

        Dim intCnt As Integer

        'パネル初期処理

        CntHP.mcntHP_Init()
        CntFP.mcntFP_Init()

        '編集
        With gFrmプリント範囲
            ' The caption and header slots 1, 4, 6 and 8 are copied from the range form, so
            ' gFrmプリント範囲 must still exist when this form is shown. Slot 2 gets the version text
            ' and slots 3, 5 and 7 get fixed labels. Slot 0 is left for sub処理開始 to set.
            Me.Text = .Text
            CntHP.mcntHP_NAME(1) = .CntHP.mcntHP_NAME(1)
            CntHP.mcntHP_NAME(2) = gstrVER
            CntHP.mcntHP_NAME(3) = "店舗番号:"
            CntHP.mcntHP_NAME(4) = .CntHP.mcntHP_NAME(4)
            CntHP.mcntHP_NAME(5) = "端末番号:"
            CntHP.mcntHP_NAME(6) = .CntHP.mcntHP_NAME(6)
            CntHP.mcntHP_NAME(7) = "担当者:"
            CntHP.mcntHP_NAME(8) = .CntHP.mcntHP_NAME(8)
            'タイトル情報表示

            CntHP.mcntHP_Disp()
        End With

        'ファンクションキー制御
        CntFP.mcntFPintF_FUNC(0) = True     'F1～F12
        CntFP.mcntFPintF_FUNC(1) = True     'F1,F12有効

        '編集
        ' メニュー記述２
        CntFP.mcntFPstrL_NAME(C_F終了) = "F1"
        CntFP.mcntFPstrB_NAME(C_F終了) = "戻る"
        CntFP.mcntFPcolBColor(C_F終了) = Color.LightCoral
        CntFP.mcntFPcolFColor(C_F終了) = Color.Black

        CntFP.mcntFPintF_FUNC(C_F印刷) = True
        CntFP.mcntFPstrL_NAME(C_F印刷) = "F5"
        CntFP.mcntFPstrB_NAME(C_F印刷) = "表示"
        CntFP.mcntFPcolBColor(C_F印刷) = gcolB表示
        CntFP.mcntFPcolFColor(C_F印刷) = gcolF表示

        CntFP.mcntFPintF_FUNC(C_F即印刷) = True
        CntFP.mcntFPstrL_NAME(C_F即印刷) = "F6"
        CntFP.mcntFPstrB_NAME(C_F即印刷) = "即印字"
        CntFP.mcntFPcolBColor(C_F即印刷) = gcolB即印字
        CntFP.mcntFPcolFColor(C_F即印刷) = gcolF即印字

        CntFP.mcntFPintF_FUNC(C_FＰＤＦ) = True
        CntFP.mcntFPstrL_NAME(C_FＰＤＦ) = "F7"
        CntFP.mcntFPstrB_NAME(C_FＰＤＦ) = "ＰＤＦ"
        CntFP.mcntFPcolBColor(C_FＰＤＦ) = gcolBＰＤＦ
        CntFP.mcntFPcolFColor(C_FＰＤＦ) = gcolFＰＤＦ

        ' The CSV key uses the literal slot 8, and CntFP_cntFkey_Down matches it with Case 8
        ' rather than a constant, so both places must change together.
        CntFP.mcntFPintF_FUNC(8) = True
        CntFP.mcntFPstrL_NAME(8) = "F8"
        CntFP.mcntFPstrB_NAME(8) = "ＣＳＶ"
        CntFP.mcntFPcolBColor(8) = gcolBＣＳＶ
        CntFP.mcntFPcolFColor(8) = gcolFＣＳＶ

        CntFP.mcntFPintF_FUNC(C_F金額) = True
        CntFP.mcntFPstrL_NAME(C_F金額) = "F10"
        CntFP.mcntFPstrB_NAME(C_F金額) = "金額ﾍﾞｰｽ"
        CntFP.mcntFPcolBColor(C_F金額) = gcolB表示
        CntFP.mcntFPcolFColor(C_F金額) = gcolF表示

        CntFP.mcntFPintF_FUNC(C_F数量) = True
        CntFP.mcntFPstrL_NAME(C_F数量) = "F11"
        CntFP.mcntFPstrB_NAME(C_F数量) = "数量ﾍﾞｰｽ"
        CntFP.mcntFPcolBColor(C_F数量) = gcolBＣＳＶ
        CntFP.mcntFPcolFColor(C_F数量) = gcolFＣＳＶ

        CntFP.mcntFPintF_FUNC(C_F店舗別) = True               '店別表示
        CntFP.mcntFPstrL_NAME(C_F店舗別) = "F12"
        CntFP.mcntFPstrB_NAME(C_F店舗別) = "店別表示"
        CntFP.mcntFPcolBColor(C_F店舗別) = Color.White
        CntFP.mcntFPcolFColor(C_F店舗別) = Color.Black

        '元に戻す 
        For intCnt = 1 To 24
            Fkey(intCnt) = CntFP.mcntFPintF_FUNC(intCnt)
        Next intCnt

        'ファンクション情報表示
        CntFP.cntsubFP_Disp(1)

        Dim i As Integer

        ' Header set 4 supplies the grid column titles, while the CSV title line reads set 1, so
        ' the two can differ. Columns are addressed by name, so each name here must match a column
        ' of dgvMT5141表示.
        i = 4


        dgvMT5141表示.Columns("TENPO").HeaderText = gudt帳票ヘッダー項目Data(i).mstrHeaderNm1  '単位表示
        dgvMT5141表示.Columns("EOSCD").HeaderText = gudt帳票ヘッダー項目Data(i).mstrHeaderNm2  'コード①
        dgvMT5141表示.Columns("SYOHN").HeaderText = gudt帳票ヘッダー項目Data(i).mstrHeaderNm3  'コード②
        dgvMT5141表示.Columns("SNAME").HeaderText = gudt帳票ヘッダー項目Data(i).mstrHeaderNm4  '名称
        dgvMT5141表示.Columns("SZAIKO").HeaderText = gudt帳票ヘッダー項目Data(i).mstrHeaderNm5  'Ｓ在庫
        dgvMT5141表示.Columns("SIR").HeaderText = gudt帳票ヘッダー項目Data(i).mstrHeaderNm6  'SIR
        dgvMT5141表示.Columns("URIAGE").HeaderText = gudt帳票ヘッダー項目Data(i).mstrHeaderNm7  '売上
        dgvMT5141表示.Columns("URIAGE_U").HeaderText = gudt帳票ヘッダー項目Data(i).mstrHeaderNm8  '売上(値下)
        dgvMT5141表示.Columns("IDO").HeaderText = gudt帳票ヘッダー項目Data(i).mstrHeaderNm9  '店内
        dgvMT5141表示.Columns("FURI").HeaderText = gudt帳票ヘッダー項目Data(i).mstrHeaderNm10  'フリー
        dgvMT5141表示.Columns("ROSU").HeaderText = gudt帳票ヘッダー項目Data(i).mstrHeaderNm11  'ロス
        dgvMT5141表示.Columns("EZAIKO").HeaderText = gudt帳票ヘッダー項目Data(i).mstrHeaderNm12  'Ｅ在庫
        dgvMT5141表示.Columns("SORI").HeaderText = gudt帳票ヘッダー項目Data(i).mstrHeaderNm13  '粗利
        dgvMT5141表示.Columns("BUNRI").HeaderText = gudt帳票ヘッダー項目Data(i).mstrHeaderNm14  '分類
        dgvMT5141表示.Columns("BUMON").HeaderText = gudt帳票ヘッダー項目Data(i).mstrHeaderNm15  '部門
        dgvMT5141表示.Columns("SIIRE").HeaderText = gudt帳票ヘッダー項目Data(i).mstrHeaderNm16  '仕入先
        dgvMT5141表示.Columns("MAKER").HeaderText = gudt帳票ヘッダー項目Data(i).mstrHeaderNm17  'メーカー
        dgvMT5141表示.Columns("TEIKA").HeaderText = gudt帳票ヘッダー項目Data(i).mstrHeaderNm18  '定価
        dgvMT5141表示.Columns("UKIN").HeaderText = gudt帳票ヘッダー項目Data(i).mstrHeaderNm19  'Ｕ金
        dgvMT5141表示.Columns("DKIN").HeaderText = gudt帳票ヘッダー項目Data(i).mstrHeaderNm20  'Ｄ金
        '処理開始　　　　　（金額）
        Call sub処理開始()

        dgvMT5141表示.Focus()   'タブオーダーの１番目をフォーカス

    End Sub

    Private Sub FrmMT5141_問合せ_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        'Ｆキー
        If e.KeyCode >= Keys.F1 And e.KeyCode <= Keys.F12 Then
            ' F1 to F12 are mapped onto 1 to 12 because their key codes are consecutive. For
            ' example, F5 is Keys.F1 + 4, and 4 + 1 gives 5, which is C_F印刷. The number goes to
            ' the panel's check, and the actions run from the cntFkey_Down handler below.
            CntFP.cntFkey_Down_Chk(e.KeyCode - Keys.F1 + 1)
        End If
    End Sub

    ''' <summary>
    ''' Dispatches on the key number raised by the panel. A new print form is created on each call.
    ''' The three print paths differ only in the gintPrintType value set before ShowDialog: 1 for
    ''' display, 2 for direct print, 3 for PDF. Each disposes the form after the modal dialog
    ''' closes.
    ''' </summary>
    Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down

        Dim FRMプリント出力 As mFrmRptPrint = New mFrmRptPrint

        Select Case e
            Case C_F終了   '終了

                Me.Close()

            Case C_F印刷   '表示

                '印刷処理

                gintPrintType = 1
                FRMプリント出力.ShowDialog()
                FRMプリント出力.Dispose()
                FRMプリント出力 = Nothing

            Case C_F即印刷   '即印字

                '即印刷処理

                gintPrintType = 2
                FRMプリント出力.ShowDialog()
                FRMプリント出力.Dispose()
                FRMプリント出力 = Nothing

            Case C_FＰＤＦ   'ＰＤＦ

                Dim intStatus As Integer

                'ＰＤＦファイル出力
                intStatus = subPDFFile_Out_表示()

                ' The print form opens for PDF only when the file step returns 0. Cancel, an
                ' existing file and other statuses have already put their message in the panel and
                ' stop here.
                If intStatus = 0 Then

                    'ＰＤＦ出力処理
                    gintPrintType = 3
                    FRMプリント出力.ShowDialog()
                    FRMプリント出力.Dispose()
                    FRMプリント出力 = Nothing
                End If
            Case 8    'CSV
                Call subＣＳＶ書出処理_表示()

            ' F10 and F11 only set the mode flag and rebuild the view. The same flag later decides
            ' which table the CSV export and the store breakdown read.
            Case C_F金額   'F10:金額ﾍﾞｰｽ

                '処理　　　　　（金額）
                gintRbn1_Type = 1
                Call sub処理開始()

            Case C_F数量   'F11:数量ﾍﾞｰｽ

                '処理　　　　　（数量）
                gintRbn1_Type = 2
                Call sub処理開始()

            Case C_F店舗別   'F12:店別表示

                '処理　　　　　（店別表示）
                Call SubFrm店別表示()

        End Select

        e = 0
    End Sub

    ''' <summary>
    ''' Applies the current gintRbn1_Type to title slot 0, the two amount-only columns, the grid's
    ''' data source and the F10/F11 pair. Any value other than 1 is treated as quantity.
    ''' </summary>
    Private Sub sub処理開始()

        '表示内容セット

        '編集
        If gintRbn1_Type = 1 Then   '金額
            CntHP.mcntHP_NAME(0) = "商品別データ(金額)"

        Else   '数量
            CntHP.mcntHP_NAME(0) = "商品別データ(数量)"

        End If

        CntHP.mcntHP_Disp()        'タイトル情報表示

        ' The key for the mode already shown is disabled and the other enabled, so only a switch
        ' to the opposite mode is offered. The panel is redrawn and refreshed so the change is
        ' visible at once.
        If gintRbn1_Type = 1 Then   '金額

            '粗利列を表示
            dgvMT5141表示.Columns("URIAGE_U").Visible = True
            dgvMT5141表示.Columns("SORI").Visible = True

            dgvMT5141表示.DataSource = gdtbSub_Kin     'Datasource
            CntFP.mcntFPintF_FUNC(C_F金額) = False
            CntFP.mcntFPintF_FUNC(C_F数量) = True
            CntFP.cntsubFP_Disp(1)
            CntFP.Refresh()
        Else   '数量
            '粗利列を非表示
            dgvMT5141表示.Columns("URIAGE_U").Visible = False
            dgvMT5141表示.Columns("SORI").Visible = False

            dgvMT5141表示.DataSource = gdtbSub_Suu     'Datasource
            CntFP.mcntFPintF_FUNC(C_F金額) = True
            CntFP.mcntFPintF_FUNC(C_F数量) = False
            CntFP.cntsubFP_Disp(1)
            CntFP.Refresh()
        End If


    End Sub

    Private Sub dgvMT5141_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvMT5141表示.CellDoubleClick

        Call SubFrm店別表示()

    End Sub

    Private Sub SubFrm店別表示()

        Dim lngSyohnCD As Long

        ' Nothing happens when the grid has no current row, for example when the bound table is
        ' empty.
        If dgvMT5141表示.CurrentRow Is Nothing Then
            Exit Sub
        End If

        ' The SYOHN cell is the product key used to gather per-store rows from gdtbMain. A null or
        ' non-numeric value there makes CLng throw.
        lngSyohnCD = CLng(dgvMT5141表示.CurrentRow.Cells("SYOHN").Value)
        'データ準備称を選択したときに店舗のコンボボックスにデータをセット
        Call SubTenpo_Data_Get(lngSyohnCD)

        ''抽出条件をセット
        With gFrm店舗別表示
            ' Dates are held as numbers and the format inserts the slashes: 12345678 becomes
            ' 1234/56/78. Store bounds are reparsed from the range form's text boxes, so
            ' non-numeric text there makes CInt throw.
            .lblDate_from.Text = Format(glngDate_S, "0000/00/00")
            .lblDate_to.Text = Format(glngDate_E, "0000/00/00")
            .lblTenpo_From.Text = Format(CInt(gFrmプリント範囲.txt店舗From.Text), "#0")
            .lblTenpo_To.Text = Format(CInt(gFrmプリント範囲.txt店舗To.Text), "#0")
            .lblTenpoNm_from.Text = gFrmプリント範囲.lbl店舗NmFrom.Text
            .lblTenpoNm_to.Text = gFrmプリント範囲.lbl店舗NmTo.Text
            .lblSyohnCD.Text = Format(lngSyohnCD, "#0")
            ' Codes taken from the current row are shown without separators, and each code is also
            ' passed to its name lookup, so every one of these cells must convert to a number.
            .lblEosCD.Text = Format(CLng(dgvMT5141表示.CurrentRow.Cells("EOSCD").Value), "#0")
            .lblSyohnNm.Text = CStr(dgvMT5141表示.CurrentRow.Cells("SNAME").Value)
            .lblBunriCD.Text = Format(CInt(dgvMT5141表示.CurrentRow.Cells("BUNRI").Value), "#0")
            .lblBunriNM.Text = gFnc分類名称取得(CInt(dgvMT5141表示.CurrentRow.Cells("BUNRI").Value))
            .lblBumonCD.Text = Format(CInt(dgvMT5141表示.CurrentRow.Cells("BUMON").Value), "#0")
            .lblBumonNm.Text = gFnc部門名称取得(CInt(dgvMT5141表示.CurrentRow.Cells("BUMON").Value))
            .lblSiireCD.Text = Format(CInt(dgvMT5141表示.CurrentRow.Cells("SIIRE").Value), "#0")
            .lblSiireNM.Text = gFnc仕入名称取得(CInt(dgvMT5141表示.CurrentRow.Cells("SIIRE").Value))
            .lblMakerCD.Text = Format(CInt(dgvMT5141表示.CurrentRow.Cells("MAKER").Value), "#0")
            .lblMakerNm.Text = gFncメーカー名称取得(CInt(dgvMT5141表示.CurrentRow.Cells("MAKER").Value))

            ' Prices are shown with thousands separators, so 1234567 becomes 1,234,567.
            .lblTEIKAKin.Text = Format(CDec(dgvMT5141表示.CurrentRow.Cells("TEIKA").Value), "#,##0")
            .lblBaikaKin.Text = Format(CDec(dgvMT5141表示.CurrentRow.Cells("UKIN").Value), "#,##0")
            .lblGenkaKin.Text = Format(CDec(dgvMT5141表示.CurrentRow.Cells("DKIN").Value), "#,##0")

            ' gdtbTenpo_kin has been rebuilt before this modal dialog opens, and this method
            ' returns only after the store form closes.
            .ShowDialog()
        End With

    End Sub

    ''' <summary>
    ''' Rebuilds the shared gdtbTenpo_kin with one row per store for the given product, taken from
    ''' gdtbMain. It then replaces the table with a copy sorted by store number. The source columns
    ''' depend on gintRbn1_Type: the _D columns in amount mode, the _K columns otherwise.
    ''' </summary>
    Private Sub SubTenpo_Data_Get(ByVal lngJAN As Long)
        Dim i As Integer
        Dim objRow As DataRow
        Dim objSelRow As DataRow
        Dim Ret(0) As Object
        Dim stxName As String
        Dim objSortDV As DataView
        Dim objRowView As DataRowView
        Dim dtbWork As DataTable = Nothing

        ' Clearing first keeps rows from a previously selected product from mixing in.
        gdtbTenpo_kin.Clear()

        For i = 0 To gdtbMain.Rows.Count - 1
            objRow = gdtbMain.Rows(i)

            If CLng(objRow("SYOHN")) = lngJAN Then
                ' Ret holds the single key value for Rows.Find, which needs gdtbTenpo_kin to have
                ' a one-column primary key, or Find throws.
                Ret(0) = CInt(objRow("TENPO"))
                ' Store 99999 is the all-store total row and gets a fixed name instead of a
                ' lookup.
                If CInt(objRow("TENPO")) = 99999 Then
                    stxName = "全店合計"
                Else
                    stxName = gFnc店舗名称取得(CInt(objRow("TENPO")))
                End If

                '既に存在しているか調べる
                objSelRow = gdtbTenpo_kin.Rows.Find(Ret)
                If objSelRow Is Nothing Then

                    'データ作成
                    objSelRow = gdtbTenpo_kin.NewRow  'インスタンス作成

                    'データセット
                    objSelRow("TENPO") = CInt(objRow("TENPO"))
                    objSelRow("NAME") = stxName
                    If gintRbn1_Type = 1 Then
                        objSelRow("SZAIKO") = CDec(objRow("SZAIKO_D"))
                        objSelRow("SIIRE") = CDec(objRow("SIIRE_D"))
                        objSelRow("URIAGE") = CDec(objRow("URIAGE_D"))
                        objSelRow("IDO") = CDec(objRow("IDO_D"))
                        objSelRow("FURI") = CDec(objRow("FURI_D"))
                        objSelRow("ROSU") = CDec(objRow("ROSU_D"))
                        objSelRow("EZAIKO") = CDec(objRow("EZAIKO_D"))
                    Else
                        objSelRow("SZAIKO") = CDec(objRow("SZAIKO_K"))
                        objSelRow("SIIRE") = CDec(objRow("SIIRE_K"))
                        objSelRow("URIAGE") = CDec(objRow("URIAGE_K"))
                        objSelRow("IDO") = CDec(objRow("IDO_K"))
                        objSelRow("FURI") = CDec(objRow("FURI_K"))
                        objSelRow("ROSU") = CDec(objRow("ROSU_K"))
                        objSelRow("EZAIKO") = CDec(objRow("EZAIKO_K"))
                    End If

                    gdtbTenpo_kin.Rows.Add(objSelRow)

                End If
            End If
        Next

        'ソート処理
        objSortDV = gdtbTenpo_kin.DefaultView
        dtbWork = gdtbTenpo_kin.Clone

        objSortDV.Sort = "TENPO"

        For Each objRowView In objSortDV
            dtbWork.ImportRow(objRowView.Row)
        Next

        ' The old table is emptied and the global is pointed at the sorted clone, so any code
        ' still holding the previous reference sees an empty table.
        gdtbTenpo_kin.Clear()
        gdtbTenpo_kin = dtbWork

    End Sub

    '''' <doc area="ＣＳＶ">
    ''''
    '''' ■名称
    ''''   Private sub subＣＳＶ書出処理_表示()
    ''''
    '''' ■機能
    ''''   csv出力処理が実行される
    ''''
    '''' ■戻り値
    ''''   なし
    ''''
    '''' </doc>
    Private Sub subＣＳＶ書出処理_表示()
        Dim mclsCSV As clsCommDB.mclsCommDB
        Dim strFileName As String
        Dim intStatus As Integer


        'パネル表示情報
        mclsCSV = gobjCommDB
        '印刷します。
        If mclsCSV.FncGET_MSG(26, 26) Then
            Me.CntFP.mcntFPstrMsg = mclsCSV.mstrMsg_1
        End If
        mclsCSV = Nothing

        Call Me.CntFP.cntsubFP_Disp(5)

        'ＣＳＶ初期処理　　　　　　　　　　　　　　この宣言が全てです。
        gobjCommDB.mstrCSV_Write_Title = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "ＣＳＶ書出し"    'タイトル設定

        ' The offered folder is the last one used when gintIniCSV_WRITE_Last is 1, otherwise the
        ' configured default.
        If gintIniCSV_WRITE_Last = 1 Then   '前回
            gobjCommDB.mstrCSV_Write_Path = gstrIniCSV_WRITE_PATHLast                'パス設定
        Else   '初期値
            gobjCommDB.mstrCSV_Write_Path = gstrIniCSV_WRITE_PATH                'パス設定
        End If

        gobjCommDB.mstrCSV_Write_Name = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "_" & gstrPGMID & ".csv"          'ファイル設定
        gobjCommDB.mstrCSV_Write_Filter = "CSVファイル(*.csv)|*.CSV"             'フィルター
        gobjCommDB.mstrCSV_Write_Filter_Chk = ".CSV"                             '拡張子のチェック

        'ＣＳＶメイン処理
        gobjCommDB.pfcCSV_Write_Main()

        '戻り値
        strFileName = gobjCommDB.mstrCSV_Write_File_Name
        ' Only status 0 goes on to write. Each other status just shows message 21, 22 or 20 in the
        ' panel.
        intStatus = gobjCommDB.mintCSV_Write_Status
        Select Case intStatus

            ' The header is written first, and rows only if it succeeded. The success message and
            ' the remembered folder gstrIniCSV_WRITE_PATHLast are updated only when both steps
            ' return True, so a failed write leaves the last path unchanged.
            Case 0
                'ヘッダー情報
                If fncCSV_Write_Head() Then
                    'データ情報
                    If fncCSV_Write_Item() Then
                        mclsCSV = gobjCommDB
                        '出力しました。
                        If mclsCSV.FncGET_MSG(27, 27) Then
                            Me.CntFP.mcntFPstrMsg = mclsCSV.mstrMsg_1
                        End If
                        mclsCSV = Nothing

                        Call Me.CntFP.cntsubFP_Disp(5)

                        gstrIniCSV_WRITE_PATHLast = gobjCommDB.mstrCSV_Write_Path
                    End If
                End If

            Case 1
                mclsCSV = gobjCommDB

                'キャンセルされました。
                If mclsCSV.FncGET_MSG(21, 21) Then
                    Me.CntFP.mcntFPstrMsg = mclsCSV.mstrMsg_1
                End If

                Call Me.CntFP.cntsubFP_Disp(5)

                mclsCSV = Nothing

            Case 2
                mclsCSV = gobjCommDB

                'ファイルは存在します。
                If mclsCSV.FncGET_MSG(22, 22) Then
                    Me.CntFP.mcntFPstrMsg = mclsCSV.mstrMsg_1
                End If

                Call Me.CntFP.cntsubFP_Disp(5)

                mclsCSV = Nothing

            Case Else
                mclsCSV = gobjCommDB

                'ファイルが取得できません。
                If mclsCSV.FncGET_MSG(20, 20) Then
                    Me.CntFP.mcntFPstrMsg = mclsCSV.mstrMsg_1
                End If

                Call Me.CntFP.cntsubFP_Disp(5)

                mclsCSV = Nothing

        End Select

    End Sub
    '''' <doc area="ＣＳＶ">
    ''''
    '''' ■名称
    ''''   private function fncCSV_Write_Head() as boolean
    ''''
    '''' ■機能
    ''''   ＣＳＶ書き込み処理（ヘッダー情報）
    ''''
    '''' ■戻り値
    ''''   Boolean         True = 処理可能, False = 処理不能
    ''''
    '''' </doc>
    Private Function fncCSV_Write_Head() As Boolean
        'ヘッダー１情報を作成

        Dim stxSheetName As String
        ' Builds the first CSV line: the space-stripped title, the program id in brackets, and the
        ' mode label, ending with CRLF. It is written with False as the second argument, the only
        ' write in this export that passes False. The column title line follows only after this
        ' succeeds.
        stxSheetName = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "(" & gstrPGMID & ")"

        If gintRbn1_Type = 1 Then   '金額
            stxSheetName = stxSheetName & "（金額） " & vbCrLf
        Else   '数量
            stxSheetName = stxSheetName & "（数量） " & vbCrLf
        End If

        'table名
        If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, False, stxSheetName) Then

            'ヘッダー２
            'ヘッダー情報を出力
            If fncCSV_Write_Title() Then
                fncCSV_Write_Head = True
            Else
                fncCSV_Write_Head = False
            End If

        Else
            With gobjCommDB
                'テーブルの追加に失敗しました。
                If .FncGET_MSG(20, 20) Then
                    MsgBox(.mstrMsg_1)
                End If

            End With

            fncCSV_Write_Head = False

        End If

    End Function

    '''' <doc area="ＣＳＶ">
    ''''
    '''' ■名称
    ''''   private function fncCSV_Write_Title() as boolean
    ''''
    '''' ■機能
    ''''   ＣＳＶ書き込み処理（タイトル情報）
    ''''
    '''' ■戻り値
    ''''   Boolean     True = 処理可能, False = 処理不能
    ''''
    '''' </doc>
    Private Function fncCSV_Write_Title() As Boolean
        Dim stxSheetTitle As String

        Dim i As Integer

        ' Header set 1 is used here, not set 4 as in the grid. Names 19 and 20 are added only in
        ' amount mode, so the line has 24 fields for amounts and 22 for quantities. This lines up
        ' with fncCSV_Write_Item, which adds URIAGE_U and SORI at the same place under the same
        ' condition. Every field, including the last, is followed by a comma.
        i = 1

        'タイトル情報を作成
        stxSheetTitle = ""
        stxSheetTitle = stxSheetTitle & gudt帳票ヘッダー項目Data(i).mstrHeaderNm1 & ","
        stxSheetTitle = stxSheetTitle & gudt帳票ヘッダー項目Data(i).mstrHeaderNm2 & ","
        stxSheetTitle = stxSheetTitle & gudt帳票ヘッダー項目Data(i).mstrHeaderNm3 & ","
        stxSheetTitle = stxSheetTitle & gudt帳票ヘッダー項目Data(i).mstrHeaderNm4 & ","
        stxSheetTitle = stxSheetTitle & gudt帳票ヘッダー項目Data(i).mstrHeaderNm5 & ","
        stxSheetTitle = stxSheetTitle & gudt帳票ヘッダー項目Data(i).mstrHeaderNm6 & ","
        stxSheetTitle = stxSheetTitle & gudt帳票ヘッダー項目Data(i).mstrHeaderNm7 & ","
        stxSheetTitle = stxSheetTitle & gudt帳票ヘッダー項目Data(i).mstrHeaderNm8 & ","
        stxSheetTitle = stxSheetTitle & gudt帳票ヘッダー項目Data(i).mstrHeaderNm9 & ","
        stxSheetTitle = stxSheetTitle & gudt帳票ヘッダー項目Data(i).mstrHeaderNm10 & ","
        stxSheetTitle = stxSheetTitle & gudt帳票ヘッダー項目Data(i).mstrHeaderNm11 & ","
        stxSheetTitle = stxSheetTitle & gudt帳票ヘッダー項目Data(i).mstrHeaderNm12 & ","
        stxSheetTitle = stxSheetTitle & gudt帳票ヘッダー項目Data(i).mstrHeaderNm13 & ","
        stxSheetTitle = stxSheetTitle & gudt帳票ヘッダー項目Data(i).mstrHeaderNm14 & ","
        stxSheetTitle = stxSheetTitle & gudt帳票ヘッダー項目Data(i).mstrHeaderNm15 & ","
        stxSheetTitle = stxSheetTitle & gudt帳票ヘッダー項目Data(i).mstrHeaderNm16 & ","
        stxSheetTitle = stxSheetTitle & gudt帳票ヘッダー項目Data(i).mstrHeaderNm17 & ","
        stxSheetTitle = stxSheetTitle & gudt帳票ヘッダー項目Data(i).mstrHeaderNm18 & ","


        If gintRbn1_Type = 1 Then   '金額
            stxSheetTitle = stxSheetTitle & gudt帳票ヘッダー項目Data(i).mstrHeaderNm19 & ","
            stxSheetTitle = stxSheetTitle & gudt帳票ヘッダー項目Data(i).mstrHeaderNm20 & ","
        End If


        stxSheetTitle = stxSheetTitle & gudt帳票ヘッダー項目Data(i).mstrHeaderNm21 & ","
        stxSheetTitle = stxSheetTitle & gudt帳票ヘッダー項目Data(i).mstrHeaderNm22 & ","
        stxSheetTitle = stxSheetTitle & gudt帳票ヘッダー項目Data(i).mstrHeaderNm23 & ","
        stxSheetTitle = stxSheetTitle & gudt帳票ヘッダー項目Data(i).mstrHeaderNm24 & ","

        If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, True, stxSheetTitle) Then
            fncCSV_Write_Title = True
        Else
            With gobjCommDB
                'テーブルの追加に失敗しました。
                If .FncGET_MSG(20, 20) Then
                    MsgBox(.mstrMsg_1)
                End If

            End With

            fncCSV_Write_Title = False
        End If
    End Function
    '''' <doc area="ＣＳＶ">
    ''''
    '''' ■名称
    ''''   private function fncCSV_Write_Item() as boolean
    ''''
    '''' ■機能
    ''''   ＣＳＶ書き込み処理（データ情報）
    ''''
    '''' ■戻り値
    ''''   Boolean     True = 処理可能, False = 処理不能
    ''''
    '''' </doc>
    Private Function fncCSV_Write_Item() As Boolean
        Dim stxSheetData As String

        Dim i As Integer = 0
        Dim lngRecordCNT As Integer
        Dim dataRow As DataRow

        ' Reads the same table the grid shows for the current mode. The progress bar range is 0 to
        ' count - 1, which is -1 for an empty table; the loop then writes nothing and the function
        ' returns True.
        If gintRbn1_Type = 1 Then   '金額
            lngRecordCNT = gdtbSub_Kin.Rows.Count
        Else   '数量
            lngRecordCNT = gdtbSub_Suu.Rows.Count
        End If

        With gFrmプリント範囲
            'システムバーの表示
            CntFP.mcntFPintPbar(0) = lngRecordCNT - 1
            CntFP.mcntFPintPbar(1) = 0

            fncCSV_Write_Item = True
            For i = 0 To lngRecordCNT - 1
                ' The progress bar is updated and redrawn for every row, before that row is
                ' written.
                CntFP.mcntFPintPbar(1) = i
                CntFP.cntsubFP_Disp(6)

                If gintRbn1_Type = 1 Then   '金額
                    dataRow = gdtbSub_Kin.Rows(i)
                Else   '数量
                    dataRow = gdtbSub_Suu.Rows(i)
                End If


                stxSheetData = ""

                '単位表示
                stxSheetData = stxSheetData & (Format(CInt(dataRow("TENPO")), "#0")) & ","
                If CInt(dataRow("TENPO")) = 99999 Then
                    stxSheetData = stxSheetData & ("店舗合計") & ","
                Else
                    stxSheetData = stxSheetData & gFncCSV項目(gFnc店舗名称取得(CInt(dataRow("TENPO")))) & ","
                End If

                'ＥＯＳコード
                stxSheetData = stxSheetData & (Format(CLng(dataRow("SYOHN")), "#0")) & ","
                stxSheetData = stxSheetData & (Format(CLng(dataRow("EOSCD")), "#0")) & ","
                stxSheetData = stxSheetData & gFncCSV項目(CStr(dataRow("NAME"))) & ","

                stxSheetData = stxSheetData & (Format(CInt(dataRow("BUNRI")), "#0")) & ","
                stxSheetData = stxSheetData & (Format(CInt(dataRow("BUMON")), "#0")) & ","
                stxSheetData = stxSheetData & gFncCSV項目(gFnc部門名称取得(CInt(dataRow("BUMON")))) & ","


                stxSheetData = stxSheetData & (Format(CInt(dataRow("SIIRE")), "#0")) & ","
                stxSheetData = stxSheetData & gFncCSV項目(gFnc仕入名称取得(CInt(dataRow("SIIRE")))) & ","

                stxSheetData = stxSheetData & (Format(CInt(dataRow("MAKER")), "#0")) & ","
                stxSheetData = stxSheetData & gFncCSV項目(gFncメーカー名称取得(CInt(dataRow("MAKER")))) & ","

                ' Numeric values use the "#0" format, so fractions are rounded to whole numbers
                ' and no thousands separator is added: 1234.4 becomes 1234.
                stxSheetData = stxSheetData & (Format(CDec(dataRow("TEIKA")), "#0")) & ","

                stxSheetData = stxSheetData & (Format(CDec(dataRow("UKIN")), "#0")) & ","
                stxSheetData = stxSheetData & (Format(CDec(dataRow("DKIN")), "#0")) & ","

                stxSheetData = stxSheetData & (Format(CDec(dataRow("SZAIKO")), "#0")) & ","


                stxSheetData = stxSheetData & (Format(CDec(dataRow("SIR")), "#0")) & ","

                stxSheetData = stxSheetData & (Format(CDec(dataRow("URIAGE")), "#0")) & ","

                ' These two fields exist only in amount mode, the same condition that adds names
                ' 19 and 20 to the title line.
                If gintRbn1_Type = 1 Then   '金額
                    stxSheetData = stxSheetData & (Format(CDec(dataRow("URIAGE_U")), "#0")) & ","
                    stxSheetData = stxSheetData & (Format(CDec(dataRow("SORI")), "#0")) & ","
                End If

                stxSheetData = stxSheetData & (Format(CDec(dataRow("IDO")), "#0")) & ","

                stxSheetData = stxSheetData & (Format(CDec(dataRow("FURI")), "#0")) & ","
                stxSheetData = stxSheetData & (Format(CDec(dataRow("ROSU")), "#0")) & ","
                stxSheetData = stxSheetData & (Format(CDec(dataRow("EZAIKO")), "#0")) & ","

                'データを書き込み
                If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, True, stxSheetData) Then

                Else
                    With gobjCommDB
                        'テーブルの追加に失敗しました。
                        If .FncGET_MSG(20, 20) Then
                            MsgBox(.mstrMsg_1)
                        End If

                    End With

                    fncCSV_Write_Item = False
                    Exit For

                End If
            Next
        End With

    End Function
    '''' <doc area="ＰＤＦ書出し">
    ''''
    '''' ■名称
    ''''   Private Function subPDFFile_Out_表示() as integer
    ''''
    '''' ■機能
    ''''   PDFファイル出力処理
    ''''
    '''' ■戻り値
    ''''   integer     0=処理成功
    ''''
    '''' </doc>
    Private Function subPDFFile_Out_表示() As Integer


        Dim strFileName As String
        Dim intStatus As Integer


        'ＰＤＦ初期処理　　　　　　　　　　　　　　この宣言が全てです。
        gobjCommDB.mstrCSV_Write_Title = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "ＰＤＦ書出し"    'タイトル設定
        ' Uses the same gobjCommDB dialog fields as the CSV export, with a PDF name and filter.
        ' The folder always comes from gstrIniPDF_PATH, without the last-used choice the CSV
        ' export has.
        gobjCommDB.mstrCSV_Write_Path = gstrIniPDF_PATH                         'パス設定
        gobjCommDB.mstrCSV_Write_Name = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "_" & gstrPGMID & ".PDF"          'ファイル設定
        gobjCommDB.mstrCSV_Write_Filter = "PDFファイル(*.pdf)|*.PDF"             'フィルター
        gobjCommDB.mstrCSV_Write_Filter_Chk = ".PDF"                             '拡張子のチェック

        'ＰＤＦメイン処理
        gobjCommDB.pfcCSV_Write_Main()

        ''戻り値
        strFileName = gobjCommDB.mstrCSV_Write_File_Name
        ' Each status puts its message in the panel. On success, message 29 is shown here, before
        ' the caller opens the print form in mode 3.
        intStatus = gobjCommDB.mintCSV_Write_Status

        Select Case intStatus

            Case 0

                'ＰＤＦ出力成功
                If gobjCommDB.FncGET_MSG(29, 29) Then
                    Me.CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1
                End If
                Call Me.CntFP.cntsubFP_Disp(5)

            Case 1

                'キャンセルされました。
                If gobjCommDB.FncGET_MSG(21, 21) Then
                    Me.CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1
                End If
                Call Me.CntFP.cntsubFP_Disp(5)

            Case 2

                'ファイルは存在します
                If gobjCommDB.FncGET_MSG(22, 22) Then
                    Me.CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1
                End If
                Call Me.CntFP.cntsubFP_Disp(5)

            Case Else

                'ファイルが取得できません。
                If gobjCommDB.FncGET_MSG(20, 20) Then
                    Me.CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1
                End If
                Call Me.CntFP.cntsubFP_Disp(5)

        End Select

        ' The status is returned unchanged, so the caller continues only on 0.
        subPDFFile_Out_表示 = intStatus

    End Function

End Class
