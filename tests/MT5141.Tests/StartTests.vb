''' <summary>
''' The start: the range screen with its header and keys, the screen definition file written on
''' the first start and read on the next, F1 saving the operator to the common settings.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub FirstStartWritesDefinitionAndF1SavesOperator()
        If File.Exists(DefinitionFile) Then File.Delete(DefinitionFile)
        Dim strTitle As String = Nothing
        Dim strOperator As String = Nothing
        RunProgram(
            Function()
                Dim frm = Shown(Of Frmプリント範囲.mFrmプリント範囲)()
                If frm Is Nothing Then Return False
                strTitle = frm.CntHP.mcntHP_NAME(0)
                gobjCommDB.Xml初期設定.Xml担当者 = "99999"
                frm.glngIni担当者 = 2
                PressKey(frm, Keys.F1)
                Return True
            End Function)
        Assert.True(File.Exists(DefinitionFile))
        Assert.Equal("商品別データ問合せ", strTitle.Trim)
        Dim strSettings As String = File.ReadAllText(Path.Combine(AppPath, "INI", "共通初期設定.xml"), System.Text.Encoding.GetEncoding("Shift_JIS"))
        Assert.Contains("<Xml担当者>00002</Xml担当者>", strSettings)

        ' The next start reads the title from the file the first one wrote.
        File.WriteAllText(DefinitionFile, File.ReadAllText(DefinitionFile, System.Text.Encoding.GetEncoding("Shift_JIS")).Replace("商品別データ問合せ", "在庫問合せ"), System.Text.Encoding.GetEncoding("Shift_JIS"))
        RunProgram(
            Function()
                Dim frm = Shown(Of Frmプリント範囲.mFrmプリント範囲)()
                If frm Is Nothing Then Return False
                strTitle = frm.CntHP.mcntHP_NAME(0)
                PressKey(frm, Keys.F1)
                Return True
            End Function)
        Assert.Equal("在庫問合せ", strTitle.Trim)
    End Sub

    <Fact>
    Public Sub DefinitionFileNotXmlShowsMessage90AndCloses()
        Directory.CreateDirectory(Path.GetDirectoryName(DefinitionFile))
        File.WriteAllText(DefinitionFile, "not xml")
        Dim strMsg As String = Nothing
        Try
            RunProgram(AnswerMessage(Sub(s) strMsg = s))
        Finally
            File.Delete(DefinitionFile)
        End Try
        Assert.Equal("画面定義ファイルが読めません。プログラムを終了します。", strMsg)
    End Sub

End Class
