' Builds per-store and per-product stock and sales totals and passes them to a display form. Load
' shares one database connection with the global table objects, reads settings, turns the
' screen-definition XML into the global item arrays (writing a default file when none exists) and
' defines the DataTables. Shown wires the range dialog's events to the handlers here, loads the
' EOS and department lookups, and blocks on that dialog; this form closes when the dialog returns.
' On F12, three passes through gFrm集計明細 (products, opening stock, period data) are merged into
' gdtbMain under each row's store and under store 99999, then sorted and split into amount and
' quantity tables.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Data.OracleClient
Imports System.Drawing.Color
Imports System.Xml.Serialization

Public Class mFrmMT5141

#Region "メンバー"
    'XMLデータ定義
    Private mblnDBOpen As Boolean
    ''' <summary>
    ''' Relative name that begins with a backslash, so it is appended directly to gstrAPL_PATH. The
    ''' same value is passed to the range dialog in Shown.
    ''' </summary>
    Private mstr画面定義_File As String = "\INI\MT5141_商品売上在庫問合せ.xml"
    ''' <summary>
    ''' Full path built by subXml_画面定義_Read. subXML_NoFile writes the default definitions back to
    ''' this path, so it must be set before that call.
    ''' </summary>
    Private mstrXml画面定義_File As String
    ''' <summary>
    ''' Both the read in subXml_画面定義_Read and the default write in subXML_NoFile use this encoding.
    ''' </summary>
    Private Shift_JIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
    ''' <summary>
    ''' Filled either by deserializing the file or by subXML_NoFile. subXml_to_項目Data reads the
    ''' string fields from here, and Shown reads the Xmlプリンター field for the header.
    ''' </summary>
    Public mXml画面定義 As XmlData = New XmlData
    ''' <summary>
    ''' One serializer for XmlData serves both the read and the default write.
    ''' </summary>
    Dim serializer As New XmlSerializer(GetType(XmlData))


    ''' <summary>
    ''' Row counter. Each aggregation pass adds its result row count, and after the data is built
    ''' Fncデータ取得実行 overwrites it with the row count of gdtbMain. gFrmプリント範囲_Out shows the detail
    ''' form only when it is above zero.
    ''' </summary>
    Private mdecRec_Cnt As Decimal = 0
    Private mdecRec_Cnt_M As Decimal = 0
    Private mdecRec_Cnt_T As Decimal = 0
    Private mTxtBox As NnsTextBox.NnsTextBox
    Private mintTag As Integer
    ''' <summary>
    ''' Raw command-line text captured in Load. subXml_to_項目Data splits it on commas into
    ''' gudtCommandData, and subCommand_処理 reads the first part.
    ''' </summary>
    Private mstrCommand As String
    ''' <summary>
    ''' Last control index seen by gFrmプリント範囲_Got, so that repeated Got events for the same index
    ''' are skipped.
    ''' </summary>
    Private mintBakGot_e As Integer
    Private mblnBumonFree_Get As Boolean = False
    Private mblnMakerFree_Get As Boolean = False
    Private mblnkisetFree_Get As Boolean = False
#End Region

#Region "フォームイベント"
    ''' <summary>
    ''' Runs when the form closes, either after the dialog returns in Shown or when the definition
    ''' file fails to load. The staff number, staff level and last CSV write path are copied back
    ''' into gobjCommDB.Xml初期設定 before psb共通終了 runs. The global objects are released afterwards, so
    ''' the guards in Load and Shown then see gobjCommDB as Nothing.
    ''' </summary>
    Private Sub mFrmMT5141_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Stored as a zero-padded five-digit string; for example, staff 42 becomes "00042".
        gobjCommDB.Xml初期設定.Xml担当者 = Format(glngIni担当者, "00000")

        gobjCommDB.Xml初期設定.Xml担当Level = Format(gintIni担当Level, "0")
        gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast = gstrIniCSV_WRITE_PATHLast

        '共通処理の終了
        gobjCommDB.psb共通終了()
        ' mblnDBOpen is set to True only on the branch of Load that opened the connection.
        If mblnDBOpen Then
            gobjCommDB.mcnnMate.Close()
        End If
        ' Released after psb共通終了 and the connection close, because both of those still go through
        ' gobjCommDB.
        gobjCommDB = Nothing                                            ' 共通データベースクラス
        gobjTenpo = Nothing                                             ' 店舗テーブルクラス
        gobjDbnri = Nothing                                             ' ＤＢ管理マスタテーブルクラス
        gobjBunri = Nothing                                             ' 分類マスタテーブルクラス
        gobjBumon = Nothing                                             ' 部門マスタテーブルクラス
        gobjTanto = Nothing                                             ' 担当者マスタテーブルクラス
        gobjSiire = Nothing                                             ' 仕入先マスタテーブルクラス
        gobjMaker = Nothing                                             ' メーカーマスタテーブルクラス
        gobjRegmf = Nothing                                             ' レジ名称マスタテーブルクラス
        gobjSystm = Nothing                                             ' システム管理テーブルクラス
        gobjClass = Nothing                                             ' クラスマスタテーブルクラス
        gobjSNAME = Nothing
        gobjEoscd = Nothing
        gFrmMs_Get = Nothing
        gFrm集計明細 = Nothing
        gFrmプリント範囲 = Nothing
    End Sub

    ''' <summary>
    ''' Startup order matters here. The common object must start before the connection is opened,
    ''' and the connection must be set on every table object before any lookup. The command line
    ''' must be captured before the definitions are converted, and the DataTable schemas must exist
    ''' before Shown loads the lookup tables into them.
    ''' </summary>
    Private Sub mFrmMT5141_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Version text that Shown later places in header slot 2.
        gstrVER = "Ver " & Me.ProductVersion
        gstrAPL_PATH = System.Windows.Forms.Application.StartupPath     ' Pathの保存（Chg '06.04.14 Ver.2.0.0-Sa)

        '共通処理の初期処理
        gobjCommDB.mstrPATH = gstrAPL_PATH
        ' If pfc共通開始 fails, End stops the process at once and none of the later setup runs.
        If Not gobjCommDB.pfc共通開始(Nothing) Then
            MsgBox("プログラム開始できませんでした。強制終了いたします。")
            End
        End If

        ' データベースへの接続(省略可)
        If mcnnMate.State = ConnectionState.Closed Then                 ' 2012/02/14
            ' Opening branch. gobjCommDB opens its own connection, which is copied into mcnnMate
            ' and marked as owned through mblnDBOpen. A failed open ends the process.
            If Not gobjCommDB.pfcDBOpen() Then
                MsgBox("データベースに接続できませんでした。強制終了いたします。")
                End
            End If
            mcnnMate = gobjCommDB.mcnnMate
            mblnDBOpen = True
        Else                                                            ' 2012/02/14
            ' A connection that is already open is handed to gobjCommDB instead of opening a
            ' second one. It is left open when this form closes.
            gobjCommDB.mcnnMate = mcnnMate
            mblnDBOpen = False                                          ' 終了時にDBを閉じない
        End If

        ' 各テーブルクラスへの接続設定
        gobjTenpo.mcnnMate = gobjCommDB.mcnnMate                        ' 店舗テーブルクラス
        ' Every table object and dialog below shares the one connection held by gobjCommDB, so
        ' these assignments must follow the open-or-reuse step above.
        gobjDbnri.mcnnMate = gobjCommDB.mcnnMate                        ' ＤＢ管理マスタテーブルクラス
        gobjBunri.mcnnMate = gobjCommDB.mcnnMate                        ' 分類マスタテーブルクラス
        gobjBumon.mcnnMate = gobjCommDB.mcnnMate                        ' 部門マスタテーブルクラス
        gobjTanto.mcnnMate = gobjCommDB.mcnnMate                        ' 担当者マスタテーブルクラス
        gobjSiire.mcnnMate = gobjCommDB.mcnnMate                        ' 仕入先マスタテーブルクラス
        gobjMaker.mcnnMate = gobjCommDB.mcnnMate                        ' メーカーマスタテーブルクラス
        gobjSyohn.mcnnMate = gobjCommDB.mcnnMate                        ' 商品マスタテーブルクラス
        gobjKmf.mcnnMate = gobjCommDB.mcnnMate                          ' 季節名称マスタテーブルクラス
        gobjClass.mcnnMate = gobjCommDB.mcnnMate                        ' クラスマスタテーブルクラス
        gobjSNAME.mcnnMate = gobjCommDB.mcnnMate                        ' 共通名称マスタテーブルクラス
        gobjEoscd.mcnnMate = gobjCommDB.mcnnMate                        ' ＥＯＳコードテーブルクラス

        gobjRegmf.mcnnMate = gobjCommDB.mcnnMate                        ' レジ名称マスタテーブルクラス
        gobjSystm.mcnnMate = gobjCommDB.mcnnMate                        ' システム管理テーブルクラス
        ' The master search form, the aggregation helper and the range dialog use the same
        ' connection as the table objects.
        gFrmMs_Get.mcnnMate = gobjCommDB.mcnnMate                       ' マスタ検索（得意先）
        gFrm集計明細.gcnnMate = gobjCommDB.mcnnMate                     ' 集計・明細取得
        gFrmプリント範囲.mcnnMate = gobjCommDB.mcnnMate                 ' プリント範囲指定入力

        ' 共通データベースクラスのプロパティ設定
        gobjTenpo.mobjcommDB = gobjCommDB                               ' commDBオブジェクト
        ' Each table object also keeps a reference to gobjCommDB alongside its connection.
        gobjDbnri.mobjcommDB = gobjCommDB                               ' commDBオブジェクト
        gobjBunri.mobjcommDB = gobjCommDB
        gobjBumon.mobjcommDB = gobjCommDB                               ' commDBオブジェクト
        gobjTanto.mobjcommDB = gobjCommDB                               ' commDBオブジェクト
        gobjSiire.mobjcommDB = gobjCommDB                               ' commDBオブジェクト
        gobjMaker.mobjcommDB = gobjCommDB                               ' commDBオブジェクト
        gobjRegmf.mobjcommDB = gobjCommDB
        gobjSystm.mobjcommDB = gobjCommDB                               ' commDBオブジェクト
        gobjSyohn.mobjcommDB = gobjCommDB                               ' commDBオブジェクト
        gobjKmf.mobjcommDB = gobjCommDB                                 ' commDBオブジェクト
        gobjClass.mobjcommDB = gobjCommDB                               ' commDBオブジェクト
        gobjSNAME.mobjcommDB = gobjCommDB                               ' commDBオブジェクト
        gobjEoscd.mobjcommDB = gobjCommDB                               ' commDBオブジェクト
        gFrmプリント範囲.gobjCommDB = gobjCommDB

        ' システム日付の取得
        gobjCommDB.pfcGetSysdate()
        ' The start date and time are taken from gobjCommDB right after pfcGetSysdate refreshes
        ' them.
        gintSTART_Date = gobjCommDB.mintSYSDATE   ' gintSysDate
        gintSTART_Time = gobjCommDB.mintSYSDATE_Time

        ' 初期値読込
        gintIni会社 = gobjCommDB.Xml初期設定.Xml会社
        ' Settings are copied from the loaded initial-settings object into globals. Of these, only
        ' the staff number, staff level and last CSV write path are written back in FormClosed.
        gintIni店舗 = gobjCommDB.Xml初期設定.Xml店舗
        gstrIni名称 = gobjCommDB.Xml初期設定.Xml名称
        gintIni端末 = gobjCommDB.Xml初期設定.Xml端末
        gstrIni端末名称 = gobjCommDB.Xml初期設定.Xml端末名称
        glngIni担当者 = gobjCommDB.Xml初期設定.Xml担当者
        gintInt複数起動 = gobjCommDB.Xml初期設定.Xml複数起動
        gstrIniオラクル = gobjCommDB.Xml初期設定.Xmlオラクル
        gstrIniCSV_READ_PATH = gobjCommDB.Xml初期設定.XmlCSV_READ_PATH
        gstrIniCSV_READ_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_READ_PATHLast
        gintIniCSV_READ_Last = gobjCommDB.Xml初期設定.XmlCSV_READ_Last
        gstrIniCSV_WRITE_PATH = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATH
        gstrIniCSV_WRITE_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast
        gintIniCSV_WRITE_Last = gobjCommDB.Xml初期設定.XmlCSV_WRITE_Last
        gstrIniEXCEL_PATH = gobjCommDB.Xml初期設定.XmlEXCEL_PATH
        gstrIniPDF_PATH = gobjCommDB.Xml初期設定.XmlPDF_PATH
        gstrIniLOG_PATH = gobjCommDB.Xml初期設定.XmlLOG_PATH
        gstrIniLOG = gobjCommDB.Xml初期設定.XmlLOG
        gintIni端末Level = gobjCommDB.Xml初期設定.Xml端末Level
        gintIni担当Level = gobjCommDB.Xml初期設定.Xml担当Level
        gintIniメンテMode = gobjCommDB.Xml初期設定.XmlメンテMode
        gblnIni実行chk = gobjCommDB.Xml初期設定.Xml実行チェック             ' 実行時のチェック
        gintIniSuperPassWord = gobjCommDB.Xml初期設定.XmlSuperPassWord
        gintIniPrintNo = gobjCommDB.Xml初期設定.XmlPrintNo
        gintIni検索 = gobjCommDB.Xml初期設定.Xml検索
        gintIni処理店舗 = gobjCommDB.Xml初期設定.Xml処理店舗
        gstrIniプリンター = gobjCommDB.Xml初期設定.Xmlプリンター
        gintIni週開始曜日 = gobjCommDB.Xml初期設定.Xml週開始曜日
        gintIni下代表示 = gobjCommDB.Xml初期設定.Xml下代表示
        gintIniTotalPage = gobjCommDB.Xml初期設定.XmlTotalPage

        ' ロックがかかる時間を取得
        gintSyohnTenpoLock = 0                  '2013/08/05
        ' Name-master lookup keyed by company, main key 999 and sub key 40. When fncその他名_get
        ' fails, gintSyohnTenpoLock keeps the 0 set just above; on success VALUE1 is used. The
        ' result is handed to gobjSyohn right after.
        With gobjSNAME
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 40
            If Not .fncその他名_get() Then
            Else
                gintSyohnTenpoLock = .mudtSNAME(0).mdecVALUE1
            End If
        End With
        gobjSyohn.mintSyohnTenpoLock = gintSyohnTenpoLock

        ' 専門機能　処理単位ごと表示フラグ
        gintSENMON = 0

        ' カラーサイズセレクト
        gintColor_Select = 0                  '2008/11/11
        ' The color and size selects start at 0, so a missing name-master entry leaves them at 0.
        gintSize_Select = 0                   '2008/11/11

        ' The same record slot 0 is reused for each lookup, so company and main key are set again
        ' every time before the sub key changes. Here sub key 49 feeds gintColor_Select.
        With gobjSNAME
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 49
            If Not .fncその他名_get() Then
            Else
                gintColor_Select = .mudtSNAME(0).mdecVALUE1  '2008/11/11
            End If
        End With

        ' Sub key 50 feeds gintSize_Select; a failed lookup keeps 0.
        With gobjSNAME
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 50
            If Not .fncその他名_get() Then
            Else
                gintSize_Select = .mudtSNAME(0).mdecVALUE1   '2008/11/11
            End If
        End With

        ' Sub key 52 feeds gintSENMON, which was reset to 0 before these lookups.
        With gobjSNAME
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 52
            If Not .fncその他名_get() Then
            Else
                gintSENMON = .mudtSNAME(0).mdecVALUE1
            End If
        End With

        ' Sub key 55: a VALUE1 of exactly 1 overrides the configured processing store with 99999
        ' and pushes that value into the range dialog. Any other value, or a failed lookup, keeps
        ' the store read from the initial settings. With 99999, sub集計明細_共通項目作成 takes the store
        ' filter from the dialog's store fields or free selection instead of fixing it to one
        ' store.
        With gobjSNAME
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 55
            If Not .fncその他名_get() Then
            Else
                If .mudtSNAME(0).mdecVALUE1 = 1 Then
                    gintIni処理店舗 = 99999
                    gFrmプリント範囲.intIn処理店舗 = gintIni処理店舗
                Else
                End If
            End If
        End With

        ' Command() returns the argument text after the program name. It is captured before the
        ' definition read because subXml_to_項目Data ends by splitting it.
        mstrCommand = Command()

        ' Fills mXml画面定義 and the global item arrays. On a read error it shows a message and closes
        ' this form.
        subXml_画面定義_Read()
        ' A definition file that can't be read has closed the form, which released the shared objects.
        If gobjCommDB Is Nothing Then Exit Sub

        ' The system record is cleared and keyed by company before the fetch. Its HAJIME and SIME
        ' values are later handed to gobj日付管理 when a date range is computed.
        gobjSystm.subシステム_Clear_All()

        gobjSystm.mudtSYSTM(0).mintKAISYA = gintIni会社
        gobjSystm.fncシステム_get()
        gint期首 = gobjSystm.mudtSYSTM(0).mintHAJIME
        gint締日 = gobjSystm.mudtSYSTM(0).mintSIME
        ' Adds columns and primary keys to the global DataTables. Columns.Add throws on a
        ' duplicate column name, so this must run only once per table instance. The lookups loaded
        ' in Shown and every Rows.Find call depend on these keys.
        SubdataTable_Set()

    End Sub

    ''' <summary>
    ''' Runs after Load. It configures the range dialog and then shows it modally, so all user
    ''' interaction after startup happens in that dialog and reaches this form through the handlers
    ''' added below. When the dialog returns, this form closes itself.
    ''' </summary>
    Private Sub mFrmMT5141_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        If gobjCommDB Is Nothing Then Exit Sub
        Dim i As Integer


        '帳票範囲プリント画面使用準備（変更する場合は、以下項目変更されたい）
        With gFrmプリント範囲
            ' The dialog raises these events for focus, text, option and function-key actions. The
            ' handlers are in the range-dialog region further down.
            AddHandler .Frmプリント範囲_ShownGo, AddressOf gFrmプリント範囲_ShownGo                    ' プリント範囲表示後処理
            AddHandler .Frmプリント範囲_Disp_New_Go, AddressOf gFrmプリント範囲_Disp_New_Go            ' プリント範囲初期表示処理
            AddHandler .Frmプリント範囲_Out, AddressOf gFrmプリント範囲_Out                            ' Functionボタン押下時の処理
            AddHandler .Frmプリント範囲_TxtIn, AddressOf gFrmプリント範囲_TxtIn                        ' テキストボックス（ENTER)処理
            AddHandler .Frmプリント範囲_Lost, AddressOf gFrmプリント範囲_Lost                          ' テキストボックス（POSTCHG:WINDOWS)処理
            AddHandler .Frmプリント範囲_Got, AddressOf gFrmプリント範囲_Got                            ' テキストボックス（GOT)処理
            AddHandler .Frmプリント範囲_Txtchg, AddressOf gFrmプリント範囲_TxtChg                      ' テキストボックス（POSTCHG:ENTER）
            AddHandler .Frmプリント範囲_Rbn1Chg, AddressOf gFrmプリント範囲_Rbn1Chg                    ' ラジオボックス１（POSTCHG:ENTER）
            AddHandler .Frmプリント範囲_Rbn2Chg, AddressOf gFrmプリント範囲_Rbn2Chg                    ' ラジオボックス２（POSTCHG:ENTER）
            AddHandler .Frmプリント範囲_Rbn3Chg, AddressOf gFrmプリント範囲_Rbn3Chg                    ' ラジオボックス３（POSTCHG:ENTER）
            AddHandler .Frmプリント範囲_Chk1Chg, AddressOf gFrmプリント範囲_Chk1Chg                    ' チェックボックス１（POSTCHG:ENTER）
            AddHandler .Frmプリント範囲_Chk2chg, AddressOf gFrmプリント範囲_Chk2Chg                    ' チェックボックス２（POSTCHG:ENTER）

            .mstr画面定義_File = mstr画面定義_File
            ' Arrays are reference types, so the assignment that follows makes the dialog hold the
            ' very same array object as the global. State changed through the dialog's field, such
            ' as the check and radio defaults set below, is therefore also visible in the global
            ' array.
            ReDim .gudtCommandData(gudtCommandData.Length)
            .gudtCommandData = gudtCommandData

            ReDim .gudtチェックボックス項目Data(gudtチェックボックス項目Data.Length)
            .gudtチェックボックス項目Data = gudtチェックボックス項目Data
            ReDim .gudtラジオボックス項目Data(gudtラジオボックス項目Data.Length)
            .gudtラジオボックス項目Data = gudtラジオボックス項目Data
            ReDim .gudt項目Data(gudt項目Data.Length)
            .gudt項目Data = gudt項目Data

            ' The title is the Memo1 field of item 0, which comes from the Xmlタイトル record.
            ' Trailing blanks are trimmed for the header, and the window caption also drops every
            ' full-width and half-width space. A padded "商品別データ問合せ" therefore becomes gstrPGMID
            ' followed by that text.
            gHeaderTitle = gudt項目Data(0).mstrMemo1.TrimEnd
            .Text = gstrPGMID &
                Replace(Replace(gHeaderTitle, "　", ""), " ", "")
            ' ***** ヘッダー部情報設定 ***** '
            .CntHP.mcntHP_Init()
            .CntHP.mcntHP_NAME(0) = gHeaderTitle
            .CntHP.mcntHP_NAME(1) = gstrIni名称
            .CntHP.mcntHP_NAME(2) = gstrVER
            .CntHP.mcntHP_NAME(3) = "店舗番号:"
            ' "####0" prints without padding, so store 7 shows as "7". The staff number shown here
            ' is reformatted further down.
            .CntHP.mcntHP_NAME(4) = Format(gintIni店舗, "####0")
            .CntHP.mcntHP_NAME(5) = "端末番号:"
            .CntHP.mcntHP_NAME(6) = Format(gintIni端末, "####0")
            .CntHP.mcntHP_NAME(7) = "担当者:"
            .CntHP.mcntHP_NAME(8) = Format(glngIni担当者, "####0")

            ' Header slot 11 is written only when the XML names a printer. The empty Xmlプリンター
            ' written by subXML_NoFile leaves the slot as mcntHP_Init set it.
            If Len(mXml画面定義.Xmlプリンター.Trim) > 0 Then
                .CntHP.mcntHP_NAME(11) = mXml画面定義.Xmlプリンター
            End If
            .CntHP.mcntHP_Disp()

            ' ***** フッダー部情報設定 ***** '
            .CntFP.mcntFP_Init()

            ' The footer table is indexed by key number. Slots 13 and 17 carry the labels "F1 "
            ' and "F5 " for a second set of keys. F3 starts disabled here but is enabled again
            ' through Fkey below.
            .CntFP.mcntFPintF_FUNC(0) = True
            .CntFP.mcntFPintF_FUNC(1) = True
            .CntFP.mcntFPstrL_NAME(1) = "F1" : .CntFP.mcntFPstrB_NAME(1) = "終了" : .CntFP.mcntFPcolBColor(1) = LightCoral : .CntFP.mcntFPcolFColor(1) = Black
            .CntFP.mcntFPintF_FUNC(3) = False
            .CntFP.mcntFPstrL_NAME(3) = "F3" : .CntFP.mcntFPstrB_NAME(3) = "中止" : .CntFP.mcntFPcolBColor(3) = LightPink : .CntFP.mcntFPcolFColor(3) = Red

            ' 基本機能
            .CntFP.mcntFPintF_FUNC(5) = True
            .CntFP.mcntFPstrL_NAME(5) = "F5" : .CntFP.mcntFPstrB_NAME(5) = "表示" : .CntFP.mcntFPcolBColor(5) = gcolB表示 : .CntFP.mcntFPcolFColor(5) = gcolF表示
            .CntFP.mcntFPintF_FUNC(6) = True
            .CntFP.mcntFPstrL_NAME(6) = "F6" : .CntFP.mcntFPstrB_NAME(6) = "即印字" : .CntFP.mcntFPcolBColor(6) = gcolB即印字 : .CntFP.mcntFPcolFColor(6) = gcolF即印字
            .CntFP.mcntFPintF_FUNC(7) = True
            .CntFP.mcntFPstrL_NAME(7) = "F7" : .CntFP.mcntFPstrB_NAME(7) = "ＰＤＦ" : .CntFP.mcntFPcolBColor(7) = gcolBＰＤＦ : .CntFP.mcntFPcolFColor(7) = gcolFＰＤＦ
            .CntFP.mcntFPintF_FUNC(8) = True
            .CntFP.mcntFPstrL_NAME(8) = "F8" : .CntFP.mcntFPstrB_NAME(8) = "ＣＳＶ" : .CntFP.mcntFPcolBColor(8) = gcolBＣＳＶ : .CntFP.mcntFPcolFColor(8) = gcolFＣＳＶ
            .CntFP.mcntFPintF_FUNC(9) = True
            .CntFP.mcntFPstrL_NAME(9) = "F9" : .CntFP.mcntFPstrB_NAME(9) = "再分析" : .CntFP.mcntFPcolBColor(9) = gcolBＣＳＶ : .CntFP.mcntFPcolFColor(9) = gcolFＣＳＶ

            .CntFP.mcntFPintF_FUNC(12) = True
            .CntFP.mcntFPstrL_NAME(12) = "F12" : .CntFP.mcntFPstrB_NAME(12) = "実行" : .CntFP.mcntFPcolBColor(12) = White : .CntFP.mcntFPcolFColor(12) = Black


            .CntFP.mcntFPintF_FUNC(13) = False
            .CntFP.mcntFPstrL_NAME(13) = "F1 " : .CntFP.mcntFPstrB_NAME(13) = "担当者" : .CntFP.mcntFPcolBColor(13) = LightGray : .CntFP.mcntFPcolFColor(13) = Black
            .CntFP.mcntFPintF_FUNC(17) = False
            .CntFP.mcntFPstrL_NAME(17) = "F5 " : .CntFP.mcntFPstrB_NAME(17) = "設定" : .CntFP.mcntFPcolBColor(17) = LightGray : .CntFP.mcntFPcolFColor(17) = Black

            ' Copies the footer enable flags for keys 1 to 24 into the dialog's Fkey array before
            ' the footer is drawn.
            For i = 1 To 24
                .Fkey(i) = .CntFP.mcntFPintF_FUNC(i)
            Next

            .CntFP.cntsubFP_Disp(1)

            .mblnChk_Cancel = False

            ' ヘッダー項目用項目設定
            .CntHP.mcntHP_NAME(8) = Format(glngIni担当者, "00000")
            ' The staff number has just been redrawn zero-padded to five digits, replacing the
            ' unpadded form set above; 42 shows as "00042".
            .CntHP.mcntHP_Disp()
            'フッダー項目用項目設定
            .Fkey(1) = True
            ' Final key state: keys 1, 3, 12, 13 and 17 are on, and 5 to 9 are off. Of the keys
            ' handled in gFrmプリント範囲_Out, this leaves 1 (close), 12 (run) and 17 (settings)
            ' reachable. subFkey_Function applies these flags.
            .Fkey(3) = True
            .Fkey(5) = False
            .Fkey(6) = False
            .Fkey(7) = False
            .Fkey(8) = False
            .Fkey(9) = False

            .Fkey(12) = True
            .Fkey(13) = True
            .Fkey(17) = True
            .subFkey_Function()

            'チェックボックス、ラジオボックスの初期化
            .gudtチェックボックス項目Data(1).mblnchkNm1_Chk = False
            ' Initial option state, set through the shared arrays. In check group 1 the second box
            ' is on and the first is off. Radio group 1 starts on its second choice, group 2 on
            ' its third and group 3 on its first. With the default XML these are the store-total
            ' box, the quantity basis, monthly and store order.
            .gudtチェックボックス項目Data(1).mblnchkNm2_Chk = True
            .gudtラジオボックス項目Data(1).mblnchkNm2_Chk = True
            .gudtラジオボックス項目Data(2).mblnchkNm3_Chk = True
            .gudtラジオボックス項目Data(3).mblnchkNm1_Chk = True

            ' Sets gint処理タイプ from the first command-line argument, which subXml_to_項目Data has
            ' already placed in gudtCommandData(1).
            subCommand_処理()

            ' Both lookup tables are filled once here and are not cleared by later runs.
            ' FncEOSCD_Get and FncBUNRI_Get read them while products are collected.
            SubEosTable_Get()                                                   'ＥＯＳコードテーブル取得
            SubBUMON_SUBTable_Get()                                             '部門名称サブテーブル取得

            ' Blocks until the dialog closes. The Close that follows then raises FormClosed for
            ' this form.
            .ShowDialog()

            Close()

        End With
    End Sub

    ''' <summary>
    ''' An empty first argument gives type 0. Otherwise Val reads the leading digits, so "3" gives 3
    ''' and text without a leading number gives 0.
    ''' </summary>
    Private Sub subCommand_処理()

        If gudtCommandData(1).mstrConnand = "" Then
            gint処理タイプ = 0
        Else
            gint処理タイプ = Val(gudtCommandData(1).mstrConnand)
        End If

    End Sub

