''' <summary>
''' 商品売上在庫問合せ　メインモジュール
''' The program's globals, shared objects and screens, the name look-ups and the start.
''' </summary>
Public Module ModMT5141_Main

#Region "プログラム情報"
    Public gstrPGMID As String = "MT5141"                               ' プログラムID
    Public gstrVER As String                                            ' バージョン
    Public gstrAPL_PATH As String                                       ' 起動パス
    Public gHeaderTitle As String                                       ' 画面タイトル
    Public gintSTART_Date As Integer                                    ' 開始日付(yyyymmdd)
    Public gintSTART_Time As Integer                                    ' 開始時刻
#End Region

#Region "共通初期設定"
    Public gintIni会社 As Integer
    Public gintIni店舗 As Integer
    Public gstrIni名称 As String
    Public gintIni端末 As Integer
    Public gstrIni端末名称 As String
    Public glngIni担当者 As Long
    Public gintInt複数起動 As Integer
    Public gstrIniオラクル As String
    Public gstrIniCSV_READ_PATH As String
    Public gstrIniCSV_READ_PATHLast As String
    Public gintIniCSV_READ_Last As Integer
    Public gstrIniCSV_WRITE_PATH As String
    Public gstrIniCSV_WRITE_PATHLast As String
    Public gintIniCSV_WRITE_Last As Integer
    Public gstrIniEXCEL_PATH As String
    Public gstrIniPDF_PATH As String
    Public gstrIniLOG_PATH As String
    Public gstrIniLOG As String
    Public gintIni端末Level As Integer
    Public gintIni担当Level As Integer
    Public gintIniメンテMode As Integer
    Public gblnIni実行chk As Boolean
    Public gintIniSuperPassWord As Integer
    Public gintIniPrintNo As Integer
    Public gintIni検索 As Integer
    Public gintIni処理店舗 As Integer
    Public gstrIniプリンター As String
    Public gintIni週開始曜日 As Integer
    Public gintIni下代表示 As Integer
    Public gintIniTotalPage As Integer
#End Region

#Region "処理設定"
    Public gintSyohnTenpoLock As Integer                                ' 商品店舗ロック時間
    Public gintSENMON As Integer                                        ' 専門機能
    Public gintColor_Select As Integer                                  ' カラーセレクト
    Public gintSize_Select As Integer                                   ' サイズセレクト
    Public gint処理タイプ As Integer                                    ' コマンドライン処理タイプ
    Public gint期首 As Integer                                          ' 期首月
    Public gint締日 As Integer                                          ' 締日
    Public gstrPrinterNm As String = ""                                 ' 画面定義のプリンター
    Public gintPrintType As Integer                                     ' 1,2,3:一覧 11,12,13:店舗別
#End Region

#Region "問合せ条件"
    Public gblnItemTenpo As Boolean                                     ' 個別店舗
    Public gblnAllTenpo As Boolean                                      ' 店舗合計
    Public gintRbn1_Type As Integer                                     ' 問合せ種別
    Public gintRbn2_Type As Integer                                     ' 期間指定
    Public gintRbn3_Type As Integer                                     ' 表示順序
    Public gintChkFlag1_1 As Integer
    Public gintChkFlag1_2 As Integer
    Public glngDate_S As Long                                           ' 対象開始日付
    Public glngDate_E As Long                                           ' 対象終了日付
#End Region

