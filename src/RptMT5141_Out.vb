' Builds a product-level data report from one of two shared DataTables: gdtbSub_Kin when
' gintRbn1_Type is 1, and gdtbSub_Suu for any other value. The report engine calls DataInitialize
' once. That fills the page header from the print-range form, the radio settings and the header
' settings, registers the unbound fields, and picks the source table. FetchData is then called
' repeatedly; each call copies one row into the fields and advances mintI until it signals EOF.
' Detail_Format runs for each printed detail, adding a bookmark and alternating the background.
' mintI, i, mintDitailMax and Row_M are the state shared across these handlers. Option Strict Off
' lets Object values read from DataRow cells go straight into label Text.
Option Strict Off
Option Explicit On

Imports DataDynamics.ActiveReports 
Imports DataDynamics.ActiveReports.Document 

Public Class RptMT5141_Out
    Inherits ActiveReport

    ''' <summary>
    ''' Zero-based index of the next row FetchData will read. It rises by one per emitted record and
    ''' is compared with mintDitailMax to decide EOF, so with 3 rows it takes the values 0, 1 and 2,
    ''' and the value 3 ends the data.
    ''' </summary>
    Dim mintI As Integer = 0
    ''' <summary>
    ''' Counter driving the alternating detail background. The initializer value 1 is replaced by 0
    ''' in DataInitialize before any detail is formatted, so the first detail row is tested with 0.
    ''' </summary>
    Dim i As Integer = 1
    ''' <summary>
    ''' Row count of whichever table DataInitialize selected. FetchData stops once mintI reaches it,
    ''' so an empty table gives 0 and the report produces no detail records.
    ''' </summary>
    Dim mintDitailMax As Integer
    ''' <summary>
    ''' Current source row, set in FetchData from the same table that was counted in DataInitialize.
    ''' Both choices follow gintRbn1_Type, so that value has to stay the same between the two events
    ''' for the count and the rows to come from one table.
    ''' </summary>
    Private Row_M As DataRow