#End Region

#Region "サブルーチン"

    ''' <summary>
    ''' Copies the company's EOS code index into gdtbEos_Sub, keyed by store and product; the source
    ''' column JAN becomes the SYOHN key. When fncSQL_DataTable_Index_Get fails, nothing is loaded
    ''' and FncEOSCD_Get then returns 0 for every product.
    ''' </summary>
    Private Sub SubEosTable_Get()

        Dim dtb As New DataTable
        Dim intGyo1 As Integer
        Dim intTENPO As Integer
        Dim intSIIRE As Integer
        Dim lngSYOHN As Long
        Dim lngEOSCD As Long
        Dim Row As DataRow

        With gobjEoscd
            .mintKaisya = gintIni会社
            If Not .fncSQL_DataTable_Index_Get(dtb) Then
            Else
                With dtb
                    For intGyo1 = 0 To .Rows.Count - 1

                        ' A fresh two-part key array is built for each source row.
                        Dim aryCompKey(1) As Object
                        Row = dtb.Rows(intGyo1)
                        intTENPO = Row("TENPO")
                        lngSYOHN = Row("JAN")
                        intSIIRE = Row("SIIRE")
                        lngEOSCD = Row("EOSCD")

                        aryCompKey(0) = intTENPO
                        aryCompKey(1) = lngSYOHN
                        ' Find relies on the (TENPO, SYOHN) primary key defined in
                        ' SubEosTable_Set. When the same store and product appear twice, the first
                        ' row's supplier and EOS code are kept and later ones are ignored.
                        Row = gdtbEos_Sub.Rows.Find(aryCompKey)
                        If Row Is Nothing Then
                            Row = gdtbEos_Sub.NewRow
                            Row("TENPO") = intTENPO
                            Row("SYOHN") = lngSYOHN
                            Row("SIIRE") = intSIIRE
                            Row("EOSCD") = lngEOSCD
                            gdtbEos_Sub.Rows.Add(Row)
                        Else
                        End If
                    Next
                End With
            End If

        End With

    End Sub

    ''' <summary>
    ''' Fills gdtbBumon_Sub, whose BUMON key and GRUP column are read by FncBUNRI_Get.
    ''' </summary>
    Private Sub SubBUMON_SUBTable_Get()
        With gobjBumon
            .mintKaisya = gintIni会社
            .FncBUMON_DataTable_CdNameGroup_Get(gdtbBumon_Sub)
        End With
    End Sub

    ''' <summary>
    ''' Builds gdtbSyohn_Sub from the product pass. It holds the master attributes that
    ''' subMain_Insert copies into new gdtbMain rows. Only type 1 does any work. Each source row can
    ''' add a row under its own store and one under the total store 99999, depending on the two
    ''' checkbox flags set in fnc実行条件チェック.
    ''' </summary>
    Private Sub subdtbData_To_dtbSYOHN_Syori(ByVal intType As Integer)

        Dim intI As Integer
        Dim intGyo As Integer
        Dim intTENPO As Integer
        Dim lngSYOHN As Long

        Dim aryCompKey(1) As Object

        Dim Row As DataRow
        Dim Row_New As DataRow

        With gFrm集計明細
            intGyo = .gudtOutTable_1.Rows.Count

            Select Case intType
                Case 1

                    For intI = 0 To intGyo - 1

                        ' Source columns are mapped as they stand. TENPOJAN_KOSU gives both the
                        ' department and, through FncBUNRI_Get, the group. TENPOJAN_RITU gives the
                        ' supplier and TENPOJAN_COUNT the maker. The three price columns come from
                        ' TENPOJAN_DKEIN, TENPOJAN_URKEI and TENPOJAN_DKEI.
                        Row = .gudtOutTable_1.Rows(intI)
                        intTENPO = Row("GTENPO")
                        lngSYOHN = Row("GSYOHN")
                        aryCompKey(0) = intTENPO
                        aryCompKey(1) = lngSYOHN

                        ' Per-store rows are added only when the first store checkbox was checked.
                        ' The first source row seen for a store and product wins; later ones leave
                        ' the existing row unchanged.
                        If gblnItemTenpo = True Then
                            Row_New = gdtbSyohn_Sub.Rows.Find(aryCompKey)
                            If Row_New Is Nothing Then
                                Row_New = gdtbSyohn_Sub.NewRow
                                Row_New("TENPO") = intTENPO
                                Row_New("SYOHN") = lngSYOHN
                                Row_New("BUNRI") = FncBUNRI_Get(Row("TENPOJAN_KOSU"))
                                Row_New("BUMON") = CInt(Row("TENPOJAN_KOSU"))
                                Row_New("SIIRE") = CInt(Row("TENPOJAN_RITU"))
                                Row_New("MAKER") = CInt(Row("TENPOJAN_COUNT"))
                                Row_New("EOSCD") = FncEOSCD_Get(intTENPO, lngSYOHN)
                                Row_New("NAME") = CStr(Row("TENPOJAN_NAME"))
                                Row_New("TEIKA") = CDec(Row("TENPOJAN_DKEIN"))
                                Row_New("DKIN") = CDec(Row("TENPOJAN_URKEI"))
                                Row_New("UKIN") = CDec(Row("TENPOJAN_DKEI"))
                                gdtbSyohn_Sub.Rows.Add(Row_New)
                            Else
                            End If
                        End If

                        ' The store key is replaced by 99999, so every store's copy of a product
                        ' collapses into one total row. intTENPO is read again from the next
                        ' source row, so this change does not leak into the next iteration. The
                        ' EOS code is looked up with the original GTENPO: if product P is seen at
                        ' store 3 before store 5, the total row takes store 3's EOS code.
                        If gblnAllTenpo = True Then
                            intTENPO = 99999
                            aryCompKey(0) = intTENPO
                            aryCompKey(1) = lngSYOHN
                            Row_New = gdtbSyohn_Sub.Rows.Find(aryCompKey)
                            If Row_New Is Nothing Then
                                Row_New = gdtbSyohn_Sub.NewRow
                                Row_New("TENPO") = intTENPO
                                Row_New("SYOHN") = lngSYOHN
                                Row_New("BUNRI") = FncBUNRI_Get(Row("TENPOJAN_KOSU"))
                                Row_New("BUMON") = CInt(Row("TENPOJAN_KOSU"))
                                Row_New("SIIRE") = CInt(Row("TENPOJAN_RITU"))
                                Row_New("MAKER") = CInt(Row("TENPOJAN_COUNT"))
                                Row_New("EOSCD") = FncEOSCD_Get(Row("GTENPO"), lngSYOHN)
                                Row_New("NAME") = CStr(Row("TENPOJAN_NAME"))
                                Row_New("TEIKA") = CDec(Row("TENPOJAN_DKEIN"))
                                Row_New("DKIN") = CDec(Row("TENPOJAN_URKEI"))
                                Row_New("UKIN") = CDec(Row("TENPOJAN_DKEI"))

                                gdtbSyohn_Sub.Rows.Add(Row_New)
                            Else
                            End If
                        End If

                    Next

                Case 2

            End Select
        End With

    End Sub

    ''' <summary>
    ''' Returns the EOS code stored for the exact store and product pair, or 0 when gdtbEos_Sub has
    ''' no such row.
    ''' </summary>
    Private Function FncEOSCD_Get(ByVal intTENPO As Integer, ByVal lngSYOHN As Long) As Long
        FncEOSCD_Get = 0
        Dim aryCompKey(1) As Object
        aryCompKey(0) = intTENPO
        aryCompKey(1) = lngSYOHN
        Dim Row As DataRow = gdtbEos_Sub.Rows.Find(aryCompKey)
        If Row Is Nothing Then
            ' 検索対象が見つからなかった時の処理
        Else
            ' 検索対象が見つかった時の処理
            FncEOSCD_Get = Row("EOSCD")
        End If
    End Function

    ''' <summary>
    ''' Returns the GRUP value of a department from gdtbBumon_Sub, or 0 when the department is not
    ''' there. With Option Strict off, the caller's Object argument is converted to Integer at the
    ''' call.
    ''' </summary>
    Private Function FncBUNRI_Get(ByVal intBUMON As Integer) As Integer
        FncBUNRI_Get = 0
        Dim aryCompKey(0) As Object
        aryCompKey(0) = intBUMON
        Dim Row As DataRow = gdtbBumon_Sub.Rows.Find(aryCompKey)
        If Row Is Nothing Then
            ' 検索対象が見つからなかった時の処理
        Else
            ' 検索対象が見つかった時の処理
            FncBUNRI_Get = Row("GRUP")
        End If
    End Function

#Region "初期値ファイル関連"

    ''' <summary>
    ''' XMLファイルが存在すればデータをセットする
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub subXml_画面定義_Read()

        ' Reads the definition file when it exists and otherwise writes one with defaults; either
        ' way the strings are then converted into the global arrays.
        mstrXml画面定義_File = gstrAPL_PATH & mstr画面定義_File

        ' A missing file is replaced by the defaults, which are also written out, so the next
        ' start takes the deserialize branch.
        If File.Exists(mstrXml画面定義_File) Then
            Dim sr As New StreamReader(mstrXml画面定義_File, Shift_JIS)

            Try

                ' Both the deserialize and the conversion in subXml_to_項目Data sit inside the Try.
                ' A malformed file, or a definition string with too few fields or a non-numeric
                ' value where a number is expected, therefore falls into the Catch.
                mXml画面定義 = CType(serializer.Deserialize(sr), XmlData)
                sr.Close()

                'XMLデータをハードコピーし画面処理に利用できるようにする
                subXml_to_項目Data()

            Catch ex As Exception

                ' メッセージマスタより取得
                With gobjCommDB
                    ' Message 90/90 is shown when the message master has it. The reader is then
                    ' closed and this form is closed, which ends startup.
                    If .FncGET_MSG(90, 90) = True Then
                        MsgBox(.mstrMsg_1)
                    End If
                End With
                sr.Close()
                Close()
            End Try
        Else
            ' XMLが存在しない場合は初期値を設定する
            subXML_NoFile()

            'XMLデータをハードコピーし画面処理に利用できるようにする
            subXml_to_項目Data()

        End If
    End Sub

    ''' <summary>
    ''' XMLが存在しない場合は初期値を設定する
    ''' </summary>
    ''' <remarks>
    ''' Private Sub subXML_NoFile() 
    ''' 初期値はCEを行った画面からコピーすること。
    ''' </remarks>
    Private Sub subXML_NoFile()

        ' ここに初期設定値を記述する。
        ' CE_項目定義ファイル.xlsより抽出すること

        mXml画面定義.Xml名称 = "Dummy,Name           " & ChrW(12288) & "  ,Flag,Key,PosX,PosY,Inde,Tabs,Home,Order,Note,NoteContents          ,ToTxtFlag,InitFrom,     InitTo       ,NnsMaxByte,CopyFlag,Memo1                                                      ,Meno2             ,"
        mXml画面定義.Xmlタイトル = "Dummy,               ,0000,000,0000,0000,0000,0000,0999,00000,0000,                      ,000000000,0000000000000,0000000000000,0000000000,00000000,商品別データ問合せ                                    ,                  ,"

        ' ChrW(12288) is the full-width space.
        mXml画面定義.Xml店舗 = "Dummy,店舗コード*:       ,0001,001,0220,0100,0001,0001,0003,00001,0000,店舗                  ,000000001,0000000000000,0000000099999,0000000005,00000001,店舗を設定してください。" & ChrW(12288) & "０－９９９９９                   ,                  ,"
        mXml画面定義.Xml年月 = "Dummy,基準年月*:         ,0001,002,0220,0150,0002,0001,0900,00000,0002,年月                  ,000000001,0000000000000,0000000999999,0000000008,00000000,年月を設定してください。                                   ,                  ,"
        mXml画面定義.Xml日付 = "Dummy,基準日付*:         ,0001,003,0220,0180,0003,0001,0900,00000,0002,日付                  ,000000001,0000000000000,0000099999999,0000000007,00000000,日付を設定してください。                                   ,                  ,"
        ' The major-class record has flag 0000. sub集計明細_共通項目作成 adds the major-class filter only
        ' when this flag is exactly 1, so with the defaults that filter stays off.
        mXml画面定義.Xml大分類 = "Dummy,大分類*:         ,0000,004,0220,0232,0000,0000,0007,00000,0000,大分類                ,000000001,0000000000000,0000000009999,0000000004,00000001,大分類を設定してください。" & ChrW(12288) & "０－９９９９                   ,                  ,"
        ' The class record has flag 0001, so the class range entered in the dialog becomes a
        ' filter unless it spans 0 to 9999.
        mXml画面定義.Xml分類 = "Dummy,分類*:             ,0001,005,0220,0210,0004,0001,0006,00000,0000,分類                  ,000000001,0000000000000,0000000009999,0000000004,00000001,分類を設定してください。" & ChrW(12288) & "０－９９９９                     ,                  ,"
        ' Department, supplier and maker default to flag 0001, which uses the From/To fields. A
        ' flag of 10 or 11 in an edited file switches these items to the free-selection lists
        ' handled by the _範囲_To_集計 routines.
        mXml画面定義.Xml部門 = "Dummy,部門*:             ,0001,006,0220,0260,0005,0001,0005,00001,0000,部門                  ,000000001,0000000000000,0000000009999,0000000004,00000001,部門を設定してください。" & ChrW(12288) & "０－９９９９                     ,                  ,"
        mXml画面定義.Xml仕入先 = "Dummy,仕入先*:         ,0001,007,0220,0310,0006,0001,0008,00001,0000,仕入先                ,000000001,0000000000000,0000000999999,0000000006,00000001,仕入先を設定してください。" & ChrW(12288) & "０－９９９９９９               ,                  ,"
        mXml画面定義.Xmlメーカー = "Dummy,メーカー*:     ,0001,008,0220,0360,0007,0001,0009,00001,0000,メーカー              ,000000001,0000000000000,0000999999999,0000000009,00000001,メーカーを設定してください。" & ChrW(12288) & "０－９９９９９９９９９       ,                  ,"
        ' The product range defaults to 1 through 9999999999999 with a 13-byte limit. A From of 0
        ' with a To of 9999999999999 or more is treated as no product filter.
        mXml画面定義.Xml商品 = "Dummy,商品*:             ,0001,009,0220,0410,0008,0001,0101,00001,0000,商品" & ChrW(12288) & ChrW(12288) & "              ,000000001,0000000000001,9999999999999,0000000013,00000001,商品を設定してください。" & ChrW(12288) & "０－９９９９９９９９９           ,                  ,"
        mXml画面定義.Xml得意先 = "Dummy,得意先*:         ,0000,010,0220,0554,0000,0000,0022,00001,0000,得意先" & ChrW(12288) & "              ,000000001,0000000000000,9999999999999,0000000013,00000001,得意先を設定してください。" & ChrW(12288) & "０－９９９９９９９９９         ,                  ,"

        mXml画面定義.Xml担当者 = "Dummy,担当者*:   " & ChrW(12288) & "    ,0000,011,0220,0234,0000,0000,0014,00001,0000,担当者" & ChrW(12288) & ChrW(12288) & "            ,000000001,0000000000000,0000000099999,0000000005,00000001,担当者を設定してください。" & ChrW(12288) & "０－９９９９９９９９９         ,                  ,"
        ' The class record is item 12, but sub集計明細_共通項目作成 sends it to parameter slot 9.
        mXml画面定義.Xmlクラス = "Dummy,クラス*:   " & ChrW(12288) & "    ,0000,012,0220,0330,0000,0000,0023,00001,0000,クラス" & ChrW(12288) & ChrW(12288) & "            ,000000001,0000000000000,0000000009999,0000000004,00000001,クラスを設定してください。" & ChrW(12288) & "０－９９９９                   ,                  ,"

        mXml画面定義.Xml委託 = "Dummy,委託   :     " & ChrW(12288) & "    ,0000,013,0220,0554,0000,0000,0999,00001,0000,委託" & ChrW(12288) & ChrW(12288) & ChrW(12288) & "            ,000000001,0000000000000,0000000000009,0000000001,00000001,委託を設定してください。" & ChrW(12288) & "０－９  " & ChrW(12288) & ChrW(12288) & "               " & ChrW(12288) & ChrW(12288) & ChrW(12288) & ",                  ,"
        mXml画面定義.Xmlレポート = "Dummy,レポート :     ,0000,014,0220,0380,0000,0000,0999,00001,0000,レポート" & ChrW(12288) & "            ,000000001,0000000000000,0000000009999,0000000004,00000001,レポート番号を設定してください。" & ChrW(12288) & "０－９９９９  " & ChrW(12288) & ChrW(12288) & "       ,                  ,"
        mXml画面定義.Xmlレジ = "Dummy,レジ番号 :         ,0000,015,0220,0480,0000,0000,0999,00001,0000,レジ番号" & ChrW(12288) & "            ,000000001,0000000000000,0000000009999,0000000004,00000001,レジ番号を設定してください。" & ChrW(12288) & "０－９９９９  " & ChrW(12288) & ChrW(12288) & "      " & ChrW(12288) & ChrW(12288) & " ,                  ,"

        ' The part-number range is text, a blank up to a run of "z". This is why items 16, 25 and
        ' 26 are converted into the string InitFrom and InitTo fields rather than the Long ones.
        mXml画面定義.Xml品番 = "Dummy,品番*: " & ChrW(12288) & ChrW(12288) & ChrW(12288) & ChrW(12288) & "    ,0000,016,0220,0300,0000,0000,0030,00001,0000,品番番号" & ChrW(12288) & "            ,000000001, ,zzzzzzzzzzzzzzz,0000000015,00000000,品番を設定してください。" & ChrW(12288) & ChrW(12288) & ChrW(12288) & ChrW(12288) & ChrW(12288) & ChrW(12288) & ChrW(12288) & ChrW(12288) & ChrW(12288) & ChrW(12288) & ChrW(12288) & ChrW(12288) & "     " & ChrW(12288) & ChrW(12288) & "  ,                  ,"
        mXml画面定義.Xmlカラー = "Dummy,カラー*: " & ChrW(12288) & ChrW(12288) & "    ,0000,017,0220,0350,0000,0000,1308,00001,0000,カラー" & ChrW(12288) & ChrW(12288) & "            ,000000001,0000000000000,0000000009999,0000000004,00000001,カラー番号を設定してください。" & ChrW(12288) & ChrW(12288) & ChrW(12288) & ChrW(12288) & ChrW(12288) & ChrW(12288) & ChrW(12288) & ChrW(12288) & ChrW(12288) & ChrW(12288) & ChrW(12288) & ChrW(12288) & "     ,                  ,"
        mXml画面定義.Xmlサイズ = "Dummy,サイズ*: " & ChrW(12288) & ChrW(12288) & "    ,0000,018,0220,0400,0000,0000,1306,00001,0000,サイズ                ,000000001,0000000000000,0000000009999,0000000004,00000001,サイズ番号を設定してください。" & ChrW(12288) & ChrW(12288) & ChrW(12288) & ChrW(12288) & ChrW(12288) & ChrW(12288) & ChrW(12288) & ChrW(12288) & ChrW(12288) & ChrW(12288) & ChrW(12288) & ChrW(12288) & "     ,                  ,"
        mXml画面定義.Xml季節 = "Dummy,シーズン*: " & ChrW(12288) & ChrW(12288) & "    ,0000,019,0220,0340,0000,0000,1303,00001,0000,シーズン              ,000000001,0000000000000,0000000000009,0000000001,00000001,シーズン番号を設定してください。" & ChrW(12288) & ChrW(12288) & ChrW(12288) & ChrW(12288) & ChrW(12288) & ChrW(12288) & ChrW(12288) & ChrW(12288) & ChrW(12288) & ChrW(12288) & ChrW(12288) & ChrW(12288) & "   ,                  ,"
        mXml画面定義.Xml年月日 = "Dummy,  仕入期間*:     ,0000,020,0220,0308,0000,0000,0900,00001,0002,年月日                ,000000001,0000000000000,0000099999999,0000000008,00000000,仕入期間を設定してください。                                 ,                  ,"
        mXml画面定義.Xml年月日２ = "Dummy,年月日２*:     ,0000,021,0220,0436,0000,0000,0900,00000,0002,年月日                ,000000001,0000000000000,0000099999999,0000000008,00000000,年月日を設定してください。                                 ,                  ,"
        mXml画面定義.Xml年月日３ = "Dummy,年月日３*:     ,0000,022,0220,0486,0000,0000,0900,00000,0002,年月日                ,000000001,0000000000000,0000099999999,0000000008,00000000,年月日を設定してください。                                 ,                  ,"
        mXml画面定義.Xml年月日４ = "Dummy,年月日４*:     ,0000,023,0220,0536,0000,0000,0900,00000,0002,年月日                ,000000001,0000000000000,0000099999999,0000000008,00000000,年月日を設定してください。                                 ,                  ,"
        mXml画面定義.Xml年月日５ = "Dummy,年月日５*:     ,0000,024,0220,0536,0000,0000,0900,00000,0002,年月日                ,000000001,0000000000000,0000099999999,0000000008,00000000,年月日を設定してください。                                 ,                  ,"

        mXml画面定義.Xmlカラー名称 = "Dummy,カラー名称 : ,0000,025,0220,0350,0000,0000,0000,00000,0002,カラー名称            ,000000001, ,zzzzzzzzzzzzzzz,0000000015,00000000,カラー名称を設定してください。                                 ,                  ,"
        mXml画面定義.Xmlサイズ名称 = "Dummy,サイズ名称 : ,0000,026,0220,0400,0000,0000,0000,00000,0002,サイズ名称            ,000000001, ,zzzzzzzzzzzzzzz,0000000015,00000000,サイズ名称を設定してください。                                 ,                  ,"

        ' Checkbox record layout: field 1 is the group flag and field 2 the group caption, fields
        ' 3 to 6 give location and size, and fields 7 to 38 hold eight boxes of four fields each
        ' (flag, X, Y, caption).
        mXml画面定義.Xmlチェック1 = "Dummy,1,店舗単位    ,220,520,590,062,1,152,024,個別店舗,1,388,024,店舗合計,0,588,024,box3    ,0,788,024,box4    ,0,588,024,box5    ,0,588,024,box6            ,0,588,014,box7,0,588,014,box8,"
        mXml画面定義.Xmlチェック2 = "Dummy,0,０を印字する,220,500,590,062,1,152,024,数量０を印字する,0,388,024,店舗合計,0,588,024,box3    ,0,788,024,box4    ,0,588,024,box5    ,0,588,024,box6    ,0,588,014,box7,0,588,014,box8,"

        ' Radio records use the same layout as the checkbox records. The leading full-width space
        ' only lengthens field 0, which is ignored.
        mXml画面定義.Xmlラジオ1 = ChrW(12288) & "Dummy,1,問合せ種別" & ChrW(12288) & ",220,455,590,062,1,152,024,金額ベース,1,388,024,個数ベース,0,040,080,仕入数  ,0,040,105,仕入額  ,0,040,130,在庫数" & ChrW(12288) & ",0,040,155,在庫額" & ChrW(12288) & ",0,040,180,粗利益率,0,040,205,粗利益額,"
        mXml画面定義.Xmlラジオ2 = ChrW(12288) & "Dummy,1,期間指定    ,010,100,200,330,0,040,040,日 次   ,1,040,080,週      ,1,040,120,月" & ChrW(12288) & "次  ,1,040,160,４半期  ,1,040,200,年" & ChrW(12288) & "次  ,1,040,240,期間指定,0,588,014,box7,0,588,014,box8,"
        mXml画面定義.Xmlラジオ3 = ChrW(12288) & "Dummy,1,表示順序" & ChrW(12288) & ChrW(12288) & ",820,100,180,330,1,040,040,店舗" & ChrW(12288) & "  ,1,040,080,部門" & ChrW(12288) & ChrW(12288) & ",1,040,120,仕入先" & ChrW(12288) & ",1,040,160,ＥＯＳ  ,1,040,200,商品" & ChrW(12288) & ChrW(12288) & ",1,040,240,売上" & ChrW(12288) & ChrW(12288) & ",1,040,280,在庫" & ChrW(12288) & ChrW(12288) & ",0,040,205,粗利益額,"

        ' Report header records hold up to 30 names after field 0. The run of empty trailing
        ' fields keeps the split long enough for sub帳票ヘッダー項目定義変換処理, which reads fields 1 to 30
        ' without checking the length.
        mXml画面定義.Xml帳票ヘッダーA = "Dummy,店舗,店舗名称,商品,ＥＯＳ,商品名称,分類,部門,部門名称,仕入,仕入名称,ﾒｰｶｰ,ﾒｰｶｰ名称,定価,売価,原価,初期在庫,仕入,売上,売上(売価),粗利,移動,振替,ロス,現在庫,,,,,,,,,"
        mXml画面定義.Xml帳票ヘッダーB = "Dummy,定価:,売価:,原価:,店舗,店舗名称,初期在庫,仕入,売上,移動,振替,ロス,現在庫,対象日付:,,,,,,,,,,,,,,,,,,,"
        mXml画面定義.Xml帳票ヘッダーC = "Dummy,対象日付:,店舗:,商品:,定価:,売価:,原価:,分類:,部門:,仕入先:,メーカー:,店舗,店舗名称,初期在庫,仕入,売上,移動,振替,棚卸ロス,現在庫,,,,,,,,,,,,,"
        mXml画面定義.Xml帳票ヘッダーD = "Dummy,店舗,EOS,商品,商品名称,初期在庫,仕入,売上,売上売価,移動,振替,ロス,末在庫,粗利,分類,部門,仕入先,メーカー,定価,売単価,原単価,,,,,,,,,,,,,"

        ' An empty printer name leaves the header's printer slot untouched in Shown.
        mXml画面定義.Xmlプリンター = ""

        ' Overwrites rather than appends. The write goes to the same path that was just found
        ' missing, so the next start takes the file branch.
        Dim sw As New StreamWriter(mstrXml画面定義_File, False, Shift_JIS)
        serializer.Serialize(sw, mXml画面定義)
        sw.Close()

    End Sub

    ''' <summary>
    ''' XMLデータをハードコピーし画面処理に利用できるようにする
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub subXml_to_項目Data()
        ' Converts each definition string into the global arrays in a fixed order: items 0 to 26,
        ' check groups 1 and 2, radio groups 1 to 3, report headers 1 to 4, then the printer and
        ' the command line. Each item index is tied to one XmlData field, so an edited file cannot
        ' reorder items.
        Dim wwARY() As String

        gudt項目Data(0).mintHome = 14 'タイトル

        wwARY = Split(mXml画面定義.Xmlタイトル, ",")
        sub各項目定義変換処理(wwARY, 0)
        wwARY = Split(mXml画面定義.Xml店舗, ",")
        sub各項目定義変換処理(wwARY, 1)
        wwARY = Split(mXml画面定義.Xml年月, ",")
        sub各項目定義変換処理(wwARY, 2)
        wwARY = Split(mXml画面定義.Xml日付, ",")
        sub各項目定義変換処理(wwARY, 3)
        wwARY = Split(mXml画面定義.Xml大分類, ",")
        sub各項目定義変換処理(wwARY, 4)
        wwARY = Split(mXml画面定義.Xml分類, ",")
        sub各項目定義変換処理(wwARY, 5)
        wwARY = Split(mXml画面定義.Xml部門, ",")
        sub各項目定義変換処理(wwARY, 6)
        wwARY = Split(mXml画面定義.Xml仕入先, ",")
        sub各項目定義変換処理(wwARY, 7)
        wwARY = Split(mXml画面定義.Xmlメーカー, ",")
        sub各項目定義変換処理(wwARY, 8)
        wwARY = Split(mXml画面定義.Xml商品, ",")
        sub各項目定義変換処理(wwARY, 9)
        wwARY = Split(mXml画面定義.Xml得意先, ",")
        sub各項目定義変換処理(wwARY, 10)

        wwARY = Split(mXml画面定義.Xml担当者, ",")
        sub各項目定義変換処理(wwARY, 11)
        wwARY = Split(mXml画面定義.Xmlクラス, ",")
        sub各項目定義変換処理(wwARY, 12)

        wwARY = Split(mXml画面定義.Xml委託, ",")
        sub各項目定義変換処理(wwARY, 13)
        wwARY = Split(mXml画面定義.Xmlレポート, ",")
        sub各項目定義変換処理(wwARY, 14)
        wwARY = Split(mXml画面定義.Xmlレジ, ",")
        sub各項目定義変換処理(wwARY, 15)
        wwARY = Split(mXml画面定義.Xml品番, ",")
        sub各項目定義変換処理(wwARY, 16)
        wwARY = Split(mXml画面定義.Xmlカラー, ",")
        sub各項目定義変換処理(wwARY, 17)
        wwARY = Split(mXml画面定義.Xmlサイズ, ",")
        sub各項目定義変換処理(wwARY, 18)
        wwARY = Split(mXml画面定義.Xml季節, ",")
        sub各項目定義変換処理(wwARY, 19)

        wwARY = Split(mXml画面定義.Xml年月日, ",")
        sub各項目定義変換処理(wwARY, 20)
        wwARY = Split(mXml画面定義.Xml年月日２, ",")
        sub各項目定義変換処理(wwARY, 21)
        wwARY = Split(mXml画面定義.Xml年月日３, ",")
        sub各項目定義変換処理(wwARY, 22)
        wwARY = Split(mXml画面定義.Xml年月日４, ",")
        sub各項目定義変換処理(wwARY, 23)

        ' In Visual Basic, a String compared with Nothing is also equal when it is empty. Both an
        ' element missing from the file and an empty value therefore skip items 24 to 26 and leave
        ' their previous array contents.
        If mXml画面定義.Xml年月日５ = Nothing Then
        Else
            wwARY = Split(mXml画面定義.Xml年月日５, ",")
            sub各項目定義変換処理(wwARY, 24)
        End If

        If mXml画面定義.Xmlカラー名称 = Nothing Then
        Else
            wwARY = Split(mXml画面定義.Xmlカラー名称, ",")
            sub各項目定義変換処理(wwARY, 25)
        End If

        If mXml画面定義.Xmlサイズ名称 = Nothing Then
        Else
            wwARY = Split(mXml画面定義.Xmlサイズ名称, ",")
            sub各項目定義変換処理(wwARY, 26)
        End If

        wwARY = Split(mXml画面定義.Xmlチェック1, ",")
        subチェックボックス定義変換処理(wwARY, 1)
        wwARY = Split(mXml画面定義.Xmlチェック2, ",")
        subチェックボックス定義変換処理(wwARY, 2)

        wwARY = Split(mXml画面定義.Xmlラジオ1, ",")
        subラジオボックス定義変換処理(wwARY, 1)
        wwARY = Split(mXml画面定義.Xmlラジオ2, ",")
        subラジオボックス定義変換処理(wwARY, 2)
        wwARY = Split(mXml画面定義.Xmlラジオ3, ",")
        subラジオボックス定義変換処理(wwARY, 3)

        wwARY = Split(mXml画面定義.Xml帳票ヘッダーA, ",")
        sub帳票ヘッダー項目定義変換処理(wwARY, 1)
        wwARY = Split(mXml画面定義.Xml帳票ヘッダーB, ",")
        sub帳票ヘッダー項目定義変換処理(wwARY, 2)
        wwARY = Split(mXml画面定義.Xml帳票ヘッダーC, ",")
        sub帳票ヘッダー項目定義変換処理(wwARY, 3)
        wwARY = Split(mXml画面定義.Xml帳票ヘッダーD, ",")
        sub帳票ヘッダー項目定義変換処理(wwARY, 4)

        gstrPrinterNm = mXml画面定義.Xmlプリンター
        ' The command line is split last. An empty command gives one empty element, so slot 1
        ' becomes "" and subCommand_処理 later sets type 0.
        wwARY = Split(mstrCommand, ",")
        subＣｏｍｍａｎｄ項目定義変換処理(wwARY)

    End Sub

    ''' <summary>
    ''' チェック項目の定義を変換する
    ''' </summary>
    ''' <param name="strData"></param>
    ''' <param name="intI"></param>
    ''' <remarks></remarks>
    Private Sub subチェックボックス定義変換処理(ByVal strData() As String, ByVal intI As Integer)
        ' Maps one checkbox record into slot intI by position. With Option Strict off, "0062"
        ' becomes 62 and "1"/"0" become True/False by implicit conversion; only the captions are
        ' trimmed. A record with fewer than 39 fields throws, and the Try in subXml_画面定義_Read
        ' turns that into the load error.
        Dim ii As Integer = intI

        'チェックボックス名称
        gudtチェックボックス項目Data(ii).mintFlag = strData(1)
        gudtチェックボックス項目Data(ii).mstrGbxNm = strData(2)
        gudtチェックボックス項目Data(ii).mintLocationX = strData(3)
        gudtチェックボックス項目Data(ii).mintLocationY = strData(4)
        gudtチェックボックス項目Data(ii).mintSizeWidth = strData(5)
        gudtチェックボックス項目Data(ii).mintSizeHeight = strData(6)

        gudtチェックボックス項目Data(ii).mblnchkNm1Flag = strData(7)
        gudtチェックボックス項目Data(ii).mintchkNm1_X = strData(8)
        gudtチェックボックス項目Data(ii).mintchkNm1_Y = strData(9)
        gudtチェックボックス項目Data(ii).mstrchkNm1 = strData(10).Trim
        gudtチェックボックス項目Data(ii).mblnchkNm2Flag = strData(11)
        gudtチェックボックス項目Data(ii).mintchkNm2_X = strData(12)
        gudtチェックボックス項目Data(ii).mintchkNm2_Y = strData(13)
        gudtチェックボックス項目Data(ii).mstrchkNm2 = strData(14).Trim
        gudtチェックボックス項目Data(ii).mblnchkNm3Flag = strData(15)
        gudtチェックボックス項目Data(ii).mintchkNm3_X = strData(16)
        gudtチェックボックス項目Data(ii).mintchkNm3_Y = strData(17)
        gudtチェックボックス項目Data(ii).mstrchkNm3 = strData(18).Trim
        gudtチェックボックス項目Data(ii).mblnchkNm4Flag = strData(19)
        gudtチェックボックス項目Data(ii).mintchkNm4_X = strData(20)
        gudtチェックボックス項目Data(ii).mintchkNm4_Y = strData(21)
        gudtチェックボックス項目Data(ii).mstrchkNm4 = strData(22).Trim
        gudtチェックボックス項目Data(ii).mblnchkNm5Flag = strData(23)
        gudtチェックボックス項目Data(ii).mintchkNm5_X = strData(24)
        gudtチェックボックス項目Data(ii).mintchkNm5_Y = strData(25)
        gudtチェックボックス項目Data(ii).mstrchkNm5 = strData(26).Trim
        gudtチェックボックス項目Data(ii).mblnchkNm6Flag = strData(27)
        gudtチェックボックス項目Data(ii).mintchkNm6_X = strData(28)
        gudtチェックボックス項目Data(ii).mintchkNm6_Y = strData(29)
        gudtチェックボックス項目Data(ii).mstrchkNm6 = strData(30).Trim
        gudtチェックボックス項目Data(ii).mblnchkNm7Flag = strData(31)
        gudtチェックボックス項目Data(ii).mintchkNm7_X = strData(32)
        gudtチェックボックス項目Data(ii).mintchkNm7_Y = strData(33)
        gudtチェックボックス項目Data(ii).mstrchkNm7 = strData(34).Trim
        gudtチェックボックス項目Data(ii).mblnchkNm8Flag = strData(35)
        gudtチェックボックス項目Data(ii).mintchkNm8_X = strData(36)
        gudtチェックボックス項目Data(ii).mintchkNm8_Y = strData(37)
        gudtチェックボックス項目Data(ii).mstrchkNm8 = strData(38).Trim

    End Sub

    ''' <summary>
    ''' ラジオボックス項目の定義を変換する
    ''' </summary>
    ''' <param name="strData"></param>
    ''' <param name="intI"></param>
    ''' <remarks></remarks>
    Private Sub subラジオボックス定義変換処理(ByVal strData() As String, ByVal intI As Integer)
        ' Same field layout and conversions as the checkbox conversion, written into slot intI of
        ' gudtラジオボックス項目Data.
        Dim ii As Integer = intI

        'ラジオボックス名称
        gudtラジオボックス項目Data(ii).mintFlag = strData(1)
        gudtラジオボックス項目Data(ii).mstrGbxNm = strData(2)
        gudtラジオボックス項目Data(ii).mintLocationX = strData(3)
        gudtラジオボックス項目Data(ii).mintLocationY = strData(4)
        gudtラジオボックス項目Data(ii).mintSizeWidth = strData(5)
        gudtラジオボックス項目Data(ii).mintSizeHeight = strData(6)

        gudtラジオボックス項目Data(ii).mblnchkNm1Flag = strData(7)
        gudtラジオボックス項目Data(ii).mintchkNm1_X = strData(8)
        gudtラジオボックス項目Data(ii).mintchkNm1_Y = strData(9)
        gudtラジオボックス項目Data(ii).mstrchkNm1 = strData(10).Trim
        gudtラジオボックス項目Data(ii).mblnchkNm2Flag = strData(11)
        gudtラジオボックス項目Data(ii).mintchkNm2_X = strData(12)
        gudtラジオボックス項目Data(ii).mintchkNm2_Y = strData(13)
        gudtラジオボックス項目Data(ii).mstrchkNm2 = strData(14).Trim
        gudtラジオボックス項目Data(ii).mblnchkNm3Flag = strData(15)
        gudtラジオボックス項目Data(ii).mintchkNm3_X = strData(16)
        gudtラジオボックス項目Data(ii).mintchkNm3_Y = strData(17)
        gudtラジオボックス項目Data(ii).mstrchkNm3 = strData(18).Trim
        gudtラジオボックス項目Data(ii).mblnchkNm4Flag = strData(19)
        gudtラジオボックス項目Data(ii).mintchkNm4_X = strData(20)
        gudtラジオボックス項目Data(ii).mintchkNm4_Y = strData(21)
        gudtラジオボックス項目Data(ii).mstrchkNm4 = strData(22).Trim
        gudtラジオボックス項目Data(ii).mblnchkNm5Flag = strData(23)
        gudtラジオボックス項目Data(ii).mintchkNm5_X = strData(24)
        gudtラジオボックス項目Data(ii).mintchkNm5_Y = strData(25)
        gudtラジオボックス項目Data(ii).mstrchkNm5 = strData(26).Trim
        gudtラジオボックス項目Data(ii).mblnchkNm6Flag = strData(27)
        gudtラジオボックス項目Data(ii).mintchkNm6_X = strData(28)
        gudtラジオボックス項目Data(ii).mintchkNm6_Y = strData(29)
        gudtラジオボックス項目Data(ii).mstrchkNm6 = strData(30).Trim
        gudtラジオボックス項目Data(ii).mblnchkNm7Flag = strData(31)
        gudtラジオボックス項目Data(ii).mintchkNm7_X = strData(32)
        gudtラジオボックス項目Data(ii).mintchkNm7_Y = strData(33)
        gudtラジオボックス項目Data(ii).mstrchkNm7 = strData(34).Trim
        gudtラジオボックス項目Data(ii).mblnchkNm8Flag = strData(35)
        gudtラジオボックス項目Data(ii).mintchkNm8_X = strData(36)
        gudtラジオボックス項目Data(ii).mintchkNm8_Y = strData(37)
        gudtラジオボックス項目Data(ii).mstrchkNm8 = strData(38).Trim

    End Sub

    ''' <summary>
    ''' 項目の定義を変換する
    ''' </summary>
    ''' <param name="strData"></param>
    ''' <param name="intI"></param>
    ''' <remarks></remarks>
    Private Sub sub各項目定義変換処理(ByVal strData() As String, ByVal intI As Integer)
        ' Maps one item record into gudt項目Data(intI) by position. For the default store record,
        ' field 2 "0001" gives flag 1, field 13 "0000000000000" gives a from value of 0, field 14
        ' "0000000099999" gives a to value of 99999, and field 15 gives a limit of 5 bytes.
        Dim ii As Integer = intI

        '項目名称
        gudt項目Data(ii).mstrName = strData(1)
        gudt項目Data(ii).mintFlag = strData(2)
        gudt項目Data(ii).mintKey = strData(3)
        gudt項目Data(ii).mintPosX = strData(4)
        gudt項目Data(ii).mintPosY = strData(5)
        gudt項目Data(ii).mintIndex = strData(6)
        gudt項目Data(ii).mintTabStop = strData(7)
        gudt項目Data(ii).mintHome = strData(8)
        gudt項目Data(ii).mintOrder = strData(9)
        gudt項目Data(ii).mintNoteFlag = strData(10)
        gudt項目Data(ii).mstrNoteContents = strData(11)
        ' The to-field flag is read only when the item flag is 1. Otherwise it is set to Nothing,
        ' which becomes 0 for this numeric field, and the range code then uses the From value for
        ' both ends.
        If gudt項目Data(ii).mintFlag = 1 Then
            gudt項目Data(ii).mintToTxtFlag = strData(12)    '2010/05/10 文字項目のtotxt判別
        Else
            gudt項目Data(ii).mintToTxtFlag = Nothing
        End If

        ' Items 16, 25 and 26 carry text ranges and go to the string fields, with the upper bound
        ' trimmed. All other items are converted to Long, so "0000099999999" becomes 99999999.
        Select Case intI
            Case 16, 25, 26
                gudt項目Data(ii).mstrInitFrom = strData(13)
                gudt項目Data(ii).mstrInitTo = strData(14).Trim
            Case Else
                gudt項目Data(ii).mlngInitFrom = strData(13)
                gudt項目Data(ii).mlngInitTo = strData(14)
        End Select
        gudt項目Data(ii).mintNnsMaxByte = strData(15)
        gudt項目Data(ii).mintCopyFlag = strData(16)
        gudt項目Data(ii).mstrMemo1 = strData(17)
        gudt項目Data(ii).mstrMemo2 = strData(18)

    End Sub

    ''' <summary>
    ''' コマンドライン項目の定義を変換する（データソート順）
    ''' </summary>
    ''' <param name="strData"></param>
    ''' <remarks></remarks>
    Private Sub subＣｏｍｍａｎｄ項目定義変換処理(ByVal strData() As String)

        ' Copies up to the first five command-line parts into slots 1 to 5. Extra parts are
        ' ignored, and slots beyond the number of parts given keep whatever they held.
        Dim ii As Integer
        For ii = 0 To strData.GetUpperBound(0)
            Select Case ii
                Case 0
                    gudtCommandData(1).mstrConnand = strData(0)
                Case 1
                    gudtCommandData(2).mstrConnand = strData(1)
                Case 2
                    gudtCommandData(3).mstrConnand = strData(2)
                Case 3
                    gudtCommandData(4).mstrConnand = strData(3)
                Case 4
                    gudtCommandData(5).mstrConnand = strData(4)
            End Select
        Next

    End Sub

    ''' <summary>
    ''' Copies fields 1 to 30 of a report header record into slot intI without trimming, so the
    ''' empty trailing fields become empty names.
    ''' </summary>
    Private Sub sub帳票ヘッダー項目定義変換処理(ByVal strData() As String, ByVal intI As Integer)

        Dim ii As Integer = intI

        gudt帳票ヘッダー項目Data(ii).mstrHeaderNm1 = strData(1)
        gudt帳票ヘッダー項目Data(ii).mstrHeaderNm2 = strData(2)
        gudt帳票ヘッダー項目Data(ii).mstrHeaderNm3 = strData(3)
        gudt帳票ヘッダー項目Data(ii).mstrHeaderNm4 = strData(4)
        gudt帳票ヘッダー項目Data(ii).mstrHeaderNm5 = strData(5)
        gudt帳票ヘッダー項目Data(ii).mstrHeaderNm6 = strData(6)
        gudt帳票ヘッダー項目Data(ii).mstrHeaderNm7 = strData(7)
        gudt帳票ヘッダー項目Data(ii).mstrHeaderNm8 = strData(8)
        gudt帳票ヘッダー項目Data(ii).mstrHeaderNm9 = strData(9)
        gudt帳票ヘッダー項目Data(ii).mstrHeaderNm10 = strData(10)
        gudt帳票ヘッダー項目Data(ii).mstrHeaderNm11 = strData(11)
        gudt帳票ヘッダー項目Data(ii).mstrHeaderNm12 = strData(12)
        gudt帳票ヘッダー項目Data(ii).mstrHeaderNm13 = strData(13)
        gudt帳票ヘッダー項目Data(ii).mstrHeaderNm14 = strData(14)
        gudt帳票ヘッダー項目Data(ii).mstrHeaderNm15 = strData(15)
        gudt帳票ヘッダー項目Data(ii).mstrHeaderNm16 = strData(16)
        gudt帳票ヘッダー項目Data(ii).mstrHeaderNm17 = strData(17)
        gudt帳票ヘッダー項目Data(ii).mstrHeaderNm18 = strData(18)
        gudt帳票ヘッダー項目Data(ii).mstrHeaderNm19 = strData(19)
        gudt帳票ヘッダー項目Data(ii).mstrHeaderNm20 = strData(20)
        gudt帳票ヘッダー項目Data(ii).mstrHeaderNm21 = strData(21)
        gudt帳票ヘッダー項目Data(ii).mstrHeaderNm22 = strData(22)
        gudt帳票ヘッダー項目Data(ii).mstrHeaderNm23 = strData(23)
        gudt帳票ヘッダー項目Data(ii).mstrHeaderNm24 = strData(24)
        gudt帳票ヘッダー項目Data(ii).mstrHeaderNm25 = strData(25)
        gudt帳票ヘッダー項目Data(ii).mstrHeaderNm26 = strData(26)
        gudt帳票ヘッダー項目Data(ii).mstrHeaderNm27 = strData(27)
        gudt帳票ヘッダー項目Data(ii).mstrHeaderNm28 = strData(28)
        gudt帳票ヘッダー項目Data(ii).mstrHeaderNm29 = strData(29)
        gudt帳票ヘッダー項目Data(ii).mstrHeaderNm30 = strData(30)

    End Sub

#End Region

#End Region

#Region "帳票範囲プリント画面イベント処理"

    Public Sub gFrmプリント範囲_TxtIn(ByVal e As Integer)
        Select Case e
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Raised after the dialog is shown. It sets the header title again and puts focus on the store
    ''' From field.
    ''' </summary>
    Public Sub gFrmプリント範囲_ShownGo()
        With gFrmプリント範囲
            ' ***** ヘッダー部情報設定 ***** '
            .CntHP.mcntHP_NAME(0) = gHeaderTitle
            .CntHP.mcntHP_Disp()
            .txt店舗From.Focus()
        End With
    End Sub

    ''' <summary>
    ''' Chooses the first focus for a new entry. When the processing store is 99999 and item 1 has
    ''' flag 1, the store field is focused. When it is 99999 with any other flag, the year-month-day
    ''' field is focused and the dialog's Sub店舗自由選択 is called. With a fixed store, entry starts on
    ''' the date field.
    ''' </summary>
    Public Sub gFrmプリント範囲_Disp_New_Go()
        With gFrmプリント範囲

            If gintIni処理店舗 = 99999 Then

                If .gudt項目Data(1).mintFlag = 1 Then
                    .txt店舗From.Focus()
                Else
                    .txt年月日From.Focus()
                    .Sub店舗自由選択()
                End If
            Else
                .txt日付From.Focus()
            End If

        End With
    End Sub

    Public Sub gFrmプリント範囲_TxtChg(ByVal e As Integer)
        With gFrmプリント範囲
            Dim int_E As Integer = e
        End With

    End Sub

    ''' <summary>
    ''' Returns at once when the dialog reference has already been released. The cancel flag is
    ''' cleared at the end of every call, so setting it affects only the one lost-focus event that
    ''' follows.
    ''' </summary>
    Public Sub gFrmプリント範囲_Lost(ByVal e As Integer)

        If gFrmプリント範囲 Is Nothing Then Exit Sub

        With gFrmプリント範囲
            If .mblnChk_Cancel Then
            Else
                Dim int_E As Integer = e
            End If

            .mblnChk_Cancel = False
        End With

    End Sub

    Public Sub gFrmプリント範囲_Rbn1Chg(ByVal e As Integer)
        Select Case e
            Case 1
            Case 2
            Case 3
            Case 4
            Case 5
            Case Else
        End Select
    End Sub
    Public Sub gFrmプリント範囲_Rbn2Chg(ByVal e As Integer)
        Select Case e
            Case 1
            Case 2
            Case 3
            Case 4
            Case 5
            Case Else
        End Select
    End Sub
    Public Sub gFrmプリント範囲_Rbn3Chg(ByVal e As Integer)
        Select Case e
            Case 1
            Case 2
            Case 3
            Case 4
            Case 5
            Case Else
        End Select
    End Sub
    Public Sub gFrmプリント範囲_Chk1Chg(ByVal e As Integer)
        Select Case e
            Case 1
            Case 2
            Case 3
            Case 4
            Case 5
            Case Else
        End Select
    End Sub
    Public Sub gFrmプリント範囲_Chk2Chg(ByVal e As Integer)
        Select Case e
            Case 1
            Case 2
            Case 3
            Case 4
            Case 5
            Case Else
        End Select
    End Sub
    ''' <summary>
    ''' Remembers the last index, so a repeated Got for the same control does nothing.
    ''' </summary>
    Public Sub gFrmプリント範囲_Got(ByVal e As Integer)

        If mintBakGot_e = e Then
        Else
            mintBakGot_e = e

            With gFrmプリント範囲
                Dim int_E As Integer = e
            End With
        End If

    End Sub

    ''' <summary>
    ''' Feeds every row of the last aggregation result into gdtbMain, type 1 as opening stock and
    ''' type 2 as period data. Any other type does nothing.
    ''' </summary>
    Private Sub subdtbData_To_dtbMain_Syori(ByVal intType As Integer)

        Dim intI As Integer
        Dim intGyo As Integer

        With gFrm集計明細
            intGyo = .gudtOutTable_1.Rows.Count

            Select Case intType
                Case 1   '=====期首在庫

                    For intI = 0 To intGyo - 1
                        subRowData_Syori(1, .gudtOutTable_1.Rows(intI))
                    Next
                Case 2   '=====期間データ

                    For intI = 0 To intGyo - 1
                        subRowData_Syori(2, .gudtOutTable_1.Rows(intI))
                    Next
            End Select
        End With

    End Sub

    ''' <summary>
    ''' Applies one result row twice: once to its own store key and once to store 99999, the
    ''' all-store total. gItemData carries the key into subMain_Insert, so it must hold the right
    ''' store before each insert. Rows with product 0 or less are skipped. Example: rows for product
    ''' P at stores 3 and 5 with opening quantities 10 and 4 give (3,P)=10, (5,P)=4 and
    ''' (99999,P)=14.
    ''' </summary>
    Private Sub subRowData_Syori(ByVal intTYpe As Integer, ByVal dROW As DataRow)
        Dim aryCompKey(1) As Object

        gItemData.intTenpo = dROW("GTENPO")
        gItemData.lngSyohn = dROW("GSYOHN")

        If gItemData.lngSyohn > 0 Then
            aryCompKey(0) = gItemData.intTenpo
            aryCompKey(1) = gItemData.lngSyohn
            Dim Row As DataRow = gdtbMain.Rows.Find(aryCompKey)
            If Row Is Nothing Then
                subMain_Insert(intTYpe, dROW)
            Else
                subMain_Update(intTYpe, Row, dROW)
            End If

            ' Switching gItemData to 99999 before the second lookup is what makes subMain_Insert
            ' create the total row under that key.
            gItemData.intTenpo = 99999
            aryCompKey(0) = gItemData.intTenpo
            aryCompKey(1) = gItemData.lngSyohn
            Row = gdtbMain.Rows.Find(aryCompKey)
            If Row Is Nothing Then
                subMain_Insert(intTYpe, dROW)
            Else
                subMain_Update(intTYpe, Row, dROW)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Creates the gdtbMain row for the key held in gItemData. Master attributes come from
    ''' gdtbSyohn_Sub under the same key; when that row is missing, the column defaults of 0 and ""
    ''' stay. Total rows find their attributes because the product pass also stored rows under 99999
    ''' when the total checkbox was set.
    ''' </summary>
    Private Sub subMain_Insert(ByVal intType As Integer, ByVal drow As DataRow)

        Dim aryCompKey(1) As Object

        Dim Row_Main As DataRow = gdtbMain.NewRow
        Dim Row_Find As DataRow

        Row_Main("TENPO") = gItemData.intTenpo
        Row_Main("SYOHN") = gItemData.lngSyohn

        aryCompKey(0) = gItemData.intTenpo
        aryCompKey(1) = gItemData.lngSyohn
        Row_Find = gdtbSyohn_Sub.Rows.Find(aryCompKey)
        If Row_Find Is Nothing Then
        Else
            Row_Main("BUNRI") = CInt(Row_Find("BUNRI"))
            Row_Main("BUMON") = CInt(Row_Find("BUMON"))
            Row_Main("SIIRE") = CInt(Row_Find("SIIRE"))
            Row_Main("MAKER") = CInt(Row_Find("MAKER"))
            Row_Main("EOSCD") = CLng(Row_Find("EOSCD"))
            Row_Main("NAME") = CStr(Row_Find("NAME"))
            Row_Main("TEIKA") = CDec(Row_Find("TEIKA"))
            Row_Main("DKIN") = CDec(Row_Find("DKIN"))
            Row_Main("UKIN") = CDec(Row_Find("UKIN"))
        End If

        ' The amounts are accumulated before Rows.Add. NewRow has already filled each column with
        ' its default 0, so the CDec reads in subMain_Update see numbers instead of DBNull.
        subMain_Update(intType, Row_Main, drow)

        gdtbMain.Rows.Add(Row_Main)
    End Sub

    ''' <summary>
    ''' Adds the source row's amounts into the target row and then recomputes end stock from the
    ''' running totals, so the result is right however many source rows are merged. Type 1 adds
    ''' opening stock. Type 2 adds purchases, sales, the IDO and FURI out/in pairs, and loss. Any
    ''' other type only recomputes end stock.
    ''' </summary>
    Private Sub subMain_Update(ByVal intType As Integer, ByVal rowFind As DataRow, ByVal dRow As DataRow)

        Select Case intType
            Case Is = 1    ' 期首在庫
                rowFind("SZAIKO_K") = CDec(rowFind("SZAIKO_K")) + CDec(dRow("TOT1_KOSU"))
                rowFind("SZAIKO_D") = CDec(rowFind("SZAIKO_D")) + CDec(dRow("TOT1_DKEI"))
            Case Is = 2    ' 期間データ
                rowFind("SIIRE_K") = CDec(rowFind("SIIRE_K")) + CDec(dRow("SIRALL_KOSU"))
                rowFind("SIIRE_D") = CDec(rowFind("SIIRE_D")) + CDec(dRow("SIRALL_DKEI"))
                rowFind("URIAGE_K") = CDec(rowFind("URIAGE_K")) + CDec(dRow("URIALL_KOSU"))
                rowFind("URIAGE_D") = CDec(rowFind("URIAGE_D")) + CDec(dRow("URIALL_DKEI"))
                rowFind("URIAGE_U") = CDec(rowFind("URIAGE_U")) + CDec(dRow("URIALL_URKEI"))
                ' Out and in values are both added as they come, so any direction sign must
                ' already be in the source values.
                rowFind("IDO_K") = CDec(rowFind("IDO_K")) + CDec(dRow("IDO_O_KOSU")) + CDec(dRow("IDO_I_KOSU"))
                rowFind("IDO_D") = CDec(rowFind("IDO_D")) + CDec(dRow("IDO_O_DKEI")) + CDec(dRow("IDO_I_DKEI"))
                rowFind("FURI_K") = CDec(rowFind("FURI_K")) + CDec(dRow("FUR_O_KOSU")) + CDec(dRow("FUR_I_KOSU"))
                rowFind("FURI_D") = CDec(rowFind("FURI_D")) + CDec(dRow("FUR_O_DKEI")) + CDec(dRow("FUR_I_DKEI"))
                rowFind("ROSU_K") = CDec(rowFind("ROSU_K")) + CDec(dRow("ZAI_R_KOSU"))
                rowFind("ROSU_D") = CDec(rowFind("ROSU_D")) + CDec(dRow("ZAI_R_DKEI"))
        End Select
        ' End stock = opening + purchases − sales + IDO + FURI + loss; for example, 10 + 5 − 3 +
        ' (−2) + 0 + (−1) = 9. The amount column applies the same formula to the _D columns.
        rowFind("EZAIKO_K") = CDec(rowFind("SZAIKO_K")) + CDec(rowFind("SIIRE_K")) - CDec(rowFind("URIAGE_K")) + CDec(rowFind("IDO_K")) + CDec(rowFind("FURI_K")) + CDec(rowFind("ROSU_K"))
        rowFind("EZAIKO_D") = CDec(rowFind("SZAIKO_D")) + CDec(rowFind("SIIRE_D")) - CDec(rowFind("URIAGE_D")) + CDec(rowFind("IDO_D")) + CDec(rowFind("FURI_D")) + CDec(rowFind("ROSU_D"))

    End Sub

