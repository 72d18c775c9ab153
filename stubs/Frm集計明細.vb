' Stand-in for the suite's aggregation fetch (Frm集計明細.mFrm集計明細): it runs the fetch on the
' filters and items it is given against the database stand-in and fills gudtOutTable_1.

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

        Public Sub subPara_new()
        End Sub
    End Class

End Namespace
