' Stand-in for the suite's aggregation fetch (Frm集計明細.mFrm集計明細): it runs the fetch on the
' filters and items it is given against the database stand-in and fills gudtOutTable_1.
Imports System.Threading.Tasks
Imports Npgsql

Namespace Frm集計明細

    Public Structure udtPara基本
        Public blnWhereFlag As Boolean
        Public lngFrom As Long
        Public lngTo As Long
        Public intGroup As Integer
    End Structure

    Public Structure udtPara取得
        Public blnGetFlag As Boolean
        Public intTotal41 As Integer
    End Structure

    Public Structure udtPara明細
        Public blnGetFlag As Boolean
    End Structure

    Public Structure udtParaヒント
        Public strHinto As String
    End Structure

    ''' <summary>
    ''' The aggregation fetch. ShowDialog shows a small progress window, runs one query on gcnnMate
    ''' built from the filters (gPara基本, the free lists), the group keys (gPara基本.intGroup &gt;= 0,
    ''' in that order) and the items (gPara取得), puts one row per group into gudtOutTable_1 and
    ''' closes. gblnCancel is True when the fetch was cancelled or failed.
    ''' Items and their output columns (amounts *_DKEI at cost, signed as the stock moves):
    '''  68 store product master: TENPOJAN_KOSU department, TENPOJAN_RITU supplier, TENPOJAN_COUNT
    '''     maker, TENPOJAN_NAME, TENPOJAN_DKEIN list price, TENPOJAN_URKEI cost price,
    '''     TENPOJAN_DKEI selling price;
    '''  53 purchases less returns SIRALL_*; 51 sales quantity URIALL_KOSU; 3 sales URIALL_DKEI and
    '''     URIALL_URKEI (at the selling price); 18 moves IDO_O_* / IDO_I_*; 20 transfers FUR_O_* /
    '''     FUR_I_*; 17 stock-take loss ZAI_R_*; 19 stock correction ZAI_T_*: over the date filter;
    '''  41 stock total TOT1_KOSU, TOT1_DKEI: the sum, each times its intTotal41, of the items 1
    '''     opening balance, 7 purchases, 8 moves, 9 transfers, 10 losses, 11 sales and 12 purchase
    '''     returns over all days before gPara基本(1).lngFrom.
    ''' </summary>
    Public Class mFrm集計明細
        Inherits Form

        Public gcnnMate As Npgsql.NpgsqlConnection
        Public gintDataTableNo As Integer
        Public gintBaraType As Integer
        Public gblnFrmDisp As Boolean
        Public gintTanaDate As Integer
        Public gblnCancel As Boolean

        Public gPara基本(40) As udtPara基本
        Public gPara取得(100) As udtPara取得
        Public gPara明細(40) As udtPara明細
        Public gParaヒント(20) As udtParaヒント

        Public gudtOutTable_1 As New DataTable

        Public mblnTenpoFree, mblnBumonFree, mblnSiireFree, mblnMakerFree, mblnKisetuFree As Boolean
        Public mintTENPO_Free_MAX, mintBUMON_Free_MAX, mintSIIRE_Free_MAX, mintMAKER_Free_MAX, mintKISETU_Free_MAX As Integer
        Public mudtTENPO_SET(), mudtBUMON_SET(), mudtSIIRE_SET(), mudtMAKER_SET(), mudtKISETU_SET() As Long