#Region "ユーザーメソッド"

    ''' <summary>
    ''' Defines the seven global table schemas once, from Load. Later runs clear rows, never
    ''' columns.
    ''' </summary>
    Private Sub SubdataTable_Set()

        subMainDataTable_Set()
        subSubKinTable_Set()
        subSubSuuTable_Set()
        subTenpokinTable_Set()

        subSyohnTable_Set()
        SubEosTable_Set()
        SubBumonTable_Set()

    End Sub

    ''' <summary>
    ''' gdtbMain is keyed on (TENPO, SYOHN), so Rows.Find takes a two-element key in that order.
    ''' Each column has a default so that a new row can be accumulated into before it is added. Rows
    ''' with store 99999 hold the all-store totals.
    ''' </summary>
    Private Sub subMainDataTable_Set()

        Dim pk(1) As DataColumn
        pk(0) = gdtbMain.Columns.Add("TENPO", System.Type.GetType("System.Int32"))
        pk(1) = gdtbMain.Columns.Add("SYOHN", System.Type.GetType("System.Int64"))
        gdtbMain.Columns("TENPO").DefaultValue = 0
        gdtbMain.Columns("SYOHN").DefaultValue = 0
        gdtbMain.PrimaryKey = pk

        gdtbMain.Columns.Add("BUNRI", System.Type.GetType("System.Int32"))
        gdtbMain.Columns("BUNRI").DefaultValue = 0
        gdtbMain.Columns.Add("BUMON", System.Type.GetType("System.Int32"))
        gdtbMain.Columns("BUMON").DefaultValue = 0
        gdtbMain.Columns.Add("SIIRE", System.Type.GetType("System.Int32"))
        gdtbMain.Columns("SIIRE").DefaultValue = 0
        gdtbMain.Columns.Add("MAKER", System.Type.GetType("System.Int32"))
        gdtbMain.Columns("MAKER").DefaultValue = 0
        gdtbMain.Columns.Add("EOSCD", System.Type.GetType("System.Int64"))
        gdtbMain.Columns("EOSCD").DefaultValue = 0
        gdtbMain.Columns.Add("NAME", System.Type.GetType("System.String"))
        gdtbMain.Columns("NAME").DefaultValue = ""
        gdtbMain.Columns.Add("TEIKA", System.Type.GetType("System.Decimal"))
        gdtbMain.Columns("TEIKA").DefaultValue = 0
        gdtbMain.Columns.Add("DKIN", System.Type.GetType("System.Decimal"))
        gdtbMain.Columns("DKIN").DefaultValue = 0
        gdtbMain.Columns.Add("UKIN", System.Type.GetType("System.Decimal"))
        gdtbMain.Columns("UKIN").DefaultValue = 0

        gdtbMain.Columns.Add("SZAIKO_K", System.Type.GetType("System.Decimal"))
        gdtbMain.Columns("SZAIKO_K").DefaultValue = 0
        gdtbMain.Columns.Add("SZAIKO_D", System.Type.GetType("System.Decimal"))
        gdtbMain.Columns("SZAIKO_D").DefaultValue = 0

        gdtbMain.Columns.Add("SIIRE_K", System.Type.GetType("System.Decimal"))
        gdtbMain.Columns("SIIRE_K").DefaultValue = 0
        gdtbMain.Columns.Add("SIIRE_D", System.Type.GetType("System.Decimal"))
        gdtbMain.Columns("SIIRE_D").DefaultValue = 0

        gdtbMain.Columns.Add("URIAGE_K", System.Type.GetType("System.Decimal"))
        gdtbMain.Columns("URIAGE_K").DefaultValue = 0
        gdtbMain.Columns.Add("URIAGE_D", System.Type.GetType("System.Decimal"))
        gdtbMain.Columns("URIAGE_D").DefaultValue = 0
        gdtbMain.Columns.Add("URIAGE_U", System.Type.GetType("System.Decimal"))
        gdtbMain.Columns("URIAGE_U").DefaultValue = 0

        gdtbMain.Columns.Add("IDO_K", System.Type.GetType("System.Decimal"))
        gdtbMain.Columns("IDO_K").DefaultValue = 0
        gdtbMain.Columns.Add("IDO_D", System.Type.GetType("System.Decimal"))
        gdtbMain.Columns("IDO_D").DefaultValue = 0

        gdtbMain.Columns.Add("FURI_K", System.Type.GetType("System.Decimal"))
        gdtbMain.Columns("FURI_K").DefaultValue = 0
        gdtbMain.Columns.Add("FURI_D", System.Type.GetType("System.Decimal"))
        gdtbMain.Columns("FURI_D").DefaultValue = 0

        gdtbMain.Columns.Add("ROSU_K", System.Type.GetType("System.Decimal"))
        gdtbMain.Columns("ROSU_K").DefaultValue = 0
        gdtbMain.Columns.Add("ROSU_D", System.Type.GetType("System.Decimal"))
        gdtbMain.Columns("ROSU_D").DefaultValue = 0

        gdtbMain.Columns.Add("EZAIKO_K", System.Type.GetType("System.Decimal"))
        gdtbMain.Columns("EZAIKO_K").DefaultValue = 0
        gdtbMain.Columns.Add("EZAIKO_D", System.Type.GetType("System.Decimal"))
        gdtbMain.Columns("EZAIKO_D").DefaultValue = 0


    End Sub

    ''' <summary>
    ''' Amount view for display. Sub表示データ作成_SUB fills it from the _D columns of gdtbMain plus
    ''' URIAGE_U, and SORI is URIAGE_U minus the URIAGE amount.
    ''' </summary>
    Private Sub subSubKinTable_Set()
        Dim pk(1) As DataColumn
        pk(0) = gdtbSub_Kin.Columns.Add("TENPO", System.Type.GetType("System.Int32"))
        pk(1) = gdtbSub_Kin.Columns.Add("SYOHN", System.Type.GetType("System.Int64"))
        gdtbSub_Kin.Columns("TENPO").DefaultValue = 0
        gdtbSub_Kin.Columns("SYOHN").DefaultValue = 0
        gdtbSub_Kin.PrimaryKey = pk

        gdtbSub_Kin.Columns.Add("EOSCD", System.Type.GetType("System.Int64"))
        gdtbSub_Kin.Columns("EOSCD").DefaultValue = 0
        gdtbSub_Kin.Columns.Add("NAME", System.Type.GetType("System.String"))
        gdtbSub_Kin.Columns("NAME").DefaultValue = ""
        gdtbSub_Kin.Columns.Add("SZAIKO", System.Type.GetType("System.Decimal"))
        gdtbSub_Kin.Columns("SZAIKO").DefaultValue = 0
        gdtbSub_Kin.Columns.Add("SIR", System.Type.GetType("System.Decimal"))
        gdtbSub_Kin.Columns("SIR").DefaultValue = 0
        gdtbSub_Kin.Columns.Add("URIAGE", System.Type.GetType("System.Decimal"))
        gdtbSub_Kin.Columns("URIAGE").DefaultValue = 0
        gdtbSub_Kin.Columns.Add("URIAGE_U", System.Type.GetType("System.Decimal"))
        gdtbSub_Kin.Columns("URIAGE_U").DefaultValue = 0
        gdtbSub_Kin.Columns.Add("IDO", System.Type.GetType("System.Decimal"))
        gdtbSub_Kin.Columns("IDO").DefaultValue = 0
        gdtbSub_Kin.Columns.Add("FURI", System.Type.GetType("System.Decimal"))
        gdtbSub_Kin.Columns("FURI").DefaultValue = 0
        gdtbSub_Kin.Columns.Add("ROSU", System.Type.GetType("System.Decimal"))
        gdtbSub_Kin.Columns("ROSU").DefaultValue = 0
        gdtbSub_Kin.Columns.Add("EZAIKO", System.Type.GetType("System.Decimal"))
        gdtbSub_Kin.Columns("EZAIKO").DefaultValue = 0

        gdtbSub_Kin.Columns.Add("BUNRI", System.Type.GetType("System.Int32"))
        gdtbSub_Kin.Columns("BUNRI").DefaultValue = 0
        gdtbSub_Kin.Columns.Add("BUMON", System.Type.GetType("System.Int32"))
        gdtbSub_Kin.Columns("BUMON").DefaultValue = 0
        gdtbSub_Kin.Columns.Add("SIIRE", System.Type.GetType("System.Int32"))
        gdtbSub_Kin.Columns("SIIRE").DefaultValue = 0
        gdtbSub_Kin.Columns.Add("MAKER", System.Type.GetType("System.Int32"))
        gdtbSub_Kin.Columns("MAKER").DefaultValue = 0
        gdtbSub_Kin.Columns.Add("TEIKA", System.Type.GetType("System.Decimal"))
        gdtbSub_Kin.Columns("TEIKA").DefaultValue = 0
        gdtbSub_Kin.Columns.Add("UKIN", System.Type.GetType("System.Decimal"))
        gdtbSub_Kin.Columns("UKIN").DefaultValue = 0
        gdtbSub_Kin.Columns.Add("DKIN", System.Type.GetType("System.Decimal"))
        gdtbSub_Kin.Columns("DKIN").DefaultValue = 0
        gdtbSub_Kin.Columns.Add("SORI", System.Type.GetType("System.Decimal"))
        gdtbSub_Kin.Columns("SORI").DefaultValue = 0


    End Sub

    ''' <summary>
    ''' Quantity view with the same key and attribute columns as gdtbSub_Kin, filled from the _K
    ''' columns of gdtbMain.
    ''' </summary>
    Private Sub subSubSuuTable_Set()
        Dim pk(1) As DataColumn
        pk(0) = gdtbSub_Suu.Columns.Add("TENPO", System.Type.GetType("System.Int32"))
        pk(1) = gdtbSub_Suu.Columns.Add("SYOHN", System.Type.GetType("System.Int64"))
        gdtbSub_Suu.Columns("TENPO").DefaultValue = 0
        gdtbSub_Suu.Columns("SYOHN").DefaultValue = 0
        gdtbSub_Suu.PrimaryKey = pk

        gdtbSub_Suu.Columns.Add("EOSCD", System.Type.GetType("System.Int64"))
        gdtbSub_Suu.Columns("EOSCD").DefaultValue = 0
        gdtbSub_Suu.Columns.Add("NAME", System.Type.GetType("System.String"))
        gdtbSub_Suu.Columns("NAME").DefaultValue = ""
        gdtbSub_Suu.Columns.Add("SZAIKO", System.Type.GetType("System.Decimal"))
        gdtbSub_Suu.Columns("SZAIKO").DefaultValue = 0
        gdtbSub_Suu.Columns.Add("SIR", System.Type.GetType("System.Decimal"))
        gdtbSub_Suu.Columns("SIR").DefaultValue = 0
        gdtbSub_Suu.Columns.Add("URIAGE", System.Type.GetType("System.Decimal"))
        gdtbSub_Suu.Columns("URIAGE").DefaultValue = 0
        gdtbSub_Suu.Columns.Add("IDO", System.Type.GetType("System.Decimal"))
        gdtbSub_Suu.Columns("IDO").DefaultValue = 0
        gdtbSub_Suu.Columns.Add("FURI", System.Type.GetType("System.Decimal"))
        gdtbSub_Suu.Columns("FURI").DefaultValue = 0
        gdtbSub_Suu.Columns.Add("ROSU", System.Type.GetType("System.Decimal"))
        gdtbSub_Suu.Columns("ROSU").DefaultValue = 0
        gdtbSub_Suu.Columns.Add("EZAIKO", System.Type.GetType("System.Decimal"))
        gdtbSub_Suu.Columns("EZAIKO").DefaultValue = 0

        gdtbSub_Suu.Columns.Add("BUNRI", System.Type.GetType("System.Int32"))
        gdtbSub_Suu.Columns("BUNRI").DefaultValue = 0
        gdtbSub_Suu.Columns.Add("BUMON", System.Type.GetType("System.Int32"))
        gdtbSub_Suu.Columns("BUMON").DefaultValue = 0
        gdtbSub_Suu.Columns.Add("SIIRE", System.Type.GetType("System.Int32"))
        gdtbSub_Suu.Columns("SIIRE").DefaultValue = 0
        gdtbSub_Suu.Columns.Add("MAKER", System.Type.GetType("System.Int32"))
        gdtbSub_Suu.Columns("MAKER").DefaultValue = 0
        gdtbSub_Suu.Columns.Add("TEIKA", System.Type.GetType("System.Decimal"))
        gdtbSub_Suu.Columns("TEIKA").DefaultValue = 0
        gdtbSub_Suu.Columns.Add("UKIN", System.Type.GetType("System.Decimal"))
        gdtbSub_Suu.Columns("UKIN").DefaultValue = 0
        gdtbSub_Suu.Columns.Add("DKIN", System.Type.GetType("System.Decimal"))
        gdtbSub_Suu.Columns("DKIN").DefaultValue = 0
        gdtbSub_Suu.Columns.Add("URIAGE_U", System.Type.GetType("System.Decimal"))
        gdtbSub_Suu.Columns("URIAGE_U").DefaultValue = 0
        gdtbSub_Suu.Columns.Add("SORI", System.Type.GetType("System.Decimal"))
        gdtbSub_Suu.Columns("SORI").DefaultValue = 0

    End Sub

    ''' <summary>
    ''' Keyed by store alone, with one amount column per movement kind. Fncデータ取得実行 clears it before
    ''' each run.
    ''' </summary>
    Private Sub subTenpokinTable_Set()

        Dim pk(0) As DataColumn
        pk(0) = gdtbTenpo_kin.Columns.Add("TENPO", System.Type.GetType("System.Int32"))
        gdtbTenpo_kin.Columns("TENPO").DefaultValue = 0
        gdtbTenpo_kin.PrimaryKey = pk

        gdtbTenpo_kin.Columns.Add("NAME", System.Type.GetType("System.String"))
        gdtbTenpo_kin.Columns("NAME").DefaultValue = ""
        gdtbTenpo_kin.Columns.Add("SZAIKO", System.Type.GetType("System.Decimal"))
        gdtbTenpo_kin.Columns("SZAIKO").DefaultValue = 0
        gdtbTenpo_kin.Columns.Add("SIIRE", System.Type.GetType("System.Decimal"))
        gdtbTenpo_kin.Columns("SIIRE").DefaultValue = 0
        gdtbTenpo_kin.Columns.Add("URIAGE", System.Type.GetType("System.Decimal"))
        gdtbTenpo_kin.Columns("URIAGE").DefaultValue = 0
        gdtbTenpo_kin.Columns.Add("IDO", System.Type.GetType("System.Decimal"))
        gdtbTenpo_kin.Columns("IDO").DefaultValue = 0
        gdtbTenpo_kin.Columns.Add("FURI", System.Type.GetType("System.Decimal"))
        gdtbTenpo_kin.Columns("FURI").DefaultValue = 0
        gdtbTenpo_kin.Columns.Add("ROSU", System.Type.GetType("System.Decimal"))
        gdtbTenpo_kin.Columns("ROSU").DefaultValue = 0
        gdtbTenpo_kin.Columns.Add("EZAIKO", System.Type.GetType("System.Decimal"))
        gdtbTenpo_kin.Columns("EZAIKO").DefaultValue = 0

    End Sub

    ''' <summary>
    ''' Product attribute cache keyed like gdtbMain. It is filled from the product pass and read by
    ''' subMain_Insert.
    ''' </summary>
    Private Sub subSyohnTable_Set()

        Dim pk(1) As DataColumn
        pk(0) = gdtbSyohn_Sub.Columns.Add("TENPO", System.Type.GetType("System.Int32"))
        pk(1) = gdtbSyohn_Sub.Columns.Add("SYOHN", System.Type.GetType("System.Int64"))
        gdtbSyohn_Sub.Columns("TENPO").DefaultValue = 0
        gdtbSyohn_Sub.Columns("SYOHN").DefaultValue = 0
        gdtbSyohn_Sub.PrimaryKey = pk

        gdtbSyohn_Sub.Columns.Add("BUNRI", System.Type.GetType("System.Int32"))
        gdtbSyohn_Sub.Columns("BUNRI").DefaultValue = 0
        gdtbSyohn_Sub.Columns.Add("BUMON", System.Type.GetType("System.Int32"))
        gdtbSyohn_Sub.Columns("BUMON").DefaultValue = 0
        gdtbSyohn_Sub.Columns.Add("SIIRE", System.Type.GetType("System.Int32"))
        gdtbSyohn_Sub.Columns("SIIRE").DefaultValue = 0
        gdtbSyohn_Sub.Columns.Add("MAKER", System.Type.GetType("System.Int32"))
        gdtbSyohn_Sub.Columns("MAKER").DefaultValue = 0
        gdtbSyohn_Sub.Columns.Add("EOSCD", System.Type.GetType("System.Int64"))
        gdtbSyohn_Sub.Columns("EOSCD").DefaultValue = 0
        gdtbSyohn_Sub.Columns.Add("NAME", System.Type.GetType("System.String"))
        gdtbSyohn_Sub.Columns("NAME").DefaultValue = ""
        gdtbSyohn_Sub.Columns.Add("TEIKA", System.Type.GetType("System.Decimal"))
        gdtbSyohn_Sub.Columns("TEIKA").DefaultValue = 0
        gdtbSyohn_Sub.Columns.Add("DKIN", System.Type.GetType("System.Decimal"))
        gdtbSyohn_Sub.Columns("DKIN").DefaultValue = 0
        gdtbSyohn_Sub.Columns.Add("UKIN", System.Type.GetType("System.Decimal"))
        gdtbSyohn_Sub.Columns("UKIN").DefaultValue = 0

    End Sub

    ''' <summary>
    ''' EOS code lookup keyed by store and product, filled once in Shown.
    ''' </summary>
    Private Sub SubEosTable_Set()

        Dim pk(1) As DataColumn
        pk(0) = gdtbEos_Sub.Columns.Add("TENPO", System.Type.GetType("System.Int32"))
        pk(1) = gdtbEos_Sub.Columns.Add("SYOHN", System.Type.GetType("System.Int64"))
        gdtbEos_Sub.Columns("TENPO").DefaultValue = 0
        gdtbEos_Sub.Columns("SYOHN").DefaultValue = 0
        gdtbEos_Sub.PrimaryKey = pk

        gdtbEos_Sub.Columns.Add("SIIRE", System.Type.GetType("System.Int32"))
        gdtbEos_Sub.Columns("SIIRE").DefaultValue = 0
        gdtbEos_Sub.Columns.Add("EOSCD", System.Type.GetType("System.Int64"))
        gdtbEos_Sub.Columns("EOSCD").DefaultValue = 0

    End Sub


    ''' <summary>
    ''' Department lookup keyed by department alone, which is why FncBUNRI_Get passes a one-element
    ''' key.
    ''' </summary>
    Private Sub SubBumonTable_Set()

        Dim pk(0) As DataColumn
        pk(0) = gdtbBumon_Sub.Columns.Add("BUMON", System.Type.GetType("System.Int32"))
        gdtbBumon_Sub.Columns("BUMON").DefaultValue = 0
        gdtbBumon_Sub.PrimaryKey = pk

        gdtbBumon_Sub.Columns.Add("NAME", System.Type.GetType("System.String"))
        gdtbBumon_Sub.Columns("NAME").DefaultValue = ""
        gdtbBumon_Sub.Columns.Add("GRUP", System.Type.GetType("System.Int32"))
        gdtbBumon_Sub.Columns("GRUP").DefaultValue = 0

    End Sub


    ''' <summary>
    ''' Runs the F12 pipeline: clear the tables, collect products, add opening stock, add period
    ''' data, sort, build the display tables and count. Each step runs only when the previous steps
    ''' succeeded. A cancel in any aggregation dialog returns False and skips the remaining steps.
    ''' </summary>
    Private Function Fncデータ取得実行() As Boolean
        ' Default order, kept when the order option is 0 or 8.
        Dim strSortParam As String = "TENPO , SYOHN "
        Dim strGroupParam As String = " TENPO "

        Dim dtb画面 As DataTable
        Dim dtv画面 As DataView
        Dim drv画面 As DataRowView
        Fncデータ取得実行 = True

        ' The progress bar runs in six steps. Message 37 is shown in the footer while the fetch
        ' runs and is cleared once counting finishes.
        With gFrmプリント範囲
            ' プログレスバー初期化
            .CntFP.mcntFPintPbar(0) = 6 : .CntFP.mcntFPintPbar(1) = 0 : .CntFP.cntsubFP_Disp(6)
            With gobjCommDB
                If .FncGET_MSG(37, 37) = True Then
                    gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                End If
            End With
            gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

            ' コントロールの強制更新
            .CntFP.Refresh()

            ' The sort order follows the third radio group. For the sales and stock orders, the
            ' first radio group decides which column comes first: type 1 sorts by amount then
            ' quantity, anything else by quantity then amount, both descending.
            Select Case gintRbn3_Type
                Case 1 '店舗
                    strSortParam = "TENPO , SIIRE , EOSCD , SYOHN "
                Case 2 '部門
                    strSortParam = "BUMON , TENPO , EOSCD , SYOHN "
                Case 3 '仕入先
                    strSortParam = "SIIRE , TENPO , BUMON , SYOHN "
                Case 4 'ＥＯＳ
                    strSortParam = "EOSCD  , TENPO , BUMON , SYOHN "
                Case 5 '商品
                    strSortParam = "SYOHN , TENPO  "
                Case 6 '売上
                    If gintRbn1_Type = 1 Then
                        strSortParam = " URIAGE_U desc , URIAGE_K desc , TENPO , SYOHN "
                    Else
                        strSortParam = " URIAGE_K desc , URIAGE_U desc, TENPO , SYOHN "
                    End If
                Case 7 '在庫
                    If gintRbn1_Type = 1 Then
                        strSortParam = " EZAIKO_D desc , EZAIKO_K desc , TENPO , SYOHN "
                    Else
                        strSortParam = " EZAIKO_K desc , EZAIKO_D desc , TENPO , SYOHN "
                    End If
                Case 8

            End Select

            ' gobj日付管理 gets the week start, the 期首 and 締日 values from the system record, and a
            ' base date taken from the date field with slashes removed, so "yyyy/mm/dd" text
            ' becomes yyyymmdd digits. Its two range methods fill the week, month, quarter and
            ' year bounds used below.
            gobj日付管理.mint週開始 = gintIni週開始曜日
            gobj日付管理.mint期首 = gint期首
            gobj日付管理.mint締日 = gint締日
            gobj日付管理.mintStartDate = Replace(.txt日付From.Text, "/", "")
            gobj日付管理.mintEndDate = Replace(.txt日付From.Text, "/", "")
            gobj日付管理.Fnc日付範囲取得()
            gobj日付管理.Fnc年月範囲取得()
            ' Daily uses the date field for both ends, and a custom period uses the From and To
            ' fields. The other kinds take the bounds computed above. If no period choice was
            ' made, the previous run's bounds stay.
            Select Case gintRbn2_Type
                Case 1  ' 日次
                    glngDate_S = Replace(gFrmプリント範囲.txt日付From.Text, "/", "")
                    glngDate_E = Replace(gFrmプリント範囲.txt日付From.Text, "/", "")
                Case 2  ' 週次
                    glngDate_S = gobj日付管理.mintStart週日付
                    glngDate_E = gobj日付管理.mintEnd週日付
                Case 3   '月次
                    glngDate_S = gobj日付管理.mintStart月日付
                    glngDate_E = gobj日付管理.mintEnd月日付
                Case 4   '４半期
                    glngDate_S = gobj日付管理.mintStart４半日付
                    glngDate_E = gobj日付管理.mintEnd４半日付
                Case 5   '年次
                    glngDate_S = gobj日付管理.mintStart年日付
                    glngDate_E = gobj日付管理.mintEnd年日付
                Case 6   '期間指定
                    glngDate_S = Replace(gFrmプリント範囲.txt日付From.Text, "/", "")
                    glngDate_E = Replace(gFrmプリント範囲.txt日付To.Text, "/", "")
            End Select

            ' The working tables are emptied for each run. gdtbEos_Sub and gdtbBumon_Sub are kept
            ' because they were loaded once in Shown.
            gdtbMain.Clear()
            gdtbSub_Kin.Clear()
            gdtbSub_Suu.Clear()
            gdtbTenpo_kin.Clear()
            gdtbSyohn_Sub.Clear()


            If Fncデータ取得実行 = True Then
                ' プログレスバー ▲1
                .CntFP.mcntFPintPbar(1) = 1 : .CntFP.cntsubFP_Disp(6)
                .CntFP.Refresh()
                ' The product pass must come first because subMain_Insert copies attributes from
                ' the gdtbSyohn_Sub it fills.
                Fncデータ取得実行 = Fnc対象商品取得()
            End If

            If Fncデータ取得実行 = True Then
                ' プログレスバー ▲2
                .CntFP.mcntFPintPbar(1) = 2 : .CntFP.cntsubFP_Disp(6)
                .CntFP.Refresh()
                ' Opening stock and period data both go through subMain_Update, which recomputes
                ' end stock from running totals, so their order does not change the result.
                Fncデータ取得実行 = Fnc初期在庫取得()
            End If

            If Fncデータ取得実行 = True Then
                ' プログレスバー ▲3
                .CntFP.mcntFPintPbar(1) = 3 : .CntFP.cntsubFP_Disp(6)
                .CntFP.Refresh()
                Fncデータ取得実行 = Fnc期間データ取得()
            End If


            If Fncデータ取得実行 = True Then
                ' プログレスバー ▲4
                .CntFP.mcntFPintPbar(1) = 4 : .CntFP.cntsubFP_Disp(6)

                ' Sorting goes through the default view into a clone, which keeps the column
                ' defaults and the primary key; the clone then replaces gdtbMain. Any other
                ' reference still held to the old table sees it empty after the Clear.
                dtv画面 = gdtbMain.DefaultView
                dtb画面 = gdtbMain.Clone

                'SORTの実行
                dtv画面.Sort = strSortParam
                For Each drv画面 In dtv画面
                    dtb画面.ImportRow(drv画面.Row)
                Next

                gdtbMain.Clear()

                gdtbMain = dtb画面

            End If

            If Fncデータ取得実行 = True Then
                ' プログレスバー ▲5
                .CntFP.mcntFPintPbar(1) = 5 : .CntFP.cntsubFP_Disp(6)
                .CntFP.Refresh()
                ' Rebuilds the amount and quantity tables from the sorted gdtbMain, so their rows
                ' follow the chosen order.
                Sub表示データ作成()
            End If

            If Fncデータ取得実行 = True Then
                ' 件数カウント
                .CntFP.mcntFPintPbar(1) = 6 : .CntFP.cntsubFP_Disp(6)
                ' The counter is replaced by the sorted row count, which includes per-store and
                ' total rows alike. A count of zero shows message 15 and returns focus to the
                ' store field when it is enabled, otherwise to the date field.
                mdecRec_Cnt = gdtbMain.Rows.Count
                .CntFP.mcntFPstrMsg = ""
                .CntFP.cntsubFP_Disp(5)
                If mdecRec_Cnt = 0 Then
                    With gobjCommDB
                        If .FncGET_MSG(15, 15) = True Then
                            MsgBox(.mstrMsg_1)
                        End If
                    End With
                    If .txt店舗From.Enabled Then
                        .txt店舗From.Focus()
                    Else
                        .txt日付From.Focus()
                    End If
                    .CntFP.mcntFPintPbar(1) = 0 : .CntFP.cntsubFP_Disp(6)
                End If
                .CntFP.mcntFPintPbar(1) = 0 : .CntFP.cntsubFP_Disp(6)
                .CntFP.mcntFPstrMsg = ""
                .CntFP.cntsubFP_Disp(5)
            End If

        End With

        Return Fncデータ取得実行

    End Function

    ' 表示用作成(Sub)
    ' 概要　：　表示用作成
    Private Sub Sub表示データ作成()
        ' Copies the sorted gdtbMain rows into the display tables, filtered by the checkboxes:
        ' stores 1 to 99998 when per-store rows are wanted, store 99999 when totals are wanted.
        ' With both boxes checked, a product appears once per store and once as the total; with
        ' neither, the tables stay empty.
        Dim intI As Integer
        Dim ROW As DataRow

        gdtbSub_Kin.Clear()
        gdtbSub_Suu.Clear()

        For intI = 0 To gdtbMain.Rows.Count - 1
            ROW = gdtbMain.Rows(intI)

            If gblnItemTenpo = True Then
                If CInt(ROW("TENPO")) > 0 And CInt(ROW("TENPO")) < 99999 Then    '1～99998が個別店舗
                    Sub表示データ作成_SUB(ROW)
                End If
            End If

            If gblnAllTenpo = True Then
                If CInt(ROW("TENPO")) = 99999 Then        ' 99999が全店舗合計
                    Sub表示データ作成_SUB(ROW)
                End If
            End If

        Next

    End Sub

    ' 表示用作成ユーザー定義(Sub)
    ' 概要　：　表示用作成ユーザー定義
    Private Sub Sub表示データ作成_SUB(ByVal ROW As DataRow)
        ' Adds one row to each display table unless the key already exists there. The amount table
        ' takes the _D columns plus URIAGE_U, and SORI is URIAGE_U minus URIAGE_D, so 1500 against
        ' 1000 gives 500. The quantity table takes the _K columns.
        Dim aryCompKey(1) As Object

        aryCompKey(0) = CInt(ROW("TENPO"))
        aryCompKey(1) = CLng(ROW("SYOHN"))

        Dim Row_kin As DataRow = gdtbSub_Kin.Rows.Find(aryCompKey)
        If Row_kin Is Nothing Then
            Row_kin = gdtbSub_Kin.NewRow
            Row_kin("TENPO") = CInt(ROW("TENPO"))
            Row_kin("SYOHN") = CLng(ROW("SYOHN"))
            Row_kin("BUNRI") = CInt(ROW("BUNRI"))
            Row_kin("BUMON") = CInt(ROW("BUMON"))
            Row_kin("SIIRE") = CInt(ROW("SIIRE"))
            Row_kin("MAKER") = CInt(ROW("MAKER"))
            Row_kin("EOSCD") = CLng(ROW("EOSCD"))
            Row_kin("NAME") = CStr(ROW("NAME"))

            Row_kin("TEIKA") = CDec(ROW("TEIKA"))
            Row_kin("DKIN") = CDec(ROW("DKIN"))
            Row_kin("UKIN") = CDec(ROW("UKIN"))

            Row_kin("SZAIKO") = CDec(ROW("SZAIKO_D"))
            Row_kin("SIR") = CDec(ROW("SIIRE_D"))
            Row_kin("URIAGE") = CDec(ROW("URIAGE_D"))
            Row_kin("URIAGE_U") = CDec(ROW("URIAGE_U"))
            Row_kin("IDO") = CDec(ROW("IDO_D"))
            Row_kin("FURI") = CDec(ROW("FURI_D"))
            Row_kin("ROSU") = CDec(ROW("ROSU_D"))
            Row_kin("EZAIKO") = CDec(ROW("EZAIKO_D"))
            Row_kin("SORI") = CDec(ROW("URIAGE_U")) - CDec(ROW("URIAGE_D"))
            gdtbSub_Kin.Rows.Add(Row_kin)
        Else
        End If

        Dim Row_Suu As DataRow = gdtbSub_Suu.Rows.Find(aryCompKey)
        If Row_Suu Is Nothing Then
            Row_Suu = gdtbSub_Suu.NewRow
            Row_Suu("TENPO") = CInt(ROW("TENPO"))
            Row_Suu("SYOHN") = CLng(ROW("SYOHN"))
            Row_Suu("BUNRI") = CInt(ROW("BUNRI"))
            Row_Suu("BUMON") = CInt(ROW("BUMON"))
            Row_Suu("SIIRE") = CInt(ROW("SIIRE"))
            Row_Suu("MAKER") = CInt(ROW("MAKER"))
            Row_Suu("EOSCD") = CLng(ROW("EOSCD"))
            Row_Suu("NAME") = CStr(ROW("NAME"))

            Row_Suu("TEIKA") = CDec(ROW("TEIKA"))
            Row_Suu("DKIN") = CDec(ROW("DKIN"))
            Row_Suu("UKIN") = CDec(ROW("UKIN"))

            Row_Suu("SZAIKO") = CDec(ROW("SZAIKO_K"))
            Row_Suu("SIR") = CDec(ROW("SIIRE_K"))
            Row_Suu("URIAGE") = CDec(ROW("URIAGE_K"))
            Row_Suu("IDO") = CDec(ROW("IDO_K"))
            Row_Suu("FURI") = CDec(ROW("FURI_K"))
            Row_Suu("ROSU") = CDec(ROW("ROSU_K"))
            Row_Suu("EZAIKO") = CDec(ROW("EZAIKO_K"))
            gdtbSub_Suu.Rows.Add(Row_Suu)
        Else
        End If

    End Sub

    ''' <summary>
    ''' First pass. The common filters are rebuilt, grouping and the requested columns are set on
    ''' gFrm集計明細, and its modal dialog is run. The rows it leaves in gudtOutTable_1 become
    ''' gdtbSyohn_Sub entries. A cancelled dialog returns False. The slot numbers belong to gFrm集計明細
    ''' and are passed as they stand.
    ''' </summary>
    Public Function Fnc対象商品取得() As Boolean
        Fnc対象商品取得 = True

        ' 共通項目作成
        Call sub集計明細_共通項目作成()

        With gFrm集計明細
            .gPara基本(3).intGroup = 0
            .gPara基本(10).intGroup = 1

            .gPara取得(68).blnGetFlag = True

            .gPara明細(1).blnGetFlag = True
            .gPara明細(2).blnGetFlag = True
            .gPara明細(4).blnGetFlag = True
            .gPara明細(8).blnGetFlag = True
            .gPara明細(9).blnGetFlag = True
            .gPara明細(18).blnGetFlag = True
            .gPara明細(20).blnGetFlag = True

            .ShowDialog()

            If .gblnCancel = False Then
                ' The counter grows by this pass's result size, but Fncデータ取得実行 later overwrites it
                ' with the final row count.
                mdecRec_Cnt = mdecRec_Cnt + .gudtOutTable_1.Rows.Count
                subdtbData_To_dtbSYOHN_Syori(1)
            Else
                Return False
            End If
        End With
    End Function

    ' 初期在庫取得(Function)
    ' 概要　：　初期在庫を取得する
    Public Function Fnc初期在庫取得() As Boolean
        ' Opening-stock pass. Date slot 1 gets the range start for both ends with its where flag
        ' off. Slots 1 and 7 to 12 are requested, with Total41 factors of 1, or −1 for slots 11
        ' and 12. The result rows are added into the opening-stock columns of gdtbMain.
        Fnc初期在庫取得 = True

        ' 共通項目作成
        Call sub集計明細_共通項目作成()

        With gFrm集計明細
            .gPara基本(3).intGroup = 0
            .gPara基本(10).intGroup = 1

            .gPara基本(1).blnWhereFlag = False
            .gPara基本(1).lngFrom = glngDate_S
            .gPara基本(1).lngTo = glngDate_S


            .gPara取得(41).blnGetFlag = True

            .gPara取得(1).blnGetFlag = True
            .gPara取得(1).intTotal41 = 1
            .gPara取得(7).blnGetFlag = True
            .gPara取得(7).intTotal41 = 1
            .gPara取得(8).blnGetFlag = True
            .gPara取得(8).intTotal41 = 1

            .gPara取得(9).blnGetFlag = True
            .gPara取得(9).intTotal41 = 1
            .gPara取得(10).blnGetFlag = True
            .gPara取得(10).intTotal41 = 1
            .gPara取得(11).blnGetFlag = True
            .gPara取得(11).intTotal41 = -1
            .gPara取得(12).blnGetFlag = True
            .gPara取得(12).intTotal41 = -1

            .gPara明細(1).blnGetFlag = True
            .gPara明細(2).blnGetFlag = True
            .gPara明細(3).blnGetFlag = True


            .ShowDialog()

            If .gblnCancel = False Then
                mdecRec_Cnt = mdecRec_Cnt + .gudtOutTable_1.Rows.Count
                subdtbData_To_dtbMain_Syori(1)
            Else
                Return False
            End If
        End With
    End Function

    ' 期間データ取得(Function)
    ' 概要　：　期間データ取得
    Public Function Fnc期間データ取得() As Boolean
        ' Period pass. Date slot 1 filters from glngDate_S to glngDate_E, the movement slots
        ' listed below are requested, and the rows are merged as period data.
        Fnc期間データ取得 = True

        ' 共通項目作成
        Call sub集計明細_共通項目作成()

        With gFrm集計明細
            .gPara基本(3).intGroup = 0
            .gPara基本(10).intGroup = 1

            .gPara基本(1).blnWhereFlag = True
            .gPara基本(1).lngFrom = glngDate_S
            .gPara基本(1).lngTo = glngDate_E

            'Ｋ金額
            .gPara取得(53).blnGetFlag = True  '仕入総数
            .gPara取得(51).blnGetFlag = True '売上数量
            .gPara取得(3).blnGetFlag = True '売上金額
            .gPara取得(18).blnGetFlag = True '移動数量
            .gPara取得(20).blnGetFlag = True '振替数量
            .gPara取得(17).blnGetFlag = True '棚卸ロス数量
            .gPara取得(19).blnGetFlag = True '在庫訂正数量


            .gPara明細(1).blnGetFlag = True
            .gPara明細(2).blnGetFlag = True
            .gPara明細(4).blnGetFlag = True

            .ShowDialog()

            If .gblnCancel = False Then
                mdecRec_Cnt = mdecRec_Cnt + .gudtOutTable_1.Rows.Count
                subdtbData_To_dtbMain_Syori(2)
            Else
                Return False
            End If
        End With
    End Function

    ''' <summary>
    ''' ファンクションボタン押下時処理
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub gFrmプリント範囲_Out(ByVal e As Integer)
        ' Handles function keys from the dialog. Progress, message and option globals are reset
        ' first, so a previous run's choices do not carry over. Key 17 opens the settings form
        ' modally and redraws the footer. Key 1 copies the staff number back from the dialog and
        ' closes both forms. Key 12 checks the options, runs the fetch and shows the result form
        ' only when rows were found.
        With gFrmプリント範囲
            .CntFP.mcntFPintPbar(1) = 0 : .CntFP.cntsubFP_Disp(6)
            .CntFP.mcntFPstrMsg = ""
            .CntFP.cntsubFP_Disp(5)

            ' These defaults last only until fnc実行条件チェック, which sets both flags again from the
            ' checkboxes.
            gblnItemTenpo = True    '20131007''
            gblnAllTenpo = False    '20131007

            gintRbn1_Type = 0 : gintRbn2_Type = 0 : gintRbn3_Type = 0
            gintChkFlag1_1 = 0 : gintChkFlag1_2 = 0
            Dim int_E As Integer = e
            Select Case e
                Case 17
                    Dim frm設定 As New FrmMT5141_設定
                    frm設定.ShowDialog()
                    frm設定.Dispose()
                    frm設定 = Nothing
                    .CntFP.cntsubFP_Disp(1)

                Case 1
                    glngIni担当者 = .glngIni担当者
                    .Close()
                    Me.Close()

                Case 12
                    If fnc実行条件チェック() = True Then
                        If Fncデータ取得実行() = True Then
                            If mdecRec_Cnt > 0 Then
                                Call sub明細表示実行()
                            Else
                            End If
                        Else
                        End If
                    Else
                    End If
            End Select
        End With
        e = 0
    End Sub

    ''' <summary>
    ''' When the dialog reports an input error, this shows message 17 in the footer and returns
    ''' False. Otherwise it records the checkbox flags and the first checked choice of each radio
    ''' group, and returns True. A group with no choice checked keeps the 0 set in gFrmプリント範囲_Out.
    ''' </summary>
    Private Function fnc実行条件チェック() As Boolean
        fnc実行条件チェック = True
        With gFrmプリント範囲

            If .mblnERR_On = True Then                      '2011/01
                With gobjCommDB
                    If .FncGET_MSG(17, 17) = True Then
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                .CntFP.cntsubFP_Disp(5)
                Return False
            End If

            gblnItemTenpo = False    '店舗単位'20131007
            gblnAllTenpo = False    '20131007

            If gFrmプリント範囲.chk1_1.Checked = True Then
                gintChkFlag1_1 = 1
                gblnItemTenpo = True
            End If

            If gFrmプリント範囲.chk1_2.Checked = True Then
                gintChkFlag1_2 = 1
                gblnAllTenpo = True
            End If

            If gFrmプリント範囲.rbn1_1.Checked = True Then  '問合せ種別
                gintRbn1_Type = 1
            Else
                If gFrmプリント範囲.rbn1_2.Checked = True Then  '問合せ種別
                    gintRbn1_Type = 2
                End If
            End If

            If gFrmプリント範囲.rbn2_1.Checked = True Then '日次
                gintRbn2_Type = 1
            Else
                If gFrmプリント範囲.rbn2_2.Checked = True Then '週次
                    gintRbn2_Type = 2
                Else
                    If gFrmプリント範囲.rbn2_3.Checked = True Then '月次
                        gintRbn2_Type = 3
                    Else
                        If gFrmプリント範囲.rbn2_4.Checked = True Then '４半期次
                            gintRbn2_Type = 4
                        Else
                            If gFrmプリント範囲.rbn2_5.Checked = True Then '年次
                                gintRbn2_Type = 5
                            Else
                                If gFrmプリント範囲.rbn2_6.Checked = True Then '期間指定
                                    gintRbn2_Type = 6
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            If gFrmプリント範囲.rbn3_1.Checked = True Then  '店舗
                gintRbn3_Type = 1
            Else
                If gFrmプリント範囲.rbn3_2.Checked = True Then  '部門
                    gintRbn3_Type = 2
                Else
                    If gFrmプリント範囲.rbn3_3.Checked = True Then  '仕入先
                        gintRbn3_Type = 3
                    Else
                        If gFrmプリント範囲.rbn3_4.Checked = True Then  'ＥＯＳ
                            gintRbn3_Type = 4
                        Else
                            If gFrmプリント範囲.rbn3_5.Checked = True Then  '商品
                                gintRbn3_Type = 5
                            Else
                                If gFrmプリント範囲.rbn3_6.Checked = True Then  '売上
                                    gintRbn3_Type = 6
                                Else
                                    If gFrmプリント範囲.rbn3_7.Checked = True Then  '在庫
                                        gintRbn3_Type = 7
                                    Else
                                        If gFrmプリント範囲.rbn3_8.Checked = True Then
                                            gintRbn3_Type = 8
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End With
    End Function

    ''' <summary>
    ''' Shows the result form modally; control returns to the range dialog when it closes.
    ''' </summary>
    Private Sub sub明細表示実行()

        With gFrm問合せ表示
            .ShowDialog()
        End With

    End Sub

    ''' <summary>
    ''' 集計明細共通項目作成
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub sub集計明細_共通項目作成()

        ' Rebuilds the filter set on gFrm集計明細 before each pass. subPara_new resets the parameters;
        ' then the table number, data type, display flag and Oracle index hints for slots 4, 6 and
        ' 8 are set. Each item range becomes a where parameter unless it spans the whole range;
        ' for example, department From 0 and To 9999 means no filter.
        With gFrm集計明細

            .subPara_new()
            .gintDataTableNo = 1 ' 明細テーブル№
            .gintBaraType = 1 '取得データタイプ
            .gblnFrmDisp = True
            .gintTanaDate = 0
            .gParaヒント(4).strHinto = " /*+ INDEX(urtzm urtzm_idx_3) */ "
            .gParaヒント(6).strHinto = " /*+ INDEX(sitzm sitzm_idx_3) */ "
            .gParaヒント(8).strHinto = " /*+ INDEX(idotz idotz_idx_3) */ "
            ' ***** 基本情報設定 ***** '
            If gudt項目Data(1).mintFlag = 0 Then
                '==========非表示
            Else
                ' With processing store 99999, the store filter comes from the free selection
                ' (flags 10 or 11) or from the store fields; in the latter case From 0 with To
                ' 99999 or more turns it off. Any other processing store fixes both ends to that
                ' store.
                If gintIni処理店舗 = 99999 Then
                    If gudt項目Data(1).mintFlag = 10 Or gudt項目Data(1).mintFlag = 11 Then
                        Call sub店舗_範囲_To_集計()
                    Else
                        If CLng(gFrmプリント範囲.txt店舗From.Text) = 0 And CLng(gFrmプリント範囲.txt店舗To.Text) >= 99999 Then
                            .gPara基本(3).blnWhereFlag = False
                        Else
                            .gPara基本(3).blnWhereFlag = True
                            .gPara基本(3).lngFrom = CLng(gFrmプリント範囲.txt店舗From.Text)
                            .gPara基本(3).lngTo = CLng(gFrmプリント範囲.txt店舗To.Text)
                        End If
                    End If
                Else
                    .gPara基本(3).blnWhereFlag = True
                    .gPara基本(3).lngFrom = gintIni処理店舗
                    .gPara基本(3).lngTo = gintIni処理店舗
                End If
            End If
            If gudt項目Data(4).mintFlag = 1 Then
                ' Major class and class add a filter only when their flag is exactly 1; flags 10
                ' and 11 are not handled for these items.
                If CLng(gFrmプリント範囲.txt大分類From.Text) = 0 And CLng(gFrmプリント範囲.txt大分類To.Text) >= 9999 Then
                Else
                    .gPara基本(4).blnWhereFlag = True
                    ' To-field flag 1 uses both From and To; otherwise the From value is used for
                    ' both ends. So From 10 and To 20 filters 10 to 20 with the flag set and 10 to
                    ' 10 without it.
                    If gudt項目Data(4).mintToTxtFlag = 1 Then
                        .gPara基本(4).lngFrom = CLng(gFrmプリント範囲.txt大分類From.Text)
                        .gPara基本(4).lngTo = CLng(gFrmプリント範囲.txt大分類To.Text)
                    Else
                        .gPara基本(4).lngFrom = CLng(gFrmプリント範囲.txt大分類From.Text)
                        .gPara基本(4).lngTo = CLng(gFrmプリント範囲.txt大分類From.Text)
                    End If
                End If
            End If
            If gudt項目Data(5).mintFlag = 1 Then
                If CLng(gFrmプリント範囲.txt分類From.Text) = 0 And CLng(gFrmプリント範囲.txt分類To.Text) >= 9999 Then
                Else
                    .gPara基本(5).blnWhereFlag = True
                    If gudt項目Data(5).mintToTxtFlag = 1 Then
                        .gPara基本(5).lngFrom = CLng(gFrmプリント範囲.txt分類From.Text)
                        .gPara基本(5).lngTo = CLng(gFrmプリント範囲.txt分類To.Text)
                    Else
                        .gPara基本(5).lngFrom = CLng(gFrmプリント範囲.txt分類From.Text)
                        .gPara基本(5).lngTo = CLng(gFrmプリント範囲.txt分類From.Text)
                    End If
                End If
            End If
            If gudt項目Data(6).mintFlag = 0 Then
                '==========非表示
            Else
                ' Department, supplier and maker switch to a list of codes from the dialog's
                ' selection forms when their flag is 10 or 11.
                If gudt項目Data(6).mintFlag = 10 Or gudt項目Data(6).mintFlag = 11 Then
                    Call sub部門_範囲_To_集計()
                Else
                    If CLng(gFrmプリント範囲.txt部門From.Text) = 0 And CLng(gFrmプリント範囲.txt部門To.Text) >= 9999 Then
                    Else
                        .gPara基本(6).blnWhereFlag = True
                        If gudt項目Data(6).mintToTxtFlag = 1 Then
                            .gPara基本(6).lngFrom = CLng(gFrmプリント範囲.txt部門From.Text)
                            .gPara基本(6).lngTo = CLng(gFrmプリント範囲.txt部門To.Text)
                        Else
                            .gPara基本(6).lngFrom = CLng(gFrmプリント範囲.txt部門From.Text)
                            .gPara基本(6).lngTo = CLng(gFrmプリント範囲.txt部門From.Text)
                        End If
                    End If
                End If
            End If
            If gudt項目Data(7).mintFlag = 0 Then
                '==========非表示
            Else
                If gudt項目Data(7).mintFlag = 10 Or gudt項目Data(7).mintFlag = 11 Then
                    Call sub仕入先_範囲_To_集計()
                Else
                    If CLng(gFrmプリント範囲.txt仕入先From.Text) = 0 And CLng(gFrmプリント範囲.txt仕入先To.Text) >= 999999 Then
                    Else
                        .gPara基本(7).blnWhereFlag = True
                        If gudt項目Data(7).mintToTxtFlag = 1 Then
                            .gPara基本(7).lngFrom = CLng(gFrmプリント範囲.txt仕入先From.Text)
                            .gPara基本(7).lngTo = CLng(gFrmプリント範囲.txt仕入先To.Text)
                        Else
                            .gPara基本(7).lngFrom = CLng(gFrmプリント範囲.txt仕入先From.Text)
                            .gPara基本(7).lngTo = CLng(gFrmプリント範囲.txt仕入先From.Text)
                        End If
                    End If
                End If
            End If
            If gudt項目Data(8).mintFlag = 0 Then
                '==========非表示
            Else
                If gudt項目Data(8).mintFlag = 10 Or gudt項目Data(8).mintFlag = 11 Then
                    Call subメーカー_範囲_To_集計()
                Else
                    If CLng(gFrmプリント範囲.txtメーカーFrom.Text) = 0 And CLng(gFrmプリント範囲.txtメーカーTo.Text) >= 999999999 Then
                    Else
                        .gPara基本(8).blnWhereFlag = True
                        If gudt項目Data(8).mintToTxtFlag = 1 Then
                            .gPara基本(8).lngFrom = CLng(gFrmプリント範囲.txtメーカーFrom.Text)
                            .gPara基本(8).lngTo = CLng(gFrmプリント範囲.txtメーカーTo.Text)
                        Else
                            .gPara基本(8).lngFrom = CLng(gFrmプリント範囲.txtメーカーFrom.Text)
                            .gPara基本(8).lngTo = CLng(gFrmプリント範囲.txtメーカーFrom.Text)
                        End If
                    End If
                End If
            End If

            ' Item 12 (class) goes to slot 9, while item 9 (product) goes to slot 10 and item 11
            ' to slot 11. The slot numbers are those of the aggregation helper.
            If gudt項目Data(12).mintFlag = 1 Then
                If CLng(gFrmプリント範囲.txtクラスFrom.Text) = 0 And CLng(gFrmプリント範囲.txtクラスTo.Text) >= 9999 Then
                Else
                    .gPara基本(9).blnWhereFlag = True
                    If gudt項目Data(12).mintToTxtFlag = 1 Then
                        .gPara基本(9).lngFrom = CLng(gFrmプリント範囲.txtクラスFrom.Text)
                        .gPara基本(9).lngTo = CLng(gFrmプリント範囲.txtクラスTo.Text)
                    Else
                        .gPara基本(9).lngFrom = CLng(gFrmプリント範囲.txtクラスFrom.Text)
                        .gPara基本(9).lngTo = CLng(gFrmプリント範囲.txtクラスFrom.Text)
                    End If
                End If
            End If

            '商品項目
            If gudt項目Data(9).mintFlag = 0 Then
                '==========非表示
            Else
                If CLng(gFrmプリント範囲.txt商品From.Text) = 0 And CLng(gFrmプリント範囲.txt商品To.Text) >= 9999999999999 Then
                Else
                    .gPara基本(10).blnWhereFlag = True
                    If gudt項目Data(9).mintToTxtFlag = 1 Then
                        .gPara基本(10).lngFrom = CLng(gFrmプリント範囲.txt商品From.Text)
                        .gPara基本(10).lngTo = CLng(gFrmプリント範囲.txt商品To.Text)
                    Else
                        .gPara基本(10).lngFrom = CLng(gFrmプリント範囲.txt商品From.Text)
                        .gPara基本(10).lngTo = CLng(gFrmプリント範囲.txt商品From.Text)
                    End If
                End If
            End If
            If gudt項目Data(11).mintFlag = 1 Then
                If CLng(gFrmプリント範囲.txt担当者From.Text) = 0 And CLng(gFrmプリント範囲.txt担当者To.Text) >= 9999999999999 Then
                Else
                    .gPara基本(11).blnWhereFlag = True
                    If gudt項目Data(11).mintToTxtFlag = 1 Then
                        .gPara基本(11).lngFrom = CLng(gFrmプリント範囲.txt担当者From.Text)
                        .gPara基本(11).lngTo = CLng(gFrmプリント範囲.txt担当者To.Text)
                    Else
                        .gPara基本(11).lngFrom = CLng(gFrmプリント範囲.txt担当者From.Text)
                        .gPara基本(11).lngTo = CLng(gFrmプリント範囲.txt担当者From.Text)
                    End If
                End If
            End If
            ' Season has no range fields here; it filters only through the free-selection list,
            ' into slot 29.
            If gudt項目Data(19).mintFlag = 10 Or gudt項目Data(19).mintFlag = 11 Then
                Call sub季節_範囲_To_集計()
            End If

        End With
    End Sub

    ''' <summary>
    ''' Turns the dialog's store selection into a compact list on gFrm集計明細. The list starts empty,
    ''' each selected store is appended with ReDim Preserve, and mintTENPO_Free_MAX ends as the
    ''' count. With four stores of which the second and fourth are selected, the list holds those
    ''' two codes and the count is 2.
    ''' </summary>
    Private Sub sub店舗_範囲_To_集計()
        Dim intI As Integer
        Dim intJ As Integer
        Dim intCnt As Integer = gFrmプリント範囲.gFrm店舗選択.mintTenpo_Max

        With gFrm集計明細
            intJ = -1
            .gPara基本(3).blnWhereFlag = True
            ' ReDim to −1 gives an empty array, so a previous pass's selection does not remain.
            ReDim .mudtTENPO_SET(-1)
            .mintTENPO_Free_MAX = 0
            .mblnTenpoFree = True

            For intI = 0 To intCnt - 1
                If gFrmプリント範囲.gFrm店舗選択.mudtTENPO_SET(intI).blnTSEL = True Then
                    intJ = intJ + 1
                    .mintTENPO_Free_MAX = intJ + 1
                    ReDim Preserve .mudtTENPO_SET(intJ)
                    .mudtTENPO_SET(intJ) = gFrmプリント範囲.gFrm店舗選択.mudtTENPO_SET(intI).intCd
                End If
            Next
        End With

    End Sub

    ''' <summary>
    ''' Same compaction for department selections, into mudtBUMON_SET with where slot 6.
    ''' </summary>
    Private Sub sub部門_範囲_To_集計()
        Dim intI As Integer
        Dim intJ As Integer
        Dim intCnt As Integer = gFrmプリント範囲.gFrm部門選択.mintBumon_Max

        With gFrm集計明細
            intJ = -1
            .gPara基本(6).blnWhereFlag = True
            ReDim .mudtBUMON_SET(-1)
            .mintBUMON_Free_MAX = 0
            .mblnBumonFree = True
            For intI = 0 To intCnt - 1
                If gFrmプリント範囲.gFrm部門選択.mudtBUMON_SET(intI).blnBSEL = True Then
                    intJ = intJ + 1
                    .mintBUMON_Free_MAX = intJ + 1
                    ReDim Preserve .mudtBUMON_SET(intJ)
                    .mudtBUMON_SET(intJ) = gFrmプリント範囲.gFrm部門選択.mudtBUMON_SET(intI).intCd
                End If
            Next
        End With

    End Sub

    ''' <summary>
    ''' Same compaction for supplier selections, into mudtSIIRE_SET with where slot 7.
    ''' </summary>
    Private Sub sub仕入先_範囲_To_集計()
        Dim intI As Integer
        Dim intJ As Integer
        Dim intCnt As Integer = gFrmプリント範囲.gFrm仕入選択.mintSiire_Max

        With gFrm集計明細
            intJ = -1
            .gPara基本(7).blnWhereFlag = True
            ReDim .mudtSIIRE_SET(-1)
            .mintSIIRE_Free_MAX = 0
            .mblnSiireFree = True
            For intI = 0 To intCnt - 1
                If gFrmプリント範囲.gFrm仕入選択.mudtSiire_SET(intI).blnSEL = True Then
                    intJ = intJ + 1
                    .mintSIIRE_Free_MAX = intJ + 1
                    ReDim Preserve .mudtSIIRE_SET(intJ)
                    .mudtSIIRE_SET(intJ) = gFrmプリント範囲.gFrm仕入選択.mudtSiire_SET(intI).intCd
                End If
            Next
        End With

    End Sub

    ''' <summary>
    ''' Same compaction for maker selections, into mudtMAKER_SET with where slot 8.
    ''' </summary>
    Private Sub subメーカー_範囲_To_集計()
        Dim intI As Integer
        Dim intJ As Integer
        Dim intCnt As Integer = gFrmプリント範囲.gFrmメーカー選択.mintmaker_Max

        With gFrm集計明細
            intJ = -1
            .gPara基本(8).blnWhereFlag = True
            ReDim .mudtMAKER_SET(-1)
            .mintMAKER_Free_MAX = 0
            .mblnMakerFree = True
            For intI = 0 To intCnt - 1
                If gFrmプリント範囲.gFrmメーカー選択.mudtmaker_SET(intI).blnSEL = True Then
                    intJ = intJ + 1
                    .mintMAKER_Free_MAX = intJ + 1
                    ReDim Preserve .mudtMAKER_SET(intJ)
                    .mudtMAKER_SET(intJ) = gFrmプリント範囲.gFrmメーカー選択.mudtmaker_SET(intI).intCd
                End If
            Next
        End With

    End Sub

    ''' <summary>
    ''' Same compaction for season selections, into mudtKISETU_SET with where slot 29.
    ''' </summary>
    Private Sub sub季節_範囲_To_集計()
        Dim intI As Integer
        Dim intJ As Integer
        Dim intCnt As Integer = gFrmプリント範囲.gFrm季節選択.mintKisetu_Max

        With gFrm集計明細
            intJ = -1
            .gPara基本(29).blnWhereFlag = True
            ReDim .mudtKISETU_SET(-1)
            .mintKISETU_Free_MAX = 0
            .mblnKisetuFree = True
            For intI = 0 To intCnt - 1
                If gFrmプリント範囲.gFrm季節選択.mudtKISETU_SET(intI).blnSEL = True Then
                    intJ = intJ + 1
                    .mintKISETU_Free_MAX = intJ + 1
                    ReDim Preserve .mudtKISETU_SET(intJ)
                    .mudtKISETU_SET(intJ) = gFrmプリント範囲.gFrm季節選択.mudtKISETU_SET(intI).intCd
                End If
            Next
        End With

    End Sub

#End Region

#End Region
    ''' <summary>
    ''' Serialized shape of the definition file: each public field is one XML element holding a
    ''' comma-separated record. An element absent from the file leaves its field Nothing after
    ''' deserializing, which subXml_to_項目Data tests for items 24 to 26.
    ''' </summary>
    Public Structure XmlData
        'XMLファイルはひらがな、数字、英語のみ可
        Public Xml名称 As String

        Public Xmlタイトル As String
        Public Xml店舗 As String
        Public Xml年月 As String
        Public Xml日付 As String
        Public Xml大分類 As String
        Public Xml分類 As String
        Public Xml部門 As String
        Public Xml仕入先 As String
        Public Xmlメーカー As String
        Public Xml商品 As String
        Public Xml得意先 As String
        Public Xml担当者 As String
        Public Xmlクラス As String
        Public Xml委託 As String
        Public Xmlレポート As String
        Public Xmlレジ As String
        Public Xml品番 As String
        Public Xmlカラー As String
        Public Xmlサイズ As String
        Public Xml季節 As String
        Public Xml年月日 As String
        Public Xml年月日２ As String
        Public Xml年月日３ As String
        Public Xml年月日４ As String
        Public Xml年月日５ As String

        Public Xmlカラー名称 As String
        Public Xmlサイズ名称 As String

        Public Xmlチェック1 As String
        Public Xmlチェック2 As String

        Public Xmlラジオ1 As String
        Public Xmlラジオ2 As String
        Public Xmlラジオ3 As String

        Public Xml帳票ヘッダーA As String
        Public Xml帳票ヘッダーB As String
        Public Xml帳票ヘッダーC As String
        Public Xml帳票ヘッダーD As String

        Public Xmlプリンター As String
    End Structure

End Class
