''' <summary>
''' 帳票出力画面: the report window. gintPrintType 1 preview, 2 print, 3 PDF of RptMT5141_Out;
''' 11, 12, 13 the same of RptMT5141_OutT.
''' </summary>
Public Class mFrmRptPrint
    Inherits System.Windows.Forms.Form
End Class