#Region " Windows フォーム デザイナで生成されたコード "

    ''' <summary>
    ''' Loads the layout and binds section and control references as soon as the report is created,
    ''' so the event handlers below can use these members directly.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'ActiveReport は、1 つの new() 呼び出しを必要とします。
        InitializeReport()
    End Sub

    ''' <summary>
    ''' Declared WithEvents so the Handles clause on Detail_Format subscribes to the Detail section
    ''' once InitializeReport assigns it; PageHeader and PageFooter are assigned the same way.
    ''' </summary>
    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter
    Private Label6 As DataDynamics.ActiveReports.Label
    Private Label5 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' DataInitialize hides txtPage and Label5 and switches txtTotalPage's summary mode when
    ''' gintIniTotalPage is 1; otherwise these keep their layout settings.
    ''' </summary>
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
    Private lbl1 As DataDynamics.ActiveReports.Label
    Private lbl2 As DataDynamics.ActiveReports.Label
    Private lbl3 As DataDynamics.ActiveReports.Label
    Private lbl4 As DataDynamics.ActiveReports.Label
    Private lbl5 As DataDynamics.ActiveReports.Label
    Private lbl6 As DataDynamics.ActiveReports.Label
    Private lbl1Kara As DataDynamics.ActiveReports.Label
    Private lbl2Kara As DataDynamics.ActiveReports.Label
    Private lbl4Kara As DataDynamics.ActiveReports.Label
    Private lbl3Kara As DataDynamics.ActiveReports.Label
    Private lbl1From As DataDynamics.ActiveReports.Label
    Private lbl1To As DataDynamics.ActiveReports.Label
    Private lbl2From As DataDynamics.ActiveReports.Label
    Private lbl2To As DataDynamics.ActiveReports.Label
    Private lbl3From As DataDynamics.ActiveReports.Label
    Private lbl4From As DataDynamics.ActiveReports.Label
    Private lbl3To As DataDynamics.ActiveReports.Label
    Private lbl4To As DataDynamics.ActiveReports.Label
    Private lbl5Kara As DataDynamics.ActiveReports.Label
    Private lbl6Kara As DataDynamics.ActiveReports.Label
    Private lbl5From As DataDynamics.ActiveReports.Label
    Private lbl6From As DataDynamics.ActiveReports.Label
    Private lbl5To As DataDynamics.ActiveReports.Label
    Private lbl6To As DataDynamics.ActiveReports.Label
    Private lbl7 As DataDynamics.ActiveReports.Label
    Private lbl8 As DataDynamics.ActiveReports.Label
    Private lbl7Kara As DataDynamics.ActiveReports.Label
    Private lbl8Kara As DataDynamics.ActiveReports.Label
    Private lbl7From As DataDynamics.ActiveReports.Label
    Private lbl8From As DataDynamics.ActiveReports.Label
    Private lbl7To As DataDynamics.ActiveReports.Label
    Private lbl8To As DataDynamics.ActiveReports.Label
    Private lbl10 As DataDynamics.ActiveReports.Label
    Private lbl10From As DataDynamics.ActiveReports.Label
    Private lbl10To As DataDynamics.ActiveReports.Label
    Private lbl10Kara As DataDynamics.ActiveReports.Label
    Private LineHead As DataDynamics.ActiveReports.Line
    Private lbl12 As DataDynamics.ActiveReports.Label
    Private lbl11 As DataDynamics.ActiveReports.Label
    Private lbl13 As DataDynamics.ActiveReports.Label
    Private lbl9 As DataDynamics.ActiveReports.Label
    Private lbl9Kara As DataDynamics.ActiveReports.Label
    Private lbl9From As DataDynamics.ActiveReports.Label
    Private lbl9To As DataDynamics.ActiveReports.Label
    Private lblh24 As DataDynamics.ActiveReports.Label
    Private lblh23 As DataDynamics.ActiveReports.Label
    Private lblh22 As DataDynamics.ActiveReports.Label
    Private lblH21 As DataDynamics.ActiveReports.Label
    Private lblH18 As DataDynamics.ActiveReports.Label
    Private lblH17 As DataDynamics.ActiveReports.Label
    Private lblh16 As DataDynamics.ActiveReports.Label
    Private lblH13 As DataDynamics.ActiveReports.Label
    Private lblh14 As DataDynamics.ActiveReports.Label
    Private lblH15 As DataDynamics.ActiveReports.Label
    Private lblH07 As DataDynamics.ActiveReports.Label
    Private lblH08 As DataDynamics.ActiveReports.Label
    Private lblH09 As DataDynamics.ActiveReports.Label
    Private lblH10 As DataDynamics.ActiveReports.Label
    Private lblH11 As DataDynamics.ActiveReports.Label
    Private lblH12 As DataDynamics.ActiveReports.Label
    Private lblH01 As DataDynamics.ActiveReports.Label
    Private lblH02 As DataDynamics.ActiveReports.Label
    Private lblH03 As DataDynamics.ActiveReports.Label
    Private lblH04 As DataDynamics.ActiveReports.Label
    Private lblH05 As DataDynamics.ActiveReports.Label
    Private lblH19 As DataDynamics.ActiveReports.Label
    Private lblh20 As DataDynamics.ActiveReports.Label
    Private lblH06 As DataDynamics.ActiveReports.Label
    Private Label8 As DataDynamics.ActiveReports.Label
    Private Label As DataDynamics.ActiveReports.Label
    Private Label2 As DataDynamics.ActiveReports.Label
    Private Label7 As DataDynamics.ActiveReports.Label
    Private Label9 As DataDynamics.ActiveReports.Label
    Private Label10 As DataDynamics.ActiveReports.Label
    Private Label11 As DataDynamics.ActiveReports.Label
    Private Label12 As DataDynamics.ActiveReports.Label
    Private Label13 As DataDynamics.ActiveReports.Label
    Private Label14 As DataDynamics.ActiveReports.Label
    Private Label15 As DataDynamics.ActiveReports.Label
    Private Label16 As DataDynamics.ActiveReports.Label
    Private Label17 As DataDynamics.ActiveReports.Label
    Private Label18 As DataDynamics.ActiveReports.Label
    Private Label19 As DataDynamics.ActiveReports.Label
    Private Label20 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' Detail labels read back by Detail_Format to build each bookmark. lblTENPO, lblSYOHN and
    ''' lblEOSCD must hold numeric text at that point, because their text is passed through CLng
    ''' there.
    ''' </summary>
    Private lblTENPO As DataDynamics.ActiveReports.Label
    Private lblTENPONM As DataDynamics.ActiveReports.Label
    Private lblSYOHN As DataDynamics.ActiveReports.Label
    Private lblEOSCD As DataDynamics.ActiveReports.Label
    Private lblSYOHNNM As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' lblURIAGE_U and lblSORI, together with the header labels lblH19 and lblh20, are shown only
    ''' in the mode chosen by gintRbn1_Type = 1.
    ''' </summary>
    Private lblURIAGE_U As DataDynamics.ActiveReports.Label
    Private lblSORI As DataDynamics.ActiveReports.Label
    Private BUMNRI As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' Loads the layout from the embedded resource MT5141.RptMT5141_Out.rpx and binds each member
    ''' to a control by its position in its section's Controls collection. Binding is purely
    ''' positional. If the layout's controls are reordered, added or removed, a CType here throws
    ''' InvalidCastException when a Line meets a Label, or binds the wrong control when the types
    ''' happen to match. Any layout edit has to keep these indexes in step.
    ''' </summary>
    Public Sub InitializeReport()
        Me.LoadLayout(Me.GetType, "MT5141.RptMT5141_Out.rpx")
        ' Sections are looked up by name, so these three only need the layout's section names to
        ' stay PageHeader, Detail and PageFooter.
        Me.PageHeader = CType(Me.Sections("PageHeader"), DataDynamics.ActiveReports.PageHeader)
        Me.Detail = CType(Me.Sections("Detail"), DataDynamics.ActiveReports.Detail)
        Me.PageFooter = CType(Me.Sections("PageFooter"), DataDynamics.ActiveReports.PageFooter)
        ' Page header slots 0 to 80 follow. Line1 at 12 and LineHead at 49 are the only Line
        ' controls among them; the rest are Labels and TextBoxes.
        Me.Label6 = CType(Me.PageHeader.Controls(0), DataDynamics.ActiveReports.Label)
        Me.Label5 = CType(Me.PageHeader.Controls(1), DataDynamics.ActiveReports.Label)
        Me.txtTotalPage = CType(Me.PageHeader.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.txtPage = CType(Me.PageHeader.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.txtSEQ = CType(Me.PageHeader.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.txtVer = CType(Me.PageHeader.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.txtPGMID = CType(Me.PageHeader.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.Label4 = CType(Me.PageHeader.Controls(7), DataDynamics.ActiveReports.Label)
        Me.Label3 = CType(Me.PageHeader.Controls(8), DataDynamics.ActiveReports.Label)
        Me.Label1 = CType(Me.PageHeader.Controls(9), DataDynamics.ActiveReports.Label)
        Me.lblDATE = CType(Me.PageHeader.Controls(10), DataDynamics.ActiveReports.Label)
        Me.txtHead = CType(Me.PageHeader.Controls(11), DataDynamics.ActiveReports.TextBox)
        Me.Line1 = CType(Me.PageHeader.Controls(12), DataDynamics.ActiveReports.Line)
        Me.lbl1 = CType(Me.PageHeader.Controls(13), DataDynamics.ActiveReports.Label)
        Me.lbl2 = CType(Me.PageHeader.Controls(14), DataDynamics.ActiveReports.Label)
        Me.lbl3 = CType(Me.PageHeader.Controls(15), DataDynamics.ActiveReports.Label)
        Me.lbl4 = CType(Me.PageHeader.Controls(16), DataDynamics.ActiveReports.Label)
        Me.lbl5 = CType(Me.PageHeader.Controls(17), DataDynamics.ActiveReports.Label)
        Me.lbl6 = CType(Me.PageHeader.Controls(18), DataDynamics.ActiveReports.Label)
        Me.lbl1Kara = CType(Me.PageHeader.Controls(19), DataDynamics.ActiveReports.Label)
        Me.lbl2Kara = CType(Me.PageHeader.Controls(20), DataDynamics.ActiveReports.Label)
        Me.lbl4Kara = CType(Me.PageHeader.Controls(21), DataDynamics.ActiveReports.Label)
        Me.lbl3Kara = CType(Me.PageHeader.Controls(22), DataDynamics.ActiveReports.Label)
        Me.lbl1From = CType(Me.PageHeader.Controls(23), DataDynamics.ActiveReports.Label)
        Me.lbl1To = CType(Me.PageHeader.Controls(24), DataDynamics.ActiveReports.Label)
        Me.lbl2From = CType(Me.PageHeader.Controls(25), DataDynamics.ActiveReports.Label)
        Me.lbl2To = CType(Me.PageHeader.Controls(26), DataDynamics.ActiveReports.Label)
        Me.lbl3From = CType(Me.PageHeader.Controls(27), DataDynamics.ActiveReports.Label)
        Me.lbl4From = CType(Me.PageHeader.Controls(28), DataDynamics.ActiveReports.Label)
        Me.lbl3To = CType(Me.PageHeader.Controls(29), DataDynamics.ActiveReports.Label)
        Me.lbl4To = CType(Me.PageHeader.Controls(30), DataDynamics.ActiveReports.Label)
        Me.lbl5Kara = CType(Me.PageHeader.Controls(31), DataDynamics.ActiveReports.Label)
        Me.lbl6Kara = CType(Me.PageHeader.Controls(32), DataDynamics.ActiveReports.Label)
        Me.lbl5From = CType(Me.PageHeader.Controls(33), DataDynamics.ActiveReports.Label)
        Me.lbl6From = CType(Me.PageHeader.Controls(34), DataDynamics.ActiveReports.Label)
        Me.lbl5To = CType(Me.PageHeader.Controls(35), DataDynamics.ActiveReports.Label)
        Me.lbl6To = CType(Me.PageHeader.Controls(36), DataDynamics.ActiveReports.Label)
        Me.lbl7 = CType(Me.PageHeader.Controls(37), DataDynamics.ActiveReports.Label)
        Me.lbl8 = CType(Me.PageHeader.Controls(38), DataDynamics.ActiveReports.Label)
        Me.lbl7Kara = CType(Me.PageHeader.Controls(39), DataDynamics.ActiveReports.Label)
        Me.lbl8Kara = CType(Me.PageHeader.Controls(40), DataDynamics.ActiveReports.Label)
        Me.lbl7From = CType(Me.PageHeader.Controls(41), DataDynamics.ActiveReports.Label)
        Me.lbl8From = CType(Me.PageHeader.Controls(42), DataDynamics.ActiveReports.Label)
        Me.lbl7To = CType(Me.PageHeader.Controls(43), DataDynamics.ActiveReports.Label)
        Me.lbl8To = CType(Me.PageHeader.Controls(44), DataDynamics.ActiveReports.Label)
        Me.lbl10 = CType(Me.PageHeader.Controls(45), DataDynamics.ActiveReports.Label)
        Me.lbl10From = CType(Me.PageHeader.Controls(46), DataDynamics.ActiveReports.Label)
        Me.lbl10To = CType(Me.PageHeader.Controls(47), DataDynamics.ActiveReports.Label)
        Me.lbl10Kara = CType(Me.PageHeader.Controls(48), DataDynamics.ActiveReports.Label)
        Me.LineHead = CType(Me.PageHeader.Controls(49), DataDynamics.ActiveReports.Line)
        Me.lbl12 = CType(Me.PageHeader.Controls(50), DataDynamics.ActiveReports.Label)
        Me.lbl11 = CType(Me.PageHeader.Controls(51), DataDynamics.ActiveReports.Label)
        Me.lbl13 = CType(Me.PageHeader.Controls(52), DataDynamics.ActiveReports.Label)
        Me.lbl9 = CType(Me.PageHeader.Controls(53), DataDynamics.ActiveReports.Label)
        Me.lbl9Kara = CType(Me.PageHeader.Controls(54), DataDynamics.ActiveReports.Label)
        Me.lbl9From = CType(Me.PageHeader.Controls(55), DataDynamics.ActiveReports.Label)
        Me.lbl9To = CType(Me.PageHeader.Controls(56), DataDynamics.ActiveReports.Label)
        ' The column heading labels sit in the layout in a mixed order (24, 23, 22, 21, 18, 17,
        ' 16, 13, 14, 15, then 07 to 12, 01 to 05, 19, 20, 06). The number in each name says
        ' nothing about its index, so each name must match its slot.
        Me.lblh24 = CType(Me.PageHeader.Controls(57), DataDynamics.ActiveReports.Label)
        Me.lblh23 = CType(Me.PageHeader.Controls(58), DataDynamics.ActiveReports.Label)
        Me.lblh22 = CType(Me.PageHeader.Controls(59), DataDynamics.ActiveReports.Label)
        Me.lblH21 = CType(Me.PageHeader.Controls(60), DataDynamics.ActiveReports.Label)
        Me.lblH18 = CType(Me.PageHeader.Controls(61), DataDynamics.ActiveReports.Label)
        Me.lblH17 = CType(Me.PageHeader.Controls(62), DataDynamics.ActiveReports.Label)
        Me.lblh16 = CType(Me.PageHeader.Controls(63), DataDynamics.ActiveReports.Label)
        Me.lblH13 = CType(Me.PageHeader.Controls(64), DataDynamics.ActiveReports.Label)
        Me.lblh14 = CType(Me.PageHeader.Controls(65), DataDynamics.ActiveReports.Label)
        Me.lblH15 = CType(Me.PageHeader.Controls(66), DataDynamics.ActiveReports.Label)
        Me.lblH07 = CType(Me.PageHeader.Controls(67), DataDynamics.ActiveReports.Label)
        Me.lblH08 = CType(Me.PageHeader.Controls(68), DataDynamics.ActiveReports.Label)
        Me.lblH09 = CType(Me.PageHeader.Controls(69), DataDynamics.ActiveReports.Label)
        Me.lblH10 = CType(Me.PageHeader.Controls(70), DataDynamics.ActiveReports.Label)
        Me.lblH11 = CType(Me.PageHeader.Controls(71), DataDynamics.ActiveReports.Label)
        Me.lblH12 = CType(Me.PageHeader.Controls(72), DataDynamics.ActiveReports.Label)
        Me.lblH01 = CType(Me.PageHeader.Controls(73), DataDynamics.ActiveReports.Label)
        Me.lblH02 = CType(Me.PageHeader.Controls(74), DataDynamics.ActiveReports.Label)
        Me.lblH03 = CType(Me.PageHeader.Controls(75), DataDynamics.ActiveReports.Label)
        Me.lblH04 = CType(Me.PageHeader.Controls(76), DataDynamics.ActiveReports.Label)
        Me.lblH05 = CType(Me.PageHeader.Controls(77), DataDynamics.ActiveReports.Label)
        Me.lblH19 = CType(Me.PageHeader.Controls(78), DataDynamics.ActiveReports.Label)
        Me.lblh20 = CType(Me.PageHeader.Controls(79), DataDynamics.ActiveReports.Label)
        Me.lblH06 = CType(Me.PageHeader.Controls(80), DataDynamics.ActiveReports.Label)
        ' Detail section slots 0 to 23 are all Labels. Slots 21 and 22 are lblURIAGE_U and
        ' lblSORI, whose visibility DataInitialize switches per mode.
        Me.Label8 = CType(Me.Detail.Controls(0), DataDynamics.ActiveReports.Label)
        Me.Label = CType(Me.Detail.Controls(1), DataDynamics.ActiveReports.Label)
        Me.Label2 = CType(Me.Detail.Controls(2), DataDynamics.ActiveReports.Label)
        Me.Label7 = CType(Me.Detail.Controls(3), DataDynamics.ActiveReports.Label)
        Me.Label9 = CType(Me.Detail.Controls(4), DataDynamics.ActiveReports.Label)
        Me.Label10 = CType(Me.Detail.Controls(5), DataDynamics.ActiveReports.Label)
        Me.Label11 = CType(Me.Detail.Controls(6), DataDynamics.ActiveReports.Label)
        Me.Label12 = CType(Me.Detail.Controls(7), DataDynamics.ActiveReports.Label)
        Me.Label13 = CType(Me.Detail.Controls(8), DataDynamics.ActiveReports.Label)
        Me.Label14 = CType(Me.Detail.Controls(9), DataDynamics.ActiveReports.Label)
        Me.Label15 = CType(Me.Detail.Controls(10), DataDynamics.ActiveReports.Label)
        Me.Label16 = CType(Me.Detail.Controls(11), DataDynamics.ActiveReports.Label)
        Me.Label17 = CType(Me.Detail.Controls(12), DataDynamics.ActiveReports.Label)
        Me.Label18 = CType(Me.Detail.Controls(13), DataDynamics.ActiveReports.Label)
        Me.Label19 = CType(Me.Detail.Controls(14), DataDynamics.ActiveReports.Label)
        Me.Label20 = CType(Me.Detail.Controls(15), DataDynamics.ActiveReports.Label)
        Me.lblTENPO = CType(Me.Detail.Controls(16), DataDynamics.ActiveReports.Label)
        Me.lblTENPONM = CType(Me.Detail.Controls(17), DataDynamics.ActiveReports.Label)
        Me.lblSYOHN = CType(Me.Detail.Controls(18), DataDynamics.ActiveReports.Label)
        Me.lblEOSCD = CType(Me.Detail.Controls(19), DataDynamics.ActiveReports.Label)
        Me.lblSYOHNNM = CType(Me.Detail.Controls(20), DataDynamics.ActiveReports.Label)
        Me.lblURIAGE_U = CType(Me.Detail.Controls(21), DataDynamics.ActiveReports.Label)
        Me.lblSORI = CType(Me.Detail.Controls(22), DataDynamics.ActiveReports.Label)
        Me.BUMNRI = CType(Me.Detail.Controls(23), DataDynamics.ActiveReports.Label)
    End Sub
#End Region

    ''' <summary>
    ''' Runs once before the first FetchData. It sets up page-number display, fills the header,
    ''' registers every unbound field FetchData will write, picks the source table and its row count
    ''' from gintRbn1_Type, and sets the per-run values that stay the same on every record. The
    ''' header fill has to come before the visibility switch for lblH19 and lblh20 further down,
    ''' because that switch is what hides them in quantity mode after sub検索条件設定処理 has given them
    ''' text.
    ''' </summary>
    Private Sub RptMT5141_Out_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DataInitialize
        '枚数0制御

        If gintIniTotalPage = 1 Then    　'総ページ
            ' With gintIniTotalPage = 1 only the total page count is shown. Label6 is moved to
            ' left 9.66, txtPage and Label5 are hidden, and txtTotalPage uses SummaryRunning.All
            ' so its value runs across the whole report instead of per group or page.
            Me.Label6.Left = 9.66      '1
            Me.txtTotalPage.SummaryRunning = DataDynamics.ActiveReports.SummaryRunning.All
            Me.txtPage.Visible = False
            Me.Label5.Visible = False
        End If

        'ヘッダー設定
        Call sub検索条件設定処理()

        ' Unbound field names must be registered before any Fields("...").Value access, including
        ' the TITLE and header assignments below, or the lookup fails. FetchData writes the
        ' row-dependent fields starting at TENPO.
        Fields.Add("PGMID")    'プログラムID
        Fields.Add("VER")     'バージョン
        Fields.Add("SEQ")     'シーケンス
        Fields.Add("DATE")     '印字時刻
        Fields.Add("TITLE")    'TITLE

        Fields.Add("TENPO")    '店舗

        Fields.Add("TENPONM")
        Fields.Add("SYOHN")
        Fields.Add("EOSCD")
        Fields.Add("SYOHNNM")
        Fields.Add("BUNRI")
        Fields.Add("BUMON")
        Fields.Add("BUMONNM")
        Fields.Add("SIIRE")
        Fields.Add("SIIRENM")
        Fields.Add("MAKER")
        Fields.Add("MAKERNM")
        ' TEIKA through EZAIKO carry amounts or quantities; FetchData formats all of them with
        ' thousands separators.
        Fields.Add("TEIKA")
        Fields.Add("BAIKA")
        Fields.Add("GENKA")
        Fields.Add("SZAIKO")
        Fields.Add("SIR")
        Fields.Add("URIAGE")
        Fields.Add("URIAGE_U")
        Fields.Add("SORI")
        Fields.Add("IDO")
        Fields.Add("FURI")
        Fields.Add("ROSU")
        Fields.Add("EZAIKO")

        ' Resets the stripe counter so each run starts on the WhiteSmoke band, regardless of the
        ' field initializer.
        i = 0

        ' Mode 1 reads gdtbSub_Kin and shows the two extra detail columns lblURIAGE_U and lblSORI
        ' with their headings lblH19 and lblh20. Any other value, not only 2, reads gdtbSub_Suu
        ' and hides all four. FetchData branches on the same test, so the row count taken here
        ' belongs to the table it will read.
        If gintRbn1_Type = 1 Then
            Fields("TITLE").Value = "商品別商品データ(金額)"
            mintDitailMax = gdtbSub_Kin.Rows.Count
            Me.lblH19.Visible = True
            Me.lblh20.Visible = True
            Me.lblURIAGE_U.Visible = True
            Me.lblSORI.Visible = True
        Else
            Fields("TITLE").Value = "商品別商品データ(数量)"
            mintDitailMax = gdtbSub_Suu.Rows.Count
            Me.lblH19.Visible = False
            Me.lblh20.Visible = False
            Me.lblURIAGE_U.Visible = False
            Me.lblSORI.Visible = False
        End If
        ' Hands the detail row count to element 0 of gFrm問合せ表示.CntFP.mcntFPintPbar before any row
        ' is fetched; with an empty table this is 0.
        gFrm問合せ表示.CntFP.mcntFPintPbar(0) = mintDitailMax

        ' Like TITLE above, these values are set once here and never written by FetchData, so
        ' every record and page carries the same program ID, version, sequence and print time.
        Fields("PGMID").Value = gstrPGMID     'プログラムID
        Fields("VER").Value = gstrVER                                'バージョン
        ' mintPrintSEQ_999 is printed as a plain integer with no separators and no padding, e.g.
        ' 1234 gives "1234" and 7 gives "7".
        Fields("SEQ").Value = Format(gobjCommDB.mintPrintSEQ_999, "#######0")  'シーケンス
        ' The kanji prefix is literal text inside the pattern, so the result is the prefix
        ' followed by year, month and day with their kanji markers and a 24-hour time. The clock
        ' is read once, here at initialization, not per page.
        Fields("DATE").Value = Format(Now, "印字日時 : yyyy年MM月dd日 HH:mm:ss")   '印字時刻
    End Sub

    ''' <summary>
    ''' Called by the engine for each record. While mintI is below mintDitailMax, it copies row
    ''' mintI of the selected table into the unbound fields, advances mintI and reports EOF = False
    ''' so a detail is printed. Once mintI reaches the count, it reports EOF = True and returns
    ''' without touching the fields. Example: with 2 rows, the calls with mintI 0 and 1 emit
    ''' records, and the third call tests 2 &gt; 1 and ends the data. With 0 rows, the first call
    ''' tests 0 &gt; -1 and ends at once.
    ''' </summary>
    Private Sub RptMT5141_Out_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles Me.FetchData

        If mintI > mintDitailMax - 1 Then
            eArgs.EOF = True
            Exit Sub
        Else
            ' Must branch on gintRbn1_Type exactly as DataInitialize did, because mintDitailMax
            ' was counted from that table. Reading a shorter table with the other table's count
            ' would make Rows(mintI) throw IndexOutOfRangeException.
            If gintRbn1_Type = 1 Then
                Row_M = gdtbSub_Kin.Rows(mintI)
            Else
                Row_M = gdtbSub_Suu.Rows(mintI)
            End If

            ' Codes are converted with CInt or CLng and re-formatted with "#0", which drops
            ' grouping and leading zeros, e.g. a stored "00012" becomes "12". Each of these
            ' columns must hold a numeric value: a DBNull or non-numeric cell makes the conversion
            ' throw and stops the run.
            Fields("TENPO").Value = Format(CInt(Row_M.Item("TENPO")), "#0")
            ' Store code 99999 marks the all-store total row. It prints the fixed caption instead
            ' of calling gFnc店舗名称取得, so no name lookup is made for that code.
            If CInt(Row_M.Item("TENPO")) = 99999 Then
                Fields("TENPONM").Value = "店舗合計"
            Else
                Fields("TENPONM").Value = gFnc店舗名称取得(CInt(Row_M.Item("TENPO")))
            End If
            ' SYOHN and EOSCD go through CLng rather than CInt, so they accept values above
            ' 2,147,483,647, which would overflow CInt.
            Fields("SYOHN").Value = Format(CLng(Row_M.Item("SYOHN")), "#0")
            Fields("EOSCD").Value = Format(CLng(Row_M.Item("EOSCD")), "#0")
            ' The product name comes from the NAME column. CStr throws on DBNull, so a row without
            ' a name stops the run.
            Fields("SYOHNNM").Value = CStr(Row_M.Item("NAME"))
            Fields("BUNRI").Value = Format(CInt(Row_M.Item("BUNRI")), "#0")
            Fields("BUMON").Value = Format(CInt(Row_M.Item("BUMON")), "#0")
            ' Each of these codes is converted twice: once for display, and once to look up its
            ' name through the matching name function. The lookups run once per record.
            Fields("BUMONNM").Value = gFnc部門名称取得(CInt(Row_M.Item("BUMON")))
            Fields("SIIRE").Value = Format(CInt(Row_M.Item("SIIRE")), "#0")
            Fields("SIIRENM").Value = gFnc仕入名称取得(CInt(Row_M.Item("SIIRE")))
            Fields("MAKER").Value = Format(CInt(Row_M.Item("MAKER")), "#0")
            Fields("MAKERNM").Value = gFncメーカー名称取得(CInt(Row_M.Item("MAKER")))
            ' Amounts go through CDec and then "#,##0", which groups thousands and rounds off the
            ' fraction, e.g. 1234567.4 prints as "1,234,567" and -1500 as "-1,500". The
            ' field-to-column mapping does not follow the names here: BAIKA is read from UKIN and
            ' GENKA from DKIN.
            Fields("TEIKA").Value = Format(CDec(Row_M.Item("TEIKA")), "#,##0")
            Fields("BAIKA").Value = Format(CDec(Row_M.Item("UKIN")), "#,##0")
            Fields("GENKA").Value = Format(CDec(Row_M.Item("DKIN")), "#,##0")
            Fields("SZAIKO").Value = Format(CDec(Row_M.Item("SZAIKO")), "#,##0")
            Fields("SIR").Value = Format(CDec(Row_M.Item("SIR")), "#,##0")
            Fields("URIAGE").Value = Format(CDec(Row_M.Item("URIAGE")), "#,##0")
            ' URIAGE_U and SORI are filled in both modes, but their detail labels are visible only
            ' when gintRbn1_Type is 1. The columns must still exist in gdtbSub_Suu, or the Item
            ' lookup throws ArgumentException.
            Fields("URIAGE_U").Value = Format(CDec(Row_M.Item("URIAGE_U")), "#,##0")
            Fields("SORI").Value = Format(CDec(Row_M.Item("SORI")), "#,##0")
            Fields("IDO").Value = Format(CDec(Row_M.Item("IDO")), "#,##0")
            Fields("FURI").Value = Format(CDec(Row_M.Item("FURI")), "#,##0")
            Fields("ROSU").Value = Format(CDec(Row_M.Item("ROSU")), "#,##0")
            Fields("EZAIKO").Value = Format(CDec(Row_M.Item("EZAIKO")), "#,##0")
            ' mintI advances only after every field is set, so a conversion failure part-way
            ' leaves it on the same row.
            mintI = mintI + 1
            eArgs.EOF = False
        End If
    End Sub

    ''' <summary>
    ''' Runs as each detail section is laid out, using the text already in the detail labels. It
    ''' adds a navigation bookmark for the row, then alternates the section background using i.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format

        ' The bookmark text is the store code and name, a backslash, then the product code, EOS
        ' code and product name. ActiveReports treats the backslash as a level break, so each
        ' product is nested under its store in the bookmark tree. The codes are re-parsed with
        ' CLng, so empty or non-numeric label text throws here. For example, store 12 and product
        ' 345 give a parent "店舗：12 <name>" and a child "商品:345 <code> <name>".
        Me.Detail.AddBookmark("店舗：" & Format(CLng(Me.lblTENPO.Text), "#0") & " " & Me.lblTENPONM.Text & "\商品:" & Format(CLng(Me.lblSYOHN.Text), "#0") & " " & Format(CLng(Me.lblEOSCD.Text), "#0") & " " & Me.lblSYOHNNM.Text)

        '行間の背景色を変える
        If i Mod 2 = 0 Then
            ' Even values of i (0, 2, 4, ...) get WhiteSmoke and odd values get White. Since i is
            ' reset to 0, the first, third and fifth details are shaded.
            Me.Detail.BackColor = System.Drawing.Color.WhiteSmoke
        Else
            Me.Detail.BackColor = System.Drawing.Color.White
        End If
        ' i only grows once per formatted detail, so the banding follows detail order across page
        ' breaks instead of restarting on each page.
        i = i + 1
    End Sub

    ''' <summary>
    ''' Fills every header area that depends on the user's selections. It collects the active range
    ''' conditions into a table, orders them by POSY, and writes at most ten into the numbered
    ''' condition labels. It then fills the three radio-choice labels and the 24 column headings.
    ''' DataInitialize calls it before choosing the mode, so visibility changes made there override
    ''' anything set here.
    ''' </summary>
    Private Sub sub検索条件設定処理()
        Dim dtbTilet_New As New DataTable
        Dim intMakeIdx As Integer
        Dim dtbTitle_AfterSort As DataTable

        ' Gives the empty table its five columns and defaults. This must come before Sub検索条件格納,
        ' because NewRow there needs the schema.
        Call subdtbTilet_New_Set(dtbTilet_New)
        ' Starts at -1 and Sub検索条件格納 adds one per stored row, so it ends as the index of the last
        ' row. With no conditions it stays -1 and the display loop runs zero times.
        intMakeIdx = -1
        Sub検索条件格納(dtbTilet_New, intMakeIdx)

        '格納したデータを出力順でソートする。

        Dim dvTilet As DataView = dtbTilet_New.DefaultView
        ' Clone copies only the schema, column defaults included, so the sorted copy has the same
        ' columns. Rows are then imported one by one in view order.
        dtbTitle_AfterSort = dtbTilet_New.Clone

        ' Sorting on POSY ascending puts the conditions in their configured output order. For
        ' example, items with POSY 30, 10 and 20 come out as 10, 20, 30, so the item with POSY 10
        ' takes the first label slot.
        dvTilet.Sort = " POSY "
        Dim crItem As DataRowView
        For Each crItem In dvTilet
            dtbTitle_AfterSort.ImportRow(crItem.Row)
        Next
        ' The unsorted table is emptied and the variable is switched to the sorted copy. The row
        ' count is unchanged, so intMakeIdx still indexes the last row.
        dtbTilet_New.Clear()
        dtbTilet_New = dtbTitle_AfterSort

        '検索条件表示 
        Sub検索条件設定(dtbTilet_New, intMakeIdx)
        ' Drops the reference once the labels are filled; nothing below uses the table.
        dtbTilet_New = Nothing

        'ラジオボックス設定 
        Dim intRbnI As Integer = 2
        ' Radio group 2 drives lbl11 with gintRbn2_Type, group 1 drives lbl12 with gintRbn1_Type,
        ' and group 3 drives lbl13 with gintRbn3_Type; the label numbers do not follow the group
        ' numbers. A label is shown only when its group's mintFlag is 1. Its text becomes the
        ' group name, two spaces, then the name of whichever option 1 to 8 matches the current
        ' choice.
        If gudtラジオボックス項目Data(intRbnI).mintFlag = 1 Then
            Me.lbl11.Visible = True
            ' A choice outside 1 to 8 matches no Case, so lbl11 is made visible with its layout
            ' text unchanged.
            Select Case gintRbn2_Type
                Case 1
                    Me.lbl11.Text = gudtラジオボックス項目Data(intRbnI).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRbnI).mstrchkNm1
                Case 2
                    Me.lbl11.Text = gudtラジオボックス項目Data(intRbnI).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRbnI).mstrchkNm2
                Case 3
                    Me.lbl11.Text = gudtラジオボックス項目Data(intRbnI).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRbnI).mstrchkNm3
                Case 4
                    Me.lbl11.Text = gudtラジオボックス項目Data(intRbnI).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRbnI).mstrchkNm4
                Case 5
                    Me.lbl11.Text = gudtラジオボックス項目Data(intRbnI).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRbnI).mstrchkNm5
                Case 6
                    Me.lbl11.Text = gudtラジオボックス項目Data(intRbnI).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRbnI).mstrchkNm6
                Case 7
                    Me.lbl11.Text = gudtラジオボックス項目Data(intRbnI).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRbnI).mstrchkNm7
                Case 8
                    Me.lbl11.Text = gudtラジオボックス項目Data(intRbnI).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRbnI).mstrchkNm8
            End Select
        End If



        intRbnI = 1
        ' gintRbn1_Type here is the same value that picks amount or quantity mode, so lbl12 names
        ' the mode the detail rows are read in.
        If gudtラジオボックス項目Data(intRbnI).mintFlag = 1 Then
            Me.lbl12.Visible = True
            Select Case gintRbn1_Type
                Case 1
                    Me.lbl12.Text = gudtラジオボックス項目Data(intRbnI).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRbnI).mstrchkNm1
                Case 2
                    Me.lbl12.Text = gudtラジオボックス項目Data(intRbnI).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRbnI).mstrchkNm2
                Case 3
                    Me.lbl12.Text = gudtラジオボックス項目Data(intRbnI).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRbnI).mstrchkNm3
                Case 4
                    Me.lbl12.Text = gudtラジオボックス項目Data(intRbnI).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRbnI).mstrchkNm4
                Case 5
                    Me.lbl12.Text = gudtラジオボックス項目Data(intRbnI).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRbnI).mstrchkNm5
                Case 6
                    Me.lbl12.Text = gudtラジオボックス項目Data(intRbnI).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRbnI).mstrchkNm6
                Case 7
                    Me.lbl12.Text = gudtラジオボックス項目Data(intRbnI).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRbnI).mstrchkNm7
                Case 8
                    Me.lbl12.Text = gudtラジオボックス項目Data(intRbnI).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRbnI).mstrchkNm8
            End Select
        End If

        intRbnI = 3
        ' Group 3 follows the same pattern; when its mintFlag is not 1, lbl13 keeps its layout
        ' visibility and text.
        If gudtラジオボックス項目Data(intRbnI).mintFlag = 1 Then
            Me.lbl13.Visible = True
            Select Case gintRbn3_Type
                Case 1
                    Me.lbl13.Text = gudtラジオボックス項目Data(intRbnI).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRbnI).mstrchkNm1
                Case 2
                    Me.lbl13.Text = gudtラジオボックス項目Data(intRbnI).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRbnI).mstrchkNm2
                Case 3
                    Me.lbl13.Text = gudtラジオボックス項目Data(intRbnI).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRbnI).mstrchkNm3
                Case 4
                    Me.lbl13.Text = gudtラジオボックス項目Data(intRbnI).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRbnI).mstrchkNm4
                Case 5
                    Me.lbl13.Text = gudtラジオボックス項目Data(intRbnI).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRbnI).mstrchkNm5
                Case 6
                    Me.lbl13.Text = gudtラジオボックス項目Data(intRbnI).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRbnI).mstrchkNm6
                Case 7
                    Me.lbl13.Text = gudtラジオボックス項目Data(intRbnI).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRbnI).mstrchkNm7
                Case 8
                    Me.lbl13.Text = gudtラジオボックス項目Data(intRbnI).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRbnI).mstrchkNm8
            End Select
        End If

        '帳票ヘッダーの設定 
        Dim intI As Integer = 1

        ' All 24 column headings come from entry 1 of gudt帳票ヘッダー項目Data, mapping mstrHeaderNm1 to
        ' 24 onto lblH01 to lblh24. lblH19 and lblh20 get text in both modes; DataInitialize hides
        ' them afterwards in quantity mode.
        Me.lblH01.Text = gudt帳票ヘッダー項目Data(intI).mstrHeaderNm1
        Me.lblH02.Text = gudt帳票ヘッダー項目Data(intI).mstrHeaderNm2
        Me.lblH03.Text = gudt帳票ヘッダー項目Data(intI).mstrHeaderNm3
        Me.lblH04.Text = gudt帳票ヘッダー項目Data(intI).mstrHeaderNm4
        Me.lblH05.Text = gudt帳票ヘッダー項目Data(intI).mstrHeaderNm5
        Me.lblH06.Text = gudt帳票ヘッダー項目Data(intI).mstrHeaderNm6
        Me.lblH07.Text = gudt帳票ヘッダー項目Data(intI).mstrHeaderNm7
        Me.lblH08.Text = gudt帳票ヘッダー項目Data(intI).mstrHeaderNm8
        Me.lblH09.Text = gudt帳票ヘッダー項目Data(intI).mstrHeaderNm9
        Me.lblH10.Text = gudt帳票ヘッダー項目Data(intI).mstrHeaderNm10
        Me.lblH11.Text = gudt帳票ヘッダー項目Data(intI).mstrHeaderNm11
        Me.lblH12.Text = gudt帳票ヘッダー項目Data(intI).mstrHeaderNm12
        Me.lblH13.Text = gudt帳票ヘッダー項目Data(intI).mstrHeaderNm13
        Me.lblh14.Text = gudt帳票ヘッダー項目Data(intI).mstrHeaderNm14
        Me.lblH15.Text = gudt帳票ヘッダー項目Data(intI).mstrHeaderNm15
        Me.lblh16.Text = gudt帳票ヘッダー項目Data(intI).mstrHeaderNm16
        Me.lblH17.Text = gudt帳票ヘッダー項目Data(intI).mstrHeaderNm17
        Me.lblH18.Text = gudt帳票ヘッダー項目Data(intI).mstrHeaderNm18
        Me.lblH19.Text = gudt帳票ヘッダー項目Data(intI).mstrHeaderNm19
        Me.lblh20.Text = gudt帳票ヘッダー項目Data(intI).mstrHeaderNm20
        Me.lblH21.Text = gudt帳票ヘッダー項目Data(intI).mstrHeaderNm21
        Me.lblh22.Text = gudt帳票ヘッダー項目Data(intI).mstrHeaderNm22
        Me.lblh23.Text = gudt帳票ヘッダー項目Data(intI).mstrHeaderNm23
        Me.lblh24.Text = gudt帳票ヘッダー項目Data(intI).mstrHeaderNm24


    End Sub
    '************************************************************************************************
    '　処 理 名：検索条件格納用テーブルセット処理
    '　関 数 名：subdtbTilet_New_Set
    '　書    式：Private Sub subdtbTilet_New_Set(ByRef dtbtitle As DataTable)
    '　機能　　：検索条件格納用テーブルセット
    '************************************************************************************************
    Private Sub subdtbTilet_New_Set(ByRef dtbtitle As DataTable)

        '2024/05/09 仕様変更対応 print_rangeの出力順設定およびprint_range_headerの取得ここから
        dtbtitle.Clear()
        ' Adds the columns to the table passed in. Calling this twice on the same table would
        ' throw DuplicateNameException, because the Clear above removes rows, not columns.
        dtbtitle.Columns.Add("NAME", GetType(String))
        '2024/01/22 仕様変更対応 print_rangeの出力順設定およびprint_range_headerの取得ここから
        dtbtitle.Columns.Add("POSY", GetType(Integer))
        dtbtitle.Columns.Add("FROM", GetType(String))
        ' The column is named "To", but the rows below write "TO". DataColumnCollection falls back
        ' to a case-insensitive match when no exact name exists, so both refer to this column.
        dtbtitle.Columns.Add("To", GetType(String))
        ' Sub検索条件設定 uses TOFLAG to decide whether the upper bound and its separator label appear;
        ' only the value 1 shows them.
        dtbtitle.Columns.Add("TOFLAG", GetType(Integer))


        ' The defaults let a row skip TO and TOFLAG: such rows get "" and 0, so Sub検索条件設定 prints
        ' only the lower bound. POSY defaults to 0, which sorts before any positive POSY.
        dtbtitle.Columns("NAME").DefaultValue = ""
        '2024/01/22 仕様変更対応 print_rangeの出力順設定およびprint_range_headerの取得ここから
        dtbtitle.Columns("POSY").DefaultValue = 0
        '2024/01/22 仕様変更対応 print_rangeの出力順設定およびprint_range_headerの取得ここまで
        dtbtitle.Columns("FROM").DefaultValue = ""
        dtbtitle.Columns("To").DefaultValue = ""
        dtbtitle.Columns("TOFLAG").DefaultValue = 0


    End Sub

    ''' <summary>
    ''' Walks the 26 condition items on gFrmプリント範囲 in item order and appends one row for each active
    ''' item. Each row takes the item's display name with "*" removed, its output position mintPosY,
    ''' and its From/To text from the matching form text boxes. intJ is passed ByRef and raised by
    ''' one for every row added, so the caller learns the last row index. Print order is set by the
    ''' POSY sort afterwards, not by item order here.
    ''' </summary>
    Private Sub Sub検索条件格納(ByRef dtbTitle As DataTable, ByRef intJ As Integer)

        Dim intI As Integer
        Dim Row As DataRow

        ' Item numbers 1 to 26 are fixed by the Select below; a number without a Case adds
        ' nothing.
        For intI = 1 To 26

            ' The With block reaches gudt項目Data through gFrmプリント範囲, and the text boxes are read
            ' through the same name, so both come from the same form instance.
            With gFrmプリント範囲

                Select Case intI
                    Case 1  '店舗

                        ' The store row is added when its flag is 1 or when gintIni処理店舗 is not
                        ' 99999. The To text and TOFLAG are copied only when gintIni処理店舗 is 99999;
                        ' otherwise TO stays "" and TOFLAG 0, and only the From store prints. The
                        ' two tests in this case are independent, so flag 10 or 11 with
                        ' gintIni処理店舗 other than 99999 adds both a range row and a 自由選択 row for
                        ' the store.
                        If .gudt項目Data(intI).mintFlag = 1 Or gintIni処理店舗 <> 99999 Then

                            intJ = intJ + 1
                            Row = dtbTitle.NewRow()
                            '2024/01/22 仕様変更対応 print_rangeの出力順設定およびprint_range_headerの取得ここから
                            Row.Item("POSY") = .gudt項目Data(intI).mintPosY

                            ' Replace strips every asterisk from the configured name, e.g. "店舗*"
                            ' becomes "店舗".
                            Row.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            Row.Item("FROM") = gFrmプリント範囲.txt店舗From.Text

                            If gintIni処理店舗 = 99999 Then
                                Row.Item("TO") = gFrmプリント範囲.txt店舗To.Text
                                Row.Item("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            End If
                            dtbTitle.Rows.Add(Row)


                        End If

                        ' Flag 10 or 11 records a free selection. FROM carries the fixed text
                        ' 自由選択, TO is blank and TOFLAG is 0, so the header shows only that text.
                        ' Items 1, 6, 7, 8 and 19 have this branch; the other items ignore flags
                        ' 10 and 11.
                        If .gudt項目Data(intI).mintFlag = 10 Or .gudt項目Data(intI).mintFlag = 11 Then
                            intJ = intJ + 1
                            Row = dtbTitle.NewRow()
                            '2024/01/22 仕様変更対応 print_rangeの出力順設定およびprint_range_headerの取得ここから
                            Row.Item("POSY") = .gudt項目Data(intI).mintPosY

                            Row.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            Row.Item("FROM") = "自由選択"
                            Row.Item("TO") = ""
                            Row.Item("TOFLAG") = 0
                            dtbTitle.Rows.Add(Row)

                        End If


                    Case 2  '年月
                        ' Year-month tests the visibility of lbl年月 on the form instead of
                        ' mintFlag, and always copies From, To and TOFLAG.
                        If gFrmプリント範囲.lbl年月.Visible = True Then

                            intJ = intJ + 1
                            Row = dtbTitle.NewRow()
                            '2024/01/22 仕様変更対応 print_rangeの出力順設定およびprint_range_headerの取得ここから
                            Row.Item("POSY") = .gudt項目Data(intI).mintPosY

                            Row.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            Row.Item("FROM") = gFrmプリント範囲.txt年月From.Text
                            Row.Item("TO") = gFrmプリント範囲.txt年月To.Text
                            Row.Item("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(Row)

                        End If

                    Case 3  '日付

                        If .gudt項目Data(intI).mintFlag = 1 Then

                            intJ = intJ + 1
                            Row = dtbTitle.NewRow()
                            '2024/01/22 仕様変更対応 print_rangeの出力順設定およびprint_range_headerの取得ここから
                            Row.Item("POSY") = .gudt項目Data(intI).mintPosY

                            Row.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            Row.Item("FROM") = gFrmプリント範囲.txt日付From.Text
                            ' The upper bound is copied only while txt日付To is visible. When it is
                            ' hidden, TO and TOFLAG keep their defaults, so a single-date
                            ' condition prints only its From text.
                            If gFrmプリント範囲.txt日付To.Visible = True Then
                                Row.Item("TO") = gFrmプリント範囲.txt日付To.Text
                                Row.Item("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            End If
                            dtbTitle.Rows.Add(Row)


                        End If
                    Case 4  '大分類

                        ' This shape repeats for every item without a free-selection branch: flag
                        ' 1 adds one row with the item's own From and To text and its configured
                        ' TOFLAG, and any other flag adds nothing.
                        If .gudt項目Data(intI).mintFlag = 1 Then

                            intJ = intJ + 1
                            Row = dtbTitle.NewRow()
                            '2024/01/22 仕様変更対応 print_rangeの出力順設定およびprint_range_headerの取得ここから
                            Row.Item("POSY") = .gudt項目Data(intI).mintPosY

                            Row.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")

                            Row.Item("FROM") = gFrmプリント範囲.txt大分類From.Text
                            Row.Item("TO") = gFrmプリント範囲.txt大分類To.Text
                            Row.Item("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(Row)

                        End If
                    Case 5  '分類

                        If .gudt項目Data(intI).mintFlag = 1 Then

                            intJ = intJ + 1
                            Row = dtbTitle.NewRow()
                            '2024/01/22 仕様変更対応 print_rangeの出力順設定およびprint_range_headerの取得ここから
                            Row.Item("POSY") = .gudt項目Data(intI).mintPosY

                            Row.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")

                            Row.Item("FROM") = gFrmプリント範囲.txt分類From.Text
                            Row.Item("TO") = gFrmプリント範囲.txt分類To.Text
                            Row.Item("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(Row)

                        End If

                    Case 6  '部門

                        If .gudt項目Data(intI).mintFlag = 1 Then

                            intJ = intJ + 1
                            Row = dtbTitle.NewRow()
                            '2024/01/22 仕様変更対応 print_rangeの出力順設定およびprint_range_headerの取得ここから
                            Row.Item("POSY") = .gudt項目Data(intI).mintPosY

                            Row.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")

                            Row.Item("FROM") = gFrmプリント範囲.txt部門From.Text
                            Row.Item("TO") = gFrmプリント範囲.txt部門To.Text
                            Row.Item("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(Row)

                        End If
                        ' A flag cannot be both 1 and 10 or 11, so the department item adds at
                        ' most one row, unlike the store item.
                        If .gudt項目Data(intI).mintFlag = 10 Or .gudt項目Data(intI).mintFlag = 11 Then
                            intJ = intJ + 1
                            Row = dtbTitle.NewRow()
                            '2024/01/22 仕様変更対応 print_rangeの出力順設定およびprint_range_headerの取得ここから
                            Row.Item("POSY") = .gudt項目Data(intI).mintPosY

                            Row.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            Row.Item("FROM") = "自由選択"
                            Row.Item("TO") = ""
                            Row.Item("TOFLAG") = 0
                            dtbTitle.Rows.Add(Row)

                        End If

                    Case 7  '仕入先

                        If .gudt項目Data(intI).mintFlag = 1 Then

                            intJ = intJ + 1
                            Row = dtbTitle.NewRow()
                            '2024/01/22 仕様変更対応 print_rangeの出力順設定およびprint_range_headerの取得ここから
                            Row.Item("POSY") = .gudt項目Data(intI).mintPosY

                            Row.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")

                            Row.Item("FROM") = gFrmプリント範囲.txt仕入先From.Text
                            Row.Item("TO") = gFrmプリント範囲.txt仕入先To.Text
                            Row.Item("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(Row)

                        End If
                        If .gudt項目Data(intI).mintFlag = 10 Or .gudt項目Data(intI).mintFlag = 11 Then

                            intJ = intJ + 1
                            Row = dtbTitle.NewRow()
                            '2024/01/22 仕様変更対応 print_rangeの出力順設定およびprint_range_headerの取得ここから
                            Row.Item("POSY") = .gudt項目Data(intI).mintPosY

                            Row.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            Row.Item("FROM") = "自由選択"
                            Row.Item("TO") = ""
                            Row.Item("TOFLAG") = 0
                            dtbTitle.Rows.Add(Row)

                        End If

                    Case 8  'メーカー
                        If .gudt項目Data(intI).mintFlag = 1 Then

                            intJ = intJ + 1
                            Row = dtbTitle.NewRow()
                            '2024/01/22 仕様変更対応 print_rangeの出力順設定およびprint_range_headerの取得ここから
                            Row.Item("POSY") = .gudt項目Data(intI).mintPosY

                            Row.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")

                            Row.Item("FROM") = gFrmプリント範囲.txtメーカーFrom.Text
                            Row.Item("TO") = gFrmプリント範囲.txtメーカーTo.Text
                            Row.Item("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(Row)

                        End If
                        If .gudt項目Data(intI).mintFlag = 10 Or .gudt項目Data(intI).mintFlag = 11 Then

                            intJ = intJ + 1
                            Row = dtbTitle.NewRow()
                            '2024/01/22 仕様変更対応 print_rangeの出力順設定およびprint_range_headerの取得ここから
                            Row.Item("POSY") = .gudt項目Data(intI).mintPosY

                            Row.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            Row.Item("FROM") = "自由選択"
                            Row.Item("TO") = ""
                            Row.Item("TOFLAG") = 0
                            dtbTitle.Rows.Add(Row)

                        End If

                    Case 9  '商品
                        If .gudt項目Data(intI).mintFlag = 1 Then

                            intJ = intJ + 1
                            Row = dtbTitle.NewRow()
                            '2024/01/22 仕様変更対応 print_rangeの出力順設定およびprint_range_headerの取得ここから
                            Row.Item("POSY") = .gudt項目Data(intI).mintPosY

                            Row.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")

                            Row.Item("FROM") = gFrmプリント範囲.txt商品From.Text
                            Row.Item("TO") = gFrmプリント範囲.txt商品To.Text
                            Row.Item("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(Row)

                        End If

                    Case 10  '得意先
                        If .gudt項目Data(intI).mintFlag = 1 Then

                            intJ = intJ + 1
                            Row = dtbTitle.NewRow()
                            '2024/01/22 仕様変更対応 print_rangeの出力順設定およびprint_range_headerの取得ここから
                            Row.Item("POSY") = .gudt項目Data(intI).mintPosY

                            Row.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")

                            Row.Item("FROM") = gFrmプリント範囲.txt得意先From.Text
                            Row.Item("TO") = gFrmプリント範囲.txt得意先To.Text
                            Row.Item("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(Row)

                        End If

                    Case 11  '担当者
                        If .gudt項目Data(intI).mintFlag = 1 Then

                            intJ = intJ + 1
                            Row = dtbTitle.NewRow()
                            '2024/01/22 仕様変更対応 print_rangeの出力順設定およびprint_range_headerの取得ここから
                            Row.Item("POSY") = .gudt項目Data(intI).mintPosY

                            Row.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")

                            Row.Item("FROM") = gFrmプリント範囲.txt担当者From.Text
                            Row.Item("TO") = gFrmプリント範囲.txt担当者To.Text
                            Row.Item("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(Row)

                        End If

                    Case 12  'クラス
                        If .gudt項目Data(intI).mintFlag = 1 Then

                            intJ = intJ + 1
                            Row = dtbTitle.NewRow()
                            '2024/01/22 仕様変更対応 print_rangeの出力順設定およびprint_range_headerの取得ここから
                            Row.Item("POSY") = .gudt項目Data(intI).mintPosY

                            Row.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")

                            Row.Item("FROM") = gFrmプリント範囲.txtクラスFrom.Text
                            Row.Item("TO") = gFrmプリント範囲.txtクラスTo.Text
                            Row.Item("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(Row)

                        End If

                    Case 13  '委託
                        If .gudt項目Data(intI).mintFlag = 1 Then

                            intJ = intJ + 1
                            Row = dtbTitle.NewRow()
                            '2024/01/22 仕様変更対応 print_rangeの出力順設定およびprint_range_headerの取得ここから
                            Row.Item("POSY") = .gudt項目Data(intI).mintPosY

                            Row.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")

                            Row.Item("FROM") = gFrmプリント範囲.txt委託From.Text
                            Row.Item("TO") = gFrmプリント範囲.txt委託To.Text
                            Row.Item("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(Row)

                        End If

                    Case 14  'レポート
                        If .gudt項目Data(intI).mintFlag = 1 Then

                            intJ = intJ + 1
                            Row = dtbTitle.NewRow()
                            '2024/01/22 仕様変更対応 print_rangeの出力順設定およびprint_range_headerの取得ここから
                            Row.Item("POSY") = .gudt項目Data(intI).mintPosY

                            Row.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")

                            Row.Item("FROM") = gFrmプリント範囲.txtレポートFrom.Text
                            Row.Item("TO") = gFrmプリント範囲.txtレポートTo.Text
                            Row.Item("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(Row)

                        End If
                    Case 15  'レジ
                        If .gudt項目Data(intI).mintFlag = 1 Then

                            intJ = intJ + 1
                            Row = dtbTitle.NewRow()
                            '2024/01/22 仕様変更対応 print_rangeの出力順設定およびprint_range_headerの取得ここから
                            Row.Item("POSY") = .gudt項目Data(intI).mintPosY

                            Row.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")

                            Row.Item("FROM") = gFrmプリント範囲.txtレジFrom.Text
                            Row.Item("TO") = gFrmプリント範囲.txtレジTo.Text
                            Row.Item("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(Row)

                        End If

                    Case 16  '品番
                        If .gudt項目Data(intI).mintFlag = 1 Then

                            intJ = intJ + 1
                            Row = dtbTitle.NewRow()
                            '2024/01/22 仕様変更対応 print_rangeの出力順設定およびprint_range_headerの取得ここから
                            Row.Item("POSY") = .gudt項目Data(intI).mintPosY

                            Row.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")

                            Row.Item("FROM") = gFrmプリント範囲.txt品番From.Text
                            ' The To box is written here as txt品番to; Visual Basic names are
                            ' case-insensitive, so this is the same control whatever case it is
                            ' declared with.
                            Row.Item("TO") = gFrmプリント範囲.txt品番to.Text
                            Row.Item("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(Row)

                        End If

                    Case 17  'カラー
                        If .gudt項目Data(intI).mintFlag = 1 Then

                            intJ = intJ + 1
                            Row = dtbTitle.NewRow()
                            '2024/01/22 仕様変更対応 print_rangeの出力順設定およびprint_range_headerの取得ここから
                            Row.Item("POSY") = .gudt項目Data(intI).mintPosY

                            Row.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")

                            Row.Item("FROM") = gFrmプリント範囲.txtカラーFrom.Text
                            Row.Item("TO") = gFrmプリント範囲.txtカラーTo.Text
                            Row.Item("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(Row)

                        End If
                    Case 18  'サイズ
                        If .gudt項目Data(intI).mintFlag = 1 Then

                            intJ = intJ + 1
                            Row = dtbTitle.NewRow()
                            '2024/01/22 仕様変更対応 print_rangeの出力順設定およびprint_range_headerの取得ここから
                            Row.Item("POSY") = .gudt項目Data(intI).mintPosY

                            Row.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")

                            Row.Item("FROM") = gFrmプリント範囲.txtサイズFrom.Text
                            Row.Item("TO") = gFrmプリント範囲.txtサイズTo.Text
                            Row.Item("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(Row)

                        End If

                    Case 19  '季節
                        If .gudt項目Data(intI).mintFlag = 1 Then

                            intJ = intJ + 1
                            Row = dtbTitle.NewRow()
                            '2024/01/22 仕様変更対応 print_rangeの出力順設定およびprint_range_headerの取得ここから
                            Row.Item("POSY") = .gudt項目Data(intI).mintPosY

                            Row.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")

                            Row.Item("FROM") = gFrmプリント範囲.txt季節From.Text
                            Row.Item("TO") = gFrmプリント範囲.txt季節To.Text
                            Row.Item("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(Row)

                        End If

                        If .gudt項目Data(intI).mintFlag = 10 Or .gudt項目Data(intI).mintFlag = 11 Then


                            intJ = intJ + 1
                            Row = dtbTitle.NewRow()
                            '2024/01/22 仕様変更対応 print_rangeの出力順設定およびprint_range_headerの取得ここから
                            Row.Item("POSY") = .gudt項目Data(intI).mintPosY

                            Row.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            Row.Item("FROM") = "自由選択"
                            Row.Item("TO") = ""
                            Row.Item("TOFLAG") = 0

                            dtbTitle.Rows.Add(Row)

                            '2024/01/22 仕様変更対応 print_rangeの出力順設定およびprint_range_headerの取得ここまで
                        End If

                    ' Items 20 to 24 each read their own From/To text box pair, from txt年月日From/To
                    ' through txt年月日５From/To.
                    Case 20  '基準日付
                        If .gudt項目Data(intI).mintFlag = 1 Then

                            intJ = intJ + 1
                            Row = dtbTitle.NewRow()
                            '2024/01/22 仕様変更対応 print_rangeの出力順設定およびprint_range_headerの取得ここから
                            Row.Item("POSY") = .gudt項目Data(intI).mintPosY

                            Row.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")

                            Row.Item("FROM") = gFrmプリント範囲.txt年月日From.Text
                            Row.Item("TO") = gFrmプリント範囲.txt年月日To.Text
                            Row.Item("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(Row)

                        End If
                    Case 21  '基準日付２
                        If .gudt項目Data(intI).mintFlag = 1 Then

                            intJ = intJ + 1
                            Row = dtbTitle.NewRow()
                            '2024/01/22 仕様変更対応 print_rangeの出力順設定およびprint_range_headerの取得ここから
                            Row.Item("POSY") = .gudt項目Data(intI).mintPosY

                            Row.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")

                            Row.Item("FROM") = gFrmプリント範囲.txt年月日２From.Text
                            Row.Item("TO") = gFrmプリント範囲.txt年月日２To.Text
                            Row.Item("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(Row)

                        End If
                    Case 22  '基準日付３
                        If .gudt項目Data(intI).mintFlag = 1 Then

                            intJ = intJ + 1
                            Row = dtbTitle.NewRow()
                            '2024/01/22 仕様変更対応 print_rangeの出力順設定およびprint_range_headerの取得ここから
                            Row.Item("POSY") = .gudt項目Data(intI).mintPosY

                            Row.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")

                            Row.Item("FROM") = gFrmプリント範囲.txt年月日３From.Text
                            Row.Item("TO") = gFrmプリント範囲.txt年月日３To.Text
                            Row.Item("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(Row)

                        End If
                    Case 23  '基準日付４
                        If .gudt項目Data(intI).mintFlag = 1 Then

                            intJ = intJ + 1
                            Row = dtbTitle.NewRow()
                            '2024/01/22 仕様変更対応 print_rangeの出力順設定およびprint_range_headerの取得ここから
                            Row.Item("POSY") = .gudt項目Data(intI).mintPosY

                            Row.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")

                            Row.Item("FROM") = gFrmプリント範囲.txt年月日４From.Text
                            Row.Item("TO") = gFrmプリント範囲.txt年月日４To.Text
                            Row.Item("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(Row)

                        End If
                    Case 24  '基準日付５
                        If .gudt項目Data(intI).mintFlag = 1 Then

                            intJ = intJ + 1
                            Row = dtbTitle.NewRow()
                            '2024/01/22 仕様変更対応 print_rangeの出力順設定およびprint_range_headerの取得ここから
                            Row.Item("POSY") = .gudt項目Data(intI).mintPosY

                            Row.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")

                            Row.Item("FROM") = gFrmプリント範囲.txt年月日５From.Text
                            Row.Item("TO") = gFrmプリント範囲.txt年月日５To.Text
                            Row.Item("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(Row)

                        End If
                    Case 25  'カラー名称
                        If .gudt項目Data(intI).mintFlag = 1 Then

                            intJ = intJ + 1
                            Row = dtbTitle.NewRow()
                            '2024/01/22 仕様変更対応 print_rangeの出力順設定およびprint_range_headerの取得ここから
                            Row.Item("POSY") = .gudt項目Data(intI).mintPosY

                            Row.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")

                            Row.Item("FROM") = gFrmプリント範囲.txtカラー名称From.Text
                            Row.Item("TO") = gFrmプリント範囲.txtカラー名称To.Text
                            Row.Item("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(Row)

                        End If
                    ' Items 25 and 26 end the loop. Any stored row that falls after the tenth in
                    ' POSY order is later dropped by Sub検索条件設定.
                    Case 26  'サイズ名称
                        If .gudt項目Data(intI).mintFlag = 1 Then

                            intJ = intJ + 1
                            Row = dtbTitle.NewRow()
                            '2024/01/22 仕様変更対応 print_rangeの出力順設定およびprint_range_headerの取得ここから
                            Row.Item("POSY") = .gudt項目Data(intI).mintPosY

                            Row.Item("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")

                            Row.Item("FROM") = gFrmプリント範囲.txtサイズ名称From.Text
                            Row.Item("TO") = gFrmプリント範囲.txtサイズ名称To.Text
                            Row.Item("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(Row)

                        End If
                        '2024/05/09 仕様変更対応 print_rangeの出力順設定およびprint_range_headerの取得ここまで

                End Select
            End With
        Next

    End Sub

    '************************************************************************************************
    '　処 理 名：検索条件設定処理
    '　関 数 名：Sub検索条件設定
    '　書    式：Private Sub Sub検索条件設定(ByVal dtbTitle As DataTable, ByVal intmax As Integer)
    '　機能　　：検索条件表示 
    '************************************************************************************************
    Private Sub Sub検索条件設定(ByVal dtbTitle As DataTable, ByVal intmax As Integer)

        ' Copies rows 0 to intmax of the POSY-sorted table into the ten numbered label groups. Row
        ' k goes to lbl(k+1) and lbl(k+1)From, plus lbl(k+1)Kara and lbl(k+1)To when TOFLAG is 1.
        ' intmax must be the last valid row index, since a larger value would make Rows(intI)
        ' throw. Rows with index 10 or more fall to Case Else and are dropped; for example, 12
        ' conditions print the ten with the lowest POSY values.
        Dim Row As DataRow
        Dim intI As Integer

        ' With intmax = -1 the body never runs, and every condition label keeps its layout
        ' visibility.
        For intI = 0 To intmax

            Row = dtbTitle.Rows(intI)

            Select Case intI
                Case 0  '１行目

                    ' Only TOFLAG = 1 reveals the separator and the upper bound. 0 leaves them in
                    ' their layout state, so a stored TO text is not shown.
                    If CInt(Row.Item("TOFLAG")) = 1 Then
                        Me.lbl1Kara.Visible = True
                        Me.lbl1To.Visible = True
                        ' Row.Item returns Object, and Option Strict Off lets it be assigned to
                        ' Text. DBNull would fail that conversion; the column defaults give unset
                        ' cells "" instead.
                        Me.lbl1To.Text = Row.Item("TO")
                    End If

                    Me.lbl1.Visible = True
                    Me.lbl1From.Visible = True
                    ' NAME and FROM are always shown for a stored row; for a free selection, FROM
                    ' holds 自由選択.
                    Me.lbl1.Text = Row.Item("NAME")
                    Me.lbl1From.Text = Row.Item("FROM")

                Case 1  '２行目
                    If CInt(Row.Item("TOFLAG")) = 1 Then
                        Me.lbl2Kara.Visible = True
                        Me.lbl2To.Visible = True
                        Me.lbl2To.Text = Row.Item("TO")
                    End If

                    Me.lbl2.Visible = True
                    Me.lbl2From.Visible = True
                    Me.lbl2.Text = Row.Item("NAME")
                    Me.lbl2From.Text = Row.Item("FROM")

                Case 2  '３行目

                    If CInt(Row.Item("TOFLAG")) = 1 Then
                        Me.lbl3Kara.Visible = True
                        Me.lbl3To.Visible = True
                        Me.lbl3To.Text = Row.Item("TO")
                    End If

                    Me.lbl3.Visible = True
                    Me.lbl3From.Visible = True
                    Me.lbl3.Text = Row.Item("NAME")
                    Me.lbl3From.Text = Row.Item("FROM")

                Case 3  '４行目
                    If CInt(Row.Item("TOFLAG")) = 1 Then
                        Me.lbl4Kara.Visible = True
                        Me.lbl4To.Visible = True
                        Me.lbl4To.Text = Row.Item("TO")
                    End If

                    Me.lbl4.Visible = True
                    Me.lbl4From.Visible = True
                    Me.lbl4.Text = Row.Item("NAME")
                    Me.lbl4From.Text = Row.Item("FROM")

                Case 4  '5行目
                    If CInt(Row.Item("TOFLAG")) = 1 Then
                        Me.lbl5Kara.Visible = True
                        Me.lbl5To.Visible = True
                        Me.lbl5To.Text = Row.Item("TO")
                    End If

                    Me.lbl5.Visible = True
                    Me.lbl5From.Visible = True
                    Me.lbl5.Text = Row.Item("NAME")
                    Me.lbl5From.Text = Row.Item("FROM")

                Case 5  '6行目
                    If CInt(Row.Item("TOFLAG")) = 1 Then
                        Me.lbl6Kara.Visible = True
                        Me.lbl6To.Visible = True
                        Me.lbl6To.Text = Row.Item("TO")
                    End If

                    Me.lbl6.Visible = True
                    Me.lbl6From.Visible = True
                    Me.lbl6.Text = Row.Item("NAME")
                    Me.lbl6From.Text = Row.Item("FROM")

                Case 6  '7行目
                    If CInt(Row.Item("TOFLAG")) = 1 Then
                        Me.lbl7Kara.Visible = True
                        Me.lbl7To.Visible = True
                        Me.lbl7To.Text = Row.Item("TO")
                    End If

                    Me.lbl7.Visible = True
                    Me.lbl7From.Visible = True
                    Me.lbl7.Text = Row.Item("NAME")
                    Me.lbl7From.Text = Row.Item("FROM")

                Case 7  '8行目
                    If CInt(Row.Item("TOFLAG")) = 1 Then
                        Me.lbl8Kara.Visible = True
                        Me.lbl8To.Visible = True
                        Me.lbl8To.Text = Row.Item("TO")
                    End If

                    Me.lbl8.Visible = True
                    Me.lbl8From.Visible = True
                    Me.lbl8.Text = Row.Item("NAME")
                    Me.lbl8From.Text = Row.Item("FROM")

                Case 8  '9行目

                    If CInt(Row.Item("TOFLAG")) = 1 Then
                        Me.lbl9Kara.Visible = True
                        Me.lbl9To.Visible = True
                        Me.lbl9To.Text = Row.Item("TO")
                    End If

                    Me.lbl9.Visible = True
                    Me.lbl9From.Visible = True
                    Me.lbl9.Text = Row.Item("NAME")
                    Me.lbl9From.Text = Row.Item("FROM")

                ' The tenth row is the last with a label group. Each index maps to a fixed slot,
                ' so slots are filled strictly in sorted order with no gaps.
                Case 9  '10行目
                    If CInt(Row.Item("TOFLAG")) = 1 Then
                        Me.lbl10Kara.Visible = True
                        Me.lbl10To.Visible = True
                        Me.lbl10To.Text = Row.Item("TO")
                    End If

                    Me.lbl10.Visible = True
                    Me.lbl10From.Visible = True
                    Me.lbl10.Text = Row.Item("NAME")
                    Me.lbl10From.Text = Row.Item("FROM")

                ' Rows from index 10 upward are skipped without an error.
                Case Else
            End Select
        Next

    End Sub

End Class
