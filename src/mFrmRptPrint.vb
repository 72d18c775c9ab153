Imports DataDynamics.ActiveReports

''' <summary>
''' 帳票出力画面: the report window. gintPrintType 1 preview, 2 print, 3 PDF of RptMT5141_Out;
''' 11, 12, 13 the same of RptMT5141_OutT. Print and PDF close the window when done.
''' </summary>
Public Class mFrmRptPrint
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The viewer of the preview (types 1 and 11).
    ''' </summary>
    Private mViewer As New Viewer
    ''' <summary>
    ''' The report, run in Load.
    ''' </summary>
    Private mrptOut As ActiveReport

    Public Sub New()
        MyBase.New()
        Me.Text = gstrPGMID & " 帳票プレビュー"
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Size = New Size(1260, 980)
        Me.KeyPreview = True
        mViewer.Dock = DockStyle.Fill
        Me.Controls.Add(mViewer)
    End Sub

    '************************************************************************************************
    '　処 理 名：帳票作成
    '　機能　　：gintPrintType の帳票を作成し、プレビューならビューアーに渡す
    '************************************************************************************************
    Private Sub mFrmRptPrint_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Select Case gintPrintType
            Case 1, 2, 3        '商品別
                mrptOut = New RptMT5141_Out
            Case Else           '店舗別 (11, 12, 13)
                mrptOut = New RptMT5141_OutT
        End Select

        mrptOut.Run()

        If gintPrintType Mod 10 = 1 Then        '表示
            mViewer.Document = mrptOut.Document
        End If

    End Sub

    '************************************************************************************************
    '　処 理 名：即印字・ＰＤＦ出力
    '　機能　　：即印字は画面定義のプリンター（未設定なら共通設定のプリンター）へ、
    '　　　　　　ＰＤＦは選択されたファイルへ出力して画面を閉じる
    '************************************************************************************************
    Private Sub mFrmRptPrint_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Select Case gintPrintType Mod 10
            Case 2      '即印字
                Dim strPrinter As String = gstrPrinterNm
                If Len(Trim(strPrinter)) = 0 Then
                    strPrinter = gstrIniプリンター
                End If
                mrptOut.Document.Print(strPrinter)
                Me.Close()

            Case 3      'ＰＤＦ
                mrptOut.Document.ExportPdf(gobjCommDB.mstrCSV_Write_File_Name)
                Me.Close()
        End Select

    End Sub

    Private Sub mFrmRptPrint_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Esc, F1 で閉じる
        If e.KeyCode = Keys.Escape Or e.KeyCode = Keys.F1 Then
            Me.Close()
        End If
    End Sub

End Class
