' Prints a per-store report with one detail row for each row of the shared table gdtbTenpo_kin, in
' unbound mode. The constructor loads the layout and binds controls by their position.
' DataInitialize then copies the search conditions and column headings into the header, declares
' the fields, and fills the values that stay the same on every page. FetchData walks the table by
' index, formatting one row into the fields on each call. Detail_Format then bookmarks each
' printed row and alternates its background, using its own counter.
Option Explicit On 

Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document
Imports MT5141.ModMT5141_Main

Public Class RptMT5141_OutT
    Inherits ActiveReport

    ''' <summary>
    ''' Holds the row being formatted, reassigned on each FetchData call.
    ''' </summary>
    Private Row_M As DataRow
    ''' <summary>
    ''' Index of the next table row to fetch. It only ever increases, so one instance prints the
    ''' table a single time.
    ''' </summary>
    Private mintI As Integer = 0
    ''' <summary>
    ''' Counter for row striping, reset to 0 in DataInitialize before any detail is formatted.
    ''' </summary>
    Private i As Integer = 1
    ''' <summary>
    ''' Read once, when the instance is constructed, so rows added to gdtbTenpo_kin later are not
    ''' printed. The table must already be set, because a Nothing table throws
    ''' NullReferenceException during construction.
    ''' </summary>
    Private mintDitailMax As Integer = gdtbTenpo_kin.Rows.Count

    Public Sub New()
        MyBase.New()

        ' Must run before any report event, since every handler uses the control fields bound
        ' here.
        InitializeReport()
    End Sub

#Region "ActiveReports デザイナで作成されたコード "
    'レイアウトデザイナを使っている場合はここを削除してください

    'Microsoft Windows フォーム デザイナで必要なプロシージャです。
    'Microsoft Windows フォーム デザイナを使って変更できます。
    '注意 : コードを変更する場合はコード エディタを使わないでください。
    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader = Nothing
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter = Nothing
    Private Label6 As DataDynamics.ActiveReports.Label
    Private Label5 As DataDynamics.ActiveReports.Label
    Private txtTotalPage As DataDynamics.ActiveReports.TextBox
    Private txtPage As DataDynamics.ActiveReports.TextBox
    Private txtSEQ As DataDynamics.ActiveReports.TextBox
    Private txtVer As DataDynamics.ActiveReports.TextBox
    Private txtPGMID As DataDynamics.ActiveReports.TextBox
    Private Label4 As DataDynamics.ActiveReports.Label
    Private Label3 As DataDynamics.ActiveReports.Label
    Private Label1 As DataDynamics.ActiveReports.Label
    Private lblDATE As DataDynamics.ActiveReports.Label
    Private txtHead As DataDynamics.ActiveReports.TextBox
    Private Line1 As DataDynamics.ActiveReports.Line
    Private LineHead As DataDynamics.ActiveReports.Line
    Private lblH01 As DataDynamics.ActiveReports.Label
    Private lblh02 As DataDynamics.ActiveReports.Label
    Private lblH03 As DataDynamics.ActiveReports.Label
    Private lblBumon As DataDynamics.ActiveReports.Label
    Private lblBumonNM As DataDynamics.ActiveReports.Label
    Private lblSiire As DataDynamics.ActiveReports.Label
    Private lblSIIREnm As DataDynamics.ActiveReports.Label
    Private lblMaker As DataDynamics.ActiveReports.Label
    Private lblMakerNM As DataDynamics.ActiveReports.Label
    Private lblSyohn As DataDynamics.ActiveReports.Label
    Private lblEOSCD As DataDynamics.ActiveReports.Label
    Private lblNAME As DataDynamics.ActiveReports.Label
    Private lblBUNRI As DataDynamics.ActiveReports.Label
    Private lblTEIKA As DataDynamics.ActiveReports.Label
    Private lblBAIKA As DataDynamics.ActiveReports.Label
    Private lblGENKA As DataDynamics.ActiveReports.Label
    Private lblBUNRINM As DataDynamics.ActiveReports.Label
    Private lblH12 As DataDynamics.ActiveReports.Label
    Private lblH11 As DataDynamics.ActiveReports.Label
    Private lblH10 As DataDynamics.ActiveReports.Label
    Private lblH09 As DataDynamics.ActiveReports.Label
    Private lblh08 As DataDynamics.ActiveReports.Label
    Private lblH07 As DataDynamics.ActiveReports.Label
    Private lblH06 As DataDynamics.ActiveReports.Label
    Private lblH04 As DataDynamics.ActiveReports.Label
    Private lblH05 As DataDynamics.ActiveReports.Label
    Private lblDate_From As DataDynamics.ActiveReports.Label
    Private lblDate_To As DataDynamics.ActiveReports.Label
    Private Label14 As DataDynamics.ActiveReports.Label
    Private lblH13 As DataDynamics.ActiveReports.Label
    Private Label8 As DataDynamics.ActiveReports.Label
    Private Label As DataDynamics.ActiveReports.Label
    Private Label2 As DataDynamics.ActiveReports.Label
    Private Label7 As DataDynamics.ActiveReports.Label
    Private Label9 As DataDynamics.ActiveReports.Label
    Private Label10 As DataDynamics.ActiveReports.Label
    Private Label11 As DataDynamics.ActiveReports.Label
    Private lblTENPO As DataDynamics.ActiveReports.Label
    Private lblTENPONM As DataDynamics.ActiveReports.Label
#End Region

    Sub InitializeReport()
        ' Every assignment below picks a control by index, so the control order in this layout
        ' must not change or the wrong control, or type, is bound.
        Me.LoadLayout(Me.GetType, "MT5141.RptMT5141_OutT.rpx")

        Me.PageHeader = Sections("PageHeader")
        Me.Detail = Sections("Detail")
        Me.PageFooter = Sections("PageFooter")
        Me.Label6 = PageHeader.Controls(0)
        Me.Label5 = PageHeader.Controls(1)
        Me.txtTotalPage = PageHeader.Controls(2)
        Me.txtPage = PageHeader.Controls(3)
        Me.txtSEQ = PageHeader.Controls(4)
        Me.txtVer = PageHeader.Controls(5)
        Me.txtPGMID = PageHeader.Controls(6)
        Me.Label4 = PageHeader.Controls(7)
        Me.Label3 = PageHeader.Controls(8)
        Me.Label1 = PageHeader.Controls(9)
        Me.lblDATE = PageHeader.Controls(10)
        Me.txtHead = PageHeader.Controls(11)
        Me.Line1 = PageHeader.Controls(12)
        Me.LineHead = PageHeader.Controls(13)
        Me.lblH01 = PageHeader.Controls(14)
        Me.lblh02 = PageHeader.Controls(15)
        Me.lblH03 = PageHeader.Controls(16)
        Me.lblBumon = PageHeader.Controls(17)
        Me.lblBumonNM = PageHeader.Controls(18)
        Me.lblSiire = PageHeader.Controls(19)
        Me.lblSIIREnm = PageHeader.Controls(20)
        Me.lblMaker = PageHeader.Controls(21)
        Me.lblMakerNM = PageHeader.Controls(22)
        Me.lblSyohn = PageHeader.Controls(23)
        Me.lblEOSCD = PageHeader.Controls(24)
        Me.lblNAME = PageHeader.Controls(25)
        Me.lblBUNRI = PageHeader.Controls(26)
        Me.lblTEIKA = PageHeader.Controls(27)
        Me.lblBAIKA = PageHeader.Controls(28)
        Me.lblGENKA = PageHeader.Controls(29)
        Me.lblBUNRINM = PageHeader.Controls(30)
        Me.lblH12 = PageHeader.Controls(31)
        Me.lblH11 = PageHeader.Controls(32)
        Me.lblH10 = PageHeader.Controls(33)
        Me.lblH09 = PageHeader.Controls(34)
        Me.lblh08 = PageHeader.Controls(35)
        Me.lblH07 = PageHeader.Controls(36)
        Me.lblH06 = PageHeader.Controls(37)
        Me.lblH04 = PageHeader.Controls(38)
        Me.lblH05 = PageHeader.Controls(39)
        Me.lblDate_From = PageHeader.Controls(40)
        Me.lblDate_To = PageHeader.Controls(41)
        Me.Label14 = PageHeader.Controls(42)
        Me.lblH13 = PageHeader.Controls(43)
        Label8 = Detail.Controls.Item(0)
        Label = Detail.Controls.Item(1)
        Label2 = Detail.Controls.Item(2)
        Label7 = Detail.Controls.Item(3)
        Label9 = Detail.Controls.Item(4)
        Label10 = Detail.Controls.Item(5)
        Label11 = Detail.Controls.Item(6)
        ' lblTENPO and lblTENPONM are read back in Detail_Format to build the bookmark text.
        lblTENPO = Detail.Controls.Item(7)
        lblTENPONM = Detail.Controls.Item(8)

    End Sub


    Private Sub RptMT5141_OutT_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DataInitialize
        ' With gintIniTotalPage = 1, the page-number pair is hidden, Label6 is moved, and
        ' txtTotalPage becomes a running summary over the whole report.
        If gintIniTotalPage = 1 Then
            Label6.Left = 9.66F
            txtTotalPage.SummaryRunning = SummaryRunning.All
            txtPage.Visible = False
            Label5.Visible = False
        End If
        ' Header labels are filled from the search form before any data is fetched.
        Call sub検索条件設定処理()
        ' The progress bar maximum is set to the same row count that FetchData stops at.
        gFrm問合せ表示.CntFP.mcntFPintPbar(0) = mintDitailMax
        ' Fields must exist before FetchData or the lines below assign their values.
        Fields.Add("PGMID")
        Fields.Add("VER")
        Fields.Add("SEQ")
        Fields.Add("DATE")
        Fields.Add("TITLE")
        Fields.Add("TENPO")
        Fields.Add("TENPONM")
        Fields.Add("SZAIKO")
        Fields.Add("SIR")
        Fields.Add("URIAGE")
        Fields.Add("IDO")
        Fields.Add("FURI")
        Fields.Add("ROSU")
        Fields.Add("EZAIKO")
        ' Restarts striping so that the first detail row gets WhiteSmoke.
        i = 0

        '取得したデータを Bindingfields を使ってレイアウトコントロールへ出力する
        If gintRbn1_Type = 1 Then
            Fields.Item("TITLE").Value = "商品店舗別(原価)"
        Else
            Fields.Item("TITLE").Value = "商品店舗別(数量)"
        End If
        Fields.Item("PGMID").Value = gstrPGMID
        Fields.Item("VER").Value = gstrVER
        ' Prints the sequence number as a plain integer with no separators; zero still prints as
        ' "0".
        Fields.Item("SEQ").Value = Format(gobjCommDB.mintPrintSEQ_999, "#######0")
        Fields.Item("DATE").Value = Format(Now, "印字日時 : yyyy年MM月dd日 HH:mm:ss")
    End Sub

    Private Sub RptMT5141_OutT_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles MyBase.FetchData

        ' Ends the data once mintI reaches the row count. For 3 rows, calls fetch indices 0, 1 and
        ' 2, and the fourth call sees 3 > 2 and sets EOF. An empty table sets EOF on the first
        ' call, so no detail is printed.
        If mintI > mintDitailMax - 1 Then
            eArgs.EOF = True
        Else
            Row_M = gdtbTenpo_kin.Rows(mintI)

            ' Each column must hold a non-null value: CInt and CDec throw InvalidCastException on
            ' DBNull.
            Fields.Item("TENPO").Value = Format(CInt(Row_M("TENPO")), "#0")  '店舗
            Fields.Item("TENPONM").Value = CStr(Row_M("NAME"))  '店舗名
            ' "#,##0" rounds to a whole number with thousands separators, e.g. 1234.6 becomes
            ' "1,235" and -1500 becomes "-1,500".
            Fields.Item("SZAIKO").Value = Format(CDec(Row_M("SZAIKO")), "#,##0") '期首在庫
            Fields.Item("SIR").Value = Format(CDec(Row_M("SIIRE")), "#,##0") '仕入
            Fields.Item("URIAGE").Value = Format(CDec(Row_M("URIAGE")), "#,##0") '売上
            Fields.Item("IDO").Value = Format(CDec(Row_M("IDO")), "#,##0") '移動
            Fields.Item("FURI").Value = Format(CDec(Row_M("FURI")), "#,##0") 'フリー
            Fields.Item("ROSU").Value = Format(CDec(Row_M("ROSU")), "#,##0") 'ロス, 棚卸し増減
            Fields.Item("EZAIKO").Value = Format(CDec(Row_M("EZAIKO")), "#,##0") '期末在庫


            mintI = mintI + 1
            ' Tells the engine a record was supplied, so it formats a detail and calls FetchData
            ' again.
            eArgs.EOF = False

        End If

    End Sub

    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        ' Reparses the store number from the bound label text, e.g. "7", to build a bookmark such
        ' as "店舗：7 " followed by the name. The label text must therefore be numeric.
        Me.Detail.AddBookmark("店舗：" & Format(CLng(lblTENPO.Text), "#0") & " " & lblTENPONM.Text)
        ' Even counts get WhiteSmoke and odd counts get White, so rows alternate starting with
        ' WhiteSmoke.
        If (i Mod 2) = 0 Then
            Me.Detail.BackColor = System.Drawing.Color.WhiteSmoke
        Else
            Me.Detail.BackColor = System.Drawing.Color.White
        End If
        i += 1


    End Sub

    ''' <summary>
    ''' Copies the search conditions shown on gFrm店舗別表示 into header labels, so that form must be
    ''' loaded with its labels set before the report initializes its data.
    ''' </summary>
    Private Sub sub検索条件設定処理()
        With gFrm店舗別表示

            '期間
            Me.lblDate_From.Text = .lblDate_from.Text     '開始日付
            Me.lblDate_To.Text = .lblDate_to.Text    '終了日付

            '商品
            Me.lblSyohn.Text = .lblSyohnCD.Text
            Me.lblEOSCD.Text = .lblEosCD.Text
            Me.lblNAME.Text = .lblSyohnNm.Text
            Me.lblBUNRI.Text = .lblBunriCD.Text
            Me.lblBUNRINM.Text = .lblBunriNM.Text

            Me.lblBumon.Text = .lblBumonCD.Text
            Me.lblBumonNM.Text = .lblBumonNm.Text
            Me.lblSiire.Text = .lblSiireCD.Text
            Me.lblSIIREnm.Text = .lblSiireNM.Text
            Me.lblMaker.Text = .lblMakerCD.Text
            Me.lblMakerNM.Text = .lblMakerNm.Text


            '金額
            Me.lblTEIKA.Text = .lblTEIKAKin.Text
            Me.lblBAIKA.Text = .lblBaikaKin.Text
            Me.lblGENKA.Text = .lblGenkaKin.Text


        End With

        'ヘッダー項目
        Dim lintCol As Integer = 2
        Me.lblH01.Text = gudt帳票ヘッダー項目Data(lintCol).mstrHeaderNm1
        Me.lblh02.Text = gudt帳票ヘッダー項目Data(lintCol).mstrHeaderNm2
        Me.lblH03.Text = gudt帳票ヘッダー項目Data(lintCol).mstrHeaderNm3
        Me.lblH04.Text = gudt帳票ヘッダー項目Data(lintCol).mstrHeaderNm4
        Me.lblH05.Text = gudt帳票ヘッダー項目Data(lintCol).mstrHeaderNm5
        Me.lblH06.Text = gudt帳票ヘッダー項目Data(lintCol).mstrHeaderNm6
        Me.lblH07.Text = gudt帳票ヘッダー項目Data(lintCol).mstrHeaderNm7
        Me.lblh08.Text = gudt帳票ヘッダー項目Data(lintCol).mstrHeaderNm8
        Me.lblH09.Text = gudt帳票ヘッダー項目Data(lintCol).mstrHeaderNm9
        Me.lblH10.Text = gudt帳票ヘッダー項目Data(lintCol).mstrHeaderNm10
        Me.lblH11.Text = gudt帳票ヘッダー項目Data(lintCol).mstrHeaderNm11
        Me.lblH12.Text = gudt帳票ヘッダー項目Data(lintCol).mstrHeaderNm12
        Me.lblH13.Text = gudt帳票ヘッダー項目Data(lintCol).mstrHeaderNm13


    End Sub


End Class