#Region "画面定義"
    Public gudt項目Data(26) As Frmプリント範囲.udt項目Data
    Public gudtチェックボックス項目Data(2) As Frmプリント範囲.udtボックス項目Data
    Public gudtラジオボックス項目Data(3) As Frmプリント範囲.udtボックス項目Data
    Public gudtCommandData(5) As Frmプリント範囲.udtCommandData
    Public gudt帳票ヘッダー項目Data(4) As udt帳票ヘッダー項目Data

    Public Structure udt帳票ヘッダー項目Data
        Public mstrHeaderNm1, mstrHeaderNm2, mstrHeaderNm3, mstrHeaderNm4, mstrHeaderNm5 As String
        Public mstrHeaderNm6, mstrHeaderNm7, mstrHeaderNm8, mstrHeaderNm9, mstrHeaderNm10 As String
        Public mstrHeaderNm11, mstrHeaderNm12, mstrHeaderNm13, mstrHeaderNm14, mstrHeaderNm15 As String
        Public mstrHeaderNm16, mstrHeaderNm17, mstrHeaderNm18, mstrHeaderNm19, mstrHeaderNm20 As String
        Public mstrHeaderNm21, mstrHeaderNm22, mstrHeaderNm23, mstrHeaderNm24, mstrHeaderNm25 As String
        Public mstrHeaderNm26, mstrHeaderNm27, mstrHeaderNm28, mstrHeaderNm29, mstrHeaderNm30 As String
    End Structure

    ''' <summary>
    ''' The (store, product) key of the aggregation row being merged.
    ''' </summary>
    Public Structure udtItemData
        Public intTenpo As Integer
        Public lngSyohn As Long
    End Structure
    Public gItemData As udtItemData
#End Region

#Region "データテーブル"
    Public gdtbMain As New DataTable                                    ' 店舗・商品別集計
    Public gdtbSub_Kin As New DataTable                                 ' 表示用（金額）
    Public gdtbSub_Suu As New DataTable                                 ' 表示用（数量）
    Public gdtbTenpo_kin As New DataTable                               ' 店舗別表示用
    Public gdtbSyohn_Sub As New DataTable                               ' 商品情報
    Public gdtbEos_Sub As New DataTable                                 ' ＥＯＳコード
    Public gdtbBumon_Sub As New DataTable                               ' 部門名称・分類
#End Region

#Region "共通オブジェクト"
    Public mcnnMate As New Npgsql.NpgsqlConnection
    Public gobjCommDB As New clsCommDB.mclsCommDB                       ' 共通データベースクラス
    Public gobjTenpo As New clsTenpo.mclsTenpo                          ' 店舗テーブルクラス
    Public gobjDbnri As New clsDbnri.mclsDbnri                          ' ＤＢ管理マスタテーブルクラス
    Public gobjBunri As New clsBunri.mclsBunri                          ' 分類マスタテーブルクラス
    Public gobjBumon As New clsBumon.mclsBumon                          ' 部門マスタテーブルクラス
    Public gobjTanto As New clsTanto.mclsTanto                          ' 担当者マスタテーブルクラス
    Public gobjSiire As New clsSiire.mclsSiire                          ' 仕入先マスタテーブルクラス
    Public gobjMaker As New clsMaker.mclsMaker                          ' メーカーマスタテーブルクラス
    Public gobjSyohn As New clsSyohn.mclsSyohn                          ' 商品マスタテーブルクラス
    Public gobjKmf As New clsKmf.mclsKmf                                ' 季節名称マスタテーブルクラス
    Public gobjClass As New clsClass.mclsClass                          ' クラスマスタテーブルクラス
    Public gobjSNAME As New clsSNAME.mclsSNAME                          ' 共通名称マスタテーブルクラス
    Public gobjEoscd As New clsEoscd.mclsEoscd                          ' ＥＯＳコードテーブルクラス
    Public gobjRegmf As New clsRegmf.mclsRegmf                          ' レジ名称マスタテーブルクラス
    Public gobjSystm As New clsSystm.mclsSystm                          ' システム管理テーブルクラス
    Public gobj日付管理 As New cls共通.mCls日付管理                     ' 日付管理
#End Region

#Region "画面"
    Public gFrmMs_Get As New FrmMs_Get.mFrmMs_Get                       ' マスタ検索
    Public gFrm集計明細 As New Frm集計明細.mFrm集計明細                 ' 集計・明細取得
    Public gFrmプリント範囲 As New Frmプリント範囲.mFrmプリント範囲     ' プリント範囲指定入力
    Public gFrm問合せ表示 As New FrmMT5141_表示                         ' 問合せ表示
    Public gFrm店舗別表示 As New FrmMT5141_店舗別                       ' 店舗別表示
#End Region

#Region "ファンクションキー色"
    Public gcolB表示 As Color = Color.LightSkyBlue
    Public gcolF表示 As Color = Color.Black
    Public gcolB即印字 As Color = Color.LightGreen
    Public gcolF即印字 As Color = Color.Black
    Public gcolBＰＤＦ As Color = Color.Khaki
    Public gcolFＰＤＦ As Color = Color.Black
    Public gcolBＣＳＶ As Color = Color.Plum
    Public gcolFＣＳＶ As Color = Color.Black
#End Region

    Public Sub Main()
        Application.EnableVisualStyles()
        ' Mono carries out no Close() of a disabled form, and misses the end of Run when the main
        ' form is closed from a modal screen: the host form runs enabled, as a dialog.
        Dim frm As New mFrmMT5141 With {.Enabled = True}
        frm.ShowDialog()
    End Sub

#Region "名称取得"
    Public Function gFnc店舗名称取得(ByVal intCd As Integer) As String
        Return gobjTenpo.fnc名称_get(intCd)
    End Function

    ''' <summary>
    ''' From the department table loaded at the start (gdtbBumon_Sub).
    ''' </summary>
    Public Function gFnc部門名称取得(ByVal intCd As Integer) As String
        Dim Row As DataRow = gdtbBumon_Sub.Rows.Find(intCd)
        If Row Is Nothing Then Return ""
        Return CStr(Row("NAME"))
    End Function

    Public Function gFnc仕入名称取得(ByVal intCd As Integer) As String
        Return gobjSiire.fnc名称_get(intCd)
    End Function

    Public Function gFncメーカー名称取得(ByVal intCd As Integer) As String
        Return gobjMaker.fnc名称_get(intCd)
    End Function

    Public Function gFnc分類名称取得(ByVal intCd As Integer) As String
        Return gobjBunri.fnc名称_get(intCd)
    End Function
#End Region

    ''' <summary>
    ''' A name as one CSV field: quoted, its quotes doubled, when it holds a comma or a quote.
    ''' </summary>
    Public Function gFncCSV項目(ByVal strItem As String) As String
        If strItem.IndexOfAny({","c, """"c}) < 0 Then Return strItem
        Return """" & Replace(strItem, """", """""") & """"
    End Function

End Module