#Region "項目カタログ"
        ' 取得元: M 店舗別商品マスタ tenpojan, U 売上 urtzm, S 仕入 sitzm, I 移動等 idotz
        Private Structure udt出力列
            Public intItem As Integer       ' 取得項目 gPara取得(n)
            Public strName As String        ' 出力列名
            Public strSource As String      ' 取得元
            Public strExpr As String        ' 式（t: 取得元の行, m: 商品マスタ）
            Public strType As String        ' SQL の型
        End Structure

        Private Shared ReadOnly mudt出力列() As udt出力列 = {
            New udt出力列 With {.intItem = 68, .strName = "TENPOJAN_KOSU", .strSource = "M", .strExpr = "m.bumon", .strType = "integer"},
            New udt出力列 With {.intItem = 68, .strName = "TENPOJAN_RITU", .strSource = "M", .strExpr = "m.siire", .strType = "integer"},
            New udt出力列 With {.intItem = 68, .strName = "TENPOJAN_COUNT", .strSource = "M", .strExpr = "m.maker", .strType = "integer"},
            New udt出力列 With {.intItem = 68, .strName = "TENPOJAN_NAME", .strSource = "M", .strExpr = "m.name", .strType = "text"},
            New udt出力列 With {.intItem = 68, .strName = "TENPOJAN_DKEIN", .strSource = "M", .strExpr = "m.teika", .strType = "numeric"},
            New udt出力列 With {.intItem = 68, .strName = "TENPOJAN_URKEI", .strSource = "M", .strExpr = "m.genka", .strType = "numeric"},
            New udt出力列 With {.intItem = 68, .strName = "TENPOJAN_DKEI", .strSource = "M", .strExpr = "m.baika", .strType = "numeric"},
            New udt出力列 With {.intItem = 53, .strName = "SIRALL_KOSU", .strSource = "S", .strExpr = "CASE t.kbn WHEN 1 THEN t.kosu WHEN 2 THEN -t.kosu END", .strType = "numeric"},
            New udt出力列 With {.intItem = 53, .strName = "SIRALL_DKEI", .strSource = "S", .strExpr = "CASE t.kbn WHEN 1 THEN t.dkei WHEN 2 THEN -t.dkei END", .strType = "numeric"},
            New udt出力列 With {.intItem = 51, .strName = "URIALL_KOSU", .strSource = "U", .strExpr = "t.kosu", .strType = "numeric"},
            New udt出力列 With {.intItem = 3, .strName = "URIALL_DKEI", .strSource = "U", .strExpr = "t.dkei", .strType = "numeric"},
            New udt出力列 With {.intItem = 3, .strName = "URIALL_URKEI", .strSource = "U", .strExpr = "t.urkei", .strType = "numeric"},
            New udt出力列 With {.intItem = 18, .strName = "IDO_O_KOSU", .strSource = "I", .strExpr = "CASE t.kbn WHEN 2 THEN t.kosu END", .strType = "numeric"},
            New udt出力列 With {.intItem = 18, .strName = "IDO_O_DKEI", .strSource = "I", .strExpr = "CASE t.kbn WHEN 2 THEN t.dkei END", .strType = "numeric"},
            New udt出力列 With {.intItem = 18, .strName = "IDO_I_KOSU", .strSource = "I", .strExpr = "CASE t.kbn WHEN 3 THEN t.kosu END", .strType = "numeric"},
            New udt出力列 With {.intItem = 18, .strName = "IDO_I_DKEI", .strSource = "I", .strExpr = "CASE t.kbn WHEN 3 THEN t.dkei END", .strType = "numeric"},
            New udt出力列 With {.intItem = 20, .strName = "FUR_O_KOSU", .strSource = "I", .strExpr = "CASE t.kbn WHEN 4 THEN t.kosu END", .strType = "numeric"},
            New udt出力列 With {.intItem = 20, .strName = "FUR_O_DKEI", .strSource = "I", .strExpr = "CASE t.kbn WHEN 4 THEN t.dkei END", .strType = "numeric"},
            New udt出力列 With {.intItem = 20, .strName = "FUR_I_KOSU", .strSource = "I", .strExpr = "CASE t.kbn WHEN 5 THEN t.kosu END", .strType = "numeric"},
            New udt出力列 With {.intItem = 20, .strName = "FUR_I_DKEI", .strSource = "I", .strExpr = "CASE t.kbn WHEN 5 THEN t.dkei END", .strType = "numeric"},
            New udt出力列 With {.intItem = 17, .strName = "ZAI_R_KOSU", .strSource = "I", .strExpr = "CASE t.kbn WHEN 6 THEN t.kosu END", .strType = "numeric"},
            New udt出力列 With {.intItem = 17, .strName = "ZAI_R_DKEI", .strSource = "I", .strExpr = "CASE t.kbn WHEN 6 THEN t.dkei END", .strType = "numeric"},
            New udt出力列 With {.intItem = 19, .strName = "ZAI_T_KOSU", .strSource = "I", .strExpr = "CASE t.kbn WHEN 7 THEN t.kosu END", .strType = "numeric"},
            New udt出力列 With {.intItem = 19, .strName = "ZAI_T_DKEI", .strSource = "I", .strExpr = "CASE t.kbn WHEN 7 THEN t.dkei END", .strType = "numeric"}}

        ''' <summary>
        ''' A part of the stock total 41: its item, source and the kbn values it takes ("" all).
        ''' </summary>
        Private Structure udt在庫構成
            Public intItem As Integer
            Public strSource As String
            Public str区分 As String
            Public Sub New(ByVal intItem As Integer, ByVal strSource As String, ByVal str区分 As String)
                Me.intItem = intItem : Me.strSource = strSource : Me.str区分 = str区分
            End Sub
        End Structure

        Private Shared ReadOnly mudt在庫構成() As udt在庫構成 = {
            New udt在庫構成(1, "I", "1"), New udt在庫構成(7, "S", "1"), New udt在庫構成(8, "I", "2,3"),
            New udt在庫構成(9, "I", "4,5"), New udt在庫構成(10, "I", "6"), New udt在庫構成(11, "U", ""),
            New udt在庫構成(12, "S", "2")}

        ''' <summary>
        ''' The kbn values each period item takes from its source ("" all).
        ''' </summary>
        Private Shared ReadOnly mdic区分 As New Dictionary(Of Integer, String) From {
            {53, "1,2"}, {51, ""}, {3, ""}, {18, "2,3"}, {20, "4,5"}, {17, "6"}, {19, "7"}}

        Private Shared ReadOnly mdicTable As New Dictionary(Of String, String) From {
            {"U", "urtzm"}, {"S", "sitzm"}, {"I", "idotz"}}
        Private Shared ReadOnly mdicヒント As New Dictionary(Of String, Integer) From {
            {"U", 4}, {"S", 6}, {"I", 8}}

        ''' <summary>
        ''' Filters and group keys: the column (X the driving row, m the product master, b the
        ''' department, r the 分類) and the group column name.
        ''' </summary>
        Private Shared ReadOnly mdic基本 As New Dictionary(Of Integer, String()) From {
            {1, {"X.date", ""}}, {3, {"X.tenpo", "GTENPO"}}, {4, {"r.daibunri", "GDAIBUNRI"}},
            {5, {"b.grup", "GBUNRI"}}, {6, {"m.bumon", "GBUMON"}}, {7, {"m.siire", "GSIIRE"}},
            {8, {"m.maker", "GMAKER"}}, {9, {"m.class", "GCLASS"}}, {10, {"X.jan", "GSYOHN"}},
            {11, {"X.tanto", ""}}, {29, {"m.kisetu", "GKISETU"}}}
#End Region

        Private ReadOnly mlblMsg As New Label With {.Text = "データを集計しています。", .Location = New Point(16, 16), .AutoSize = True}
        Private ReadOnly mpgbBar As New ProgressBar With {.Style = ProgressBarStyle.Marquee, .Location = New Point(16, 44), .Size = New Size(280, 18)}
        Private WithEvents mbtnCancel As New Button With {.Text = "中止", .Location = New Point(216, 74), .Size = New Size(80, 26)}
        Private WithEvents mtmrWait As New Timer With {.Interval = 50}
        Private mcmdSQL As NpgsqlCommand
        Private mtskSQL As Task(Of DataTable)
        Private mblnCancel要求 As Boolean

        Public Sub New()
            Text = "集計"
            FormBorderStyle = FormBorderStyle.FixedDialog
            ControlBox = False
            ShowInTaskbar = False
            StartPosition = FormStartPosition.CenterScreen
            ClientSize = New Size(312, 112)
            Controls.AddRange(New Control() {mlblMsg, mpgbBar, mbtnCancel})
            subPara_new()
        End Sub

        ''' <summary>
        ''' Clears every filter, free list, group key, item and hint.
        ''' </summary>
        Public Sub subPara_new()
            For i As Integer = 0 To gPara基本.Length - 1
                gPara基本(i) = New udtPara基本 With {.intGroup = -1}
            Next
            Array.Clear(gPara取得, 0, gPara取得.Length)
            Array.Clear(gPara明細, 0, gPara明細.Length)
            Array.Clear(gParaヒント, 0, gParaヒント.Length)
            mblnTenpoFree = False : mblnBumonFree = False : mblnSiireFree = False : mblnMakerFree = False : mblnKisetuFree = False
            mintTENPO_Free_MAX = 0 : mintBUMON_Free_MAX = 0 : mintSIIRE_Free_MAX = 0 : mintMAKER_Free_MAX = 0 : mintKISETU_Free_MAX = 0
            mudtTENPO_SET = New Long() {} : mudtBUMON_SET = New Long() {} : mudtSIIRE_SET = New Long() {}
            mudtMAKER_SET = New Long() {} : mudtKISETU_SET = New Long() {}
        End Sub

#Region "進行表示"
        Protected Overrides Sub OnShown(ByVal e As EventArgs)
            MyBase.OnShown(e)
            gblnCancel = False
            mblnCancel要求 = False
            mbtnCancel.Enabled = True
            gudtOutTable_1 = New DataTable
            Try
                mcmdSQL = FncSQL作成()
            Catch ex As Exception
                sub異常終了(ex)
                Exit Sub
            End Try
            Dim cmd As NpgsqlCommand = mcmdSQL
            mtskSQL = Task.Run(Function()
                                   Dim dtb As New DataTable
                                   Using da As New NpgsqlDataAdapter(cmd)
                                       da.Fill(dtb)
                                   End Using
                                   Return dtb
                               End Function)
            mtmrWait.Start()
        End Sub

        Private Sub mtmrWait_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mtmrWait.Tick
            If Not mtskSQL.IsCompleted Then Exit Sub
            mtmrWait.Stop()
            mcmdSQL.Dispose()
            If mblnCancel要求 Then
                gblnCancel = True
                Close()
            ElseIf mtskSQL.IsFaulted Then
                sub異常終了(mtskSQL.Exception.GetBaseException)
            Else
                gudtOutTable_1 = mtskSQL.Result
                Close()
            End If
        End Sub

        Private Sub mbtnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mbtnCancel.Click
            mblnCancel要求 = True
            mbtnCancel.Enabled = False
            mlblMsg.Text = "中止しています。"
            Try
                mcmdSQL.Cancel()
            Catch ex As Exception
                ' 終わった問合せは取り消せない：結果は捨てる
            End Try
        End Sub

        Private Sub sub異常終了(ByVal ex As Exception)
            gblnCancel = True
            MsgBox("集計できませんでした。" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation)
            Close()
        End Sub
#End Region

#Region "SQL作成"
        ''' <summary>
        ''' One query: a branch per source (the master, and each day table for the period items
        ''' and for the stock total), every branch giving the group keys and all output columns
        ''' (NULL where not its own), summed per group.
        ''' </summary>
        Private Function FncSQL作成() As NpgsqlCommand
            Dim cmd As New NpgsqlCommand With {.Connection = gcnnMate}
            Dim lst列 As List(Of udt出力列) = mudt出力列.Where(Function(c) gPara取得(c.intItem).blnGetFlag).ToList
            Dim bln在庫 As Boolean = gPara取得(41).blnGetFlag
            If bln在庫 Then
                lst列.Add(New udt出力列 With {.intItem = 41, .strName = "TOT1_KOSU", .strSource = "", .strExpr = "kosu", .strType = "numeric"})
                lst列.Add(New udt出力列 With {.intItem = 41, .strName = "TOT1_DKEI", .strSource = "", .strExpr = "dkei", .strType = "numeric"})
            End If

            Dim lstKey As List(Of Integer) = Enumerable.Range(0, gPara基本.Length).Where(Function(n) gPara基本(n).intGroup >= 0).OrderBy(Function(n) gPara基本(n).intGroup).ToList
            For Each n As Integer In lstKey
                If Not mdic基本.ContainsKey(n) OrElse mdic基本(n)(1) = "" Then Throw New ArgumentException("集計キー " & n & " は扱えません。")
            Next

            Dim lst枝 As New List(Of String)
            ' 商品マスタ
            If lst列.Any(Function(c) c.strSource = "M") Then
                lst枝.Add(Fnc枝作成(cmd, "M", lstKey, lst列, Function(c) If(c.strSource = "M", c.strExpr, Nothing), "", False))
            End If
            ' 期間の項目
            For Each strSrc As String In {"U", "S", "I"}
                Dim src As String = strSrc
                Dim lstItem As List(Of Integer) = lst列.Where(Function(c) c.strSource = src).Select(Function(c) c.intItem).Distinct.ToList
                If lstItem.Count = 0 Then Continue For
                Dim str区分 As String = If(lstItem.Any(Function(n) mdic区分(n) = ""), "", String.Join(",", lstItem.Select(Function(n) mdic区分(n))))
                lst枝.Add(Fnc枝作成(cmd, src, lstKey, lst列, Function(c) If(c.strSource = src, c.strExpr, Nothing), str区分, False))
            Next
            ' 在庫合計 41: 期間開始日より前の全日
            If bln在庫 Then
                cmd.Parameters.AddWithValue("d41", gPara基本(1).lngFrom)
                For Each strSrc As String In {"U", "S", "I"}
                    Dim src As String = strSrc
                    Dim lst構成 As List(Of udt在庫構成) = mudt在庫構成.Where(Function(p) p.strSource = src AndAlso gPara取得(p.intItem).blnGetFlag AndAlso gPara取得(p.intItem).intTotal41 <> 0).ToList
                    If lst構成.Count = 0 Then Continue For
                    ' 符号は各項目の intTotal41
                    Dim strSign As String = "CASE"
                    For Each p As udt在庫構成 In lst構成
                        cmd.Parameters.AddWithValue("s" & p.intItem, gPara取得(p.intItem).intTotal41)
                        strSign &= If(p.str区分 = "", " WHEN TRUE", " WHEN t.kbn IN (" & p.str区分 & ")") & " THEN @s" & p.intItem
                    Next
                    strSign &= " END"
                    Dim str区分 As String = If(lst構成.Any(Function(p) p.str区分 = ""), "", String.Join(",", lst構成.Select(Function(p) p.str区分)))
                    lst枝.Add(Fnc枝作成(cmd, src, lstKey, lst列, Function(c) If(c.intItem = 41, strSign & " * t." & c.strExpr, Nothing), str区分, True))
                Next
            End If
            If lst枝.Count = 0 Then Throw New ArgumentException("取得項目がありません。")

            Dim lstSel As New List(Of String)
            For i As Integer = 0 To lstKey.Count - 1
                lstSel.Add("f.k" & i & " AS """ & mdic基本(lstKey(i))(1) & """")
            Next
            For i As Integer = 0 To lst列.Count - 1
                Dim c As udt出力列 = lst列(i)
                If c.strType = "text" Then
                    lstSel.Add("COALESCE(MAX(f.c" & i & "), '') AS """ & c.strName & """")
                ElseIf c.strSource = "M" Then
                    lstSel.Add("COALESCE(MAX(f.c" & i & "), 0) AS """ & c.strName & """")
                Else
                    lstSel.Add("COALESCE(SUM(f.c" & i & "), 0) AS """ & c.strName & """")
                End If
            Next
            Dim strKeys As String = String.Join(", ", Enumerable.Range(0, lstKey.Count).Select(Function(i) "f.k" & i))
            cmd.CommandText = "SELECT " & String.Join(", ", lstSel) & " FROM (" & String.Join(" UNION ALL ", lst枝) & ") f" &
                If(lstKey.Count > 0, " GROUP BY " & strKeys & " ORDER BY " & strKeys, "")
            Return cmd
        End Function

        ''' <summary>
        ''' One branch: the rows of one source under the filters, with the group keys k0.. and the
        ''' output columns c0.. (the expression fncExpr gives, or NULL).
        ''' </summary>
        Private Function Fnc枝作成(ByVal cmd As NpgsqlCommand, ByVal strSrc As String, ByVal lstKey As List(Of Integer),
                                ByVal lst列 As List(Of udt出力列), ByVal fncExpr As Func(Of udt出力列, String),
                                ByVal str区分 As String, ByVal bln在庫 As Boolean) As String
            Dim strX As String = If(strSrc = "M", "m", "t")
            Dim lstSel As New List(Of String)
            For i As Integer = 0 To lstKey.Count - 1
                lstSel.Add("COALESCE(" & mdic基本(lstKey(i))(0).Replace("X.", strX & ".") & ", 0) AS k" & i)
            Next
            For i As Integer = 0 To lst列.Count - 1
                Dim strExpr As String = fncExpr(lst列(i))
                lstSel.Add(If(strExpr, "NULL::" & lst列(i).strType) & " AS c" & i)
            Next

            Dim strFrom As String
            If strSrc = "M" Then
                strFrom = " FROM tenpojan m"
            Else
                strFrom = " FROM " & mdicTable(strSrc) & " t LEFT JOIN tenpojan m ON m.kaisya = t.kaisya AND m.tenpo = t.tenpo AND m.jan = t.jan"
            End If
            strFrom &= " LEFT JOIN bumon b ON b.kaisya = m.kaisya AND b.bumon = m.bumon LEFT JOIN bunri r ON r.bunri = b.grup"

            Dim lstWhere As New List(Of String)
            If str区分 <> "" Then lstWhere.Add("t.kbn IN (" & str区分 & ")")
            If bln在庫 Then lstWhere.Add("t.date < @d41")
            For Each n As Integer In mdic基本.Keys
                If Not gPara基本(n).blnWhereFlag Then Continue For
                If strSrc = "M" AndAlso (n = 1 OrElse n = 11) Then Continue For
                If bln在庫 AndAlso n = 1 Then Continue For
                Dim strCol As String = mdic基本(n)(0).Replace("X.", strX & ".")
                Dim lngFree() As Long = Fnc自由選択(n)
                If lngFree IsNot Nothing Then
                    If Not cmd.Parameters.Contains("f" & n) Then cmd.Parameters.AddWithValue("f" & n, lngFree)
                    lstWhere.Add(strCol & " = ANY(@f" & n & ")")
                Else
                    If Not cmd.Parameters.Contains("a" & n) Then
                        cmd.Parameters.AddWithValue("a" & n, gPara基本(n).lngFrom)
                        cmd.Parameters.AddWithValue("b" & n, gPara基本(n).lngTo)
                    End If
                    lstWhere.Add(strCol & " BETWEEN @a" & n & " AND @b" & n)
                End If
            Next

            Return "SELECT " & Fncヒント(strSrc) & String.Join(", ", lstSel) & strFrom &
                If(lstWhere.Count > 0, " WHERE " & String.Join(" AND ", lstWhere), "")
        End Function

        ''' <summary>
        ''' The chosen codes of a free list that replaces the range of filter n, or Nothing.
        ''' </summary>
        Private Function Fnc自由選択(ByVal n As Integer) As Long()
            Dim blnFree As Boolean, intMax As Integer, lngSet() As Long
            Select Case n
                Case 3 : blnFree = mblnTenpoFree : intMax = mintTENPO_Free_MAX : lngSet = mudtTENPO_SET
                Case 6 : blnFree = mblnBumonFree : intMax = mintBUMON_Free_MAX : lngSet = mudtBUMON_SET
                Case 7 : blnFree = mblnSiireFree : intMax = mintSIIRE_Free_MAX : lngSet = mudtSIIRE_SET
                Case 8 : blnFree = mblnMakerFree : intMax = mintMAKER_Free_MAX : lngSet = mudtMAKER_SET
                Case 29 : blnFree = mblnKisetuFree : intMax = mintKISETU_Free_MAX : lngSet = mudtKISETU_SET
                Case Else : Return Nothing
            End Select
            If Not blnFree Then Return Nothing
            If lngSet Is Nothing Then Return New Long() {}
            Return lngSet.Take(intMax).ToArray
        End Function

        ''' <summary>
        ''' The hint of the source's table, as a comment in its SELECT.
        ''' </summary>
        Private Function Fncヒント(ByVal strSrc As String) As String
            If Not mdicヒント.ContainsKey(strSrc) Then Return ""
            Dim strHint As String = gParaヒント(mdicヒント(strSrc)).strHinto
            If String.IsNullOrWhiteSpace(strHint) Then Return ""
            strHint = strHint.Trim
            If strHint.StartsWith("/*") Then strHint = strHint.Substring(2)
            If strHint.EndsWith("*/") Then strHint = strHint.Substring(0, strHint.Length - 2)
            Return "/*" & strHint.Replace("*/", "").Replace("/*", "") & "*/ "
        End Function
#End Region

    End Class

End Namespace
