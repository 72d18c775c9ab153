''' <summary>
''' F17 (Shift+F5) 設定 on the range screen: the printer of the screen definition.
''' </summary>
Public Class SettingsTests

    ''' <summary>
    ''' The definition file is read back as Shift_JIS so its Japanese tags can be matched.
    ''' </summary>
    Private Shared ReadOnly SJIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")

    ''' <summary>
    ''' Opens 設定 with Shift+F5, types the printer and answers with OK or Cancel; hands on the
    ''' header's printer afterwards.
    ''' </summary>
    Private Sub RunSettings(ByVal strPrinter As String, ByVal blnOK As Boolean, ByVal onHeader As Action(Of String))
        RunProgram(
            Function()
                Dim frm = Shown(Of Frmプリント範囲.mFrmプリント範囲)()
                If frm Is Nothing Then Return False
                ' Shift+F5 is the key combination the screen treats as F17 設定.
                PressKey(frm, Keys.F5 Or Keys.Shift)
                Return True
            End Function,
            Function()
                Dim dlg = Shown(Of FrmMT5141_設定)()
                If dlg Is Nothing Then Return False
                ' Single requires exactly one ComboBox and one matching button at the top level;
                ' otherwise the step throws.
                dlg.Controls.OfType(Of ComboBox).Single.Text = strPrinter
                dlg.Controls.OfType(Of Button).Single(Function(b) b.DialogResult = If(blnOK, DialogResult.OK, DialogResult.Cancel)).PerformClick()
                Return True
            End Function,
            Function()
                ' Waits for the dialog to close, then reads header field 11 of the range screen.
                If Shown(Of FrmMT5141_設定)() IsNot Nothing Then Return False
                onHeader(gFrmプリント範囲.CntHP.mcntHP_NAME(11))
                PressKey(gFrmプリント範囲, Keys.F1)
                Return True
            End Function)
    End Sub

    <Fact>
    Public Sub PrinterSetWithOKIsWrittenAndReadAtNextStart()
        ' Deleted so that this start writes a fresh definition file.
        If File.Exists(DefinitionFile) Then File.Delete(DefinitionFile)
        Try
            Dim strHeader As String = Nothing
            RunSettings("事務所プリンター", True, Sub(s) strHeader = s)
            Assert.Equal("事務所プリンター", strHeader)
            Assert.Contains("<Xmlプリンター>事務所プリンター</Xmlプリンター>", File.ReadAllText(DefinitionFile, SJIS))

            Dim strPrinterNm As String = Nothing
            ' A second run is the next start, so it shows whether the saved printer is read back.
            RunProgram(
                Function()
                    Dim frm = Shown(Of Frmプリント範囲.mFrmプリント範囲)()
                    If frm Is Nothing Then Return False
                    strPrinterNm = gstrPrinterNm
                    strHeader = frm.CntHP.mcntHP_NAME(11)
                    PressKey(frm, Keys.F1)
                    Return True
                End Function)
            Assert.Equal("事務所プリンター", strPrinterNm)
            Assert.Equal("事務所プリンター", strHeader)
        Finally
            ' Removed whatever the outcome, so other tests start without a definition file.
            File.Delete(DefinitionFile)
        End Try
    End Sub

    <Fact>
    Public Sub CancelChangesNothing()
        If File.Exists(DefinitionFile) Then File.Delete(DefinitionFile)
        Try
            Dim strHeader As String = Nothing
            RunSettings("別のプリンター", False, Sub(s) strHeader = s)
            Assert.True(String.IsNullOrEmpty(strHeader))
            ' Cancel leaves the printer element empty in the file written at start.
            Assert.Contains("<Xmlプリンター />", File.ReadAllText(DefinitionFile, SJIS))
        Finally
            File.Delete(DefinitionFile)
        End Try
    End Sub

End Class
