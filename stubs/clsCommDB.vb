' Stand-in for the suite's common database class clsCommDB: the common settings file, the
' database connection (PostgreSQL here, in place of the suite's Oracle), the system date, the
' message table and the CSV/PDF file dialog and writer.
Imports System.IO
Imports System.Xml.Serialization
Imports Npgsql

Namespace clsCommDB

    ''' <summary>
    ''' The common settings of the suite (INI\共通初期設定.xml beside the program). Element names
    ''' are the field names.
    ''' </summary>
    Public Class XmlData初期設定
        Public Xml会社 As String = "1"
        Public Xml店舗 As String = "1"
        Public Xml名称 As String = "本部"
        Public Xml端末 As String = "1"
        Public Xml端末名称 As String = "端末1"
        Public Xml担当者 As String = "00001"
        Public Xml複数起動 As String = "0"
        Public Xmlオラクル As String = "Host=localhost;Port=54321;Username=mate;Database=mate"
        Public XmlCSV_READ_PATH As String = ""
        Public XmlCSV_READ_PATHLast As String = ""
        Public XmlCSV_READ_Last As String = "1"
        Public XmlCSV_WRITE_PATH As String = ""
        Public XmlCSV_WRITE_PATHLast As String = ""
        Public XmlCSV_WRITE_Last As String = "1"
        Public XmlEXCEL_PATH As String = ""
        Public XmlPDF_PATH As String = ""
        Public XmlLOG_PATH As String = ""
        Public XmlLOG As String = "0"
        Public Xml端末Level As String = "9"
        Public Xml担当Level As String = "9"
        Public XmlメンテMode As String = "0"
        Public Xml実行チェック As String = "False"
        Public XmlSuperPassWord As String = "0"
        Public XmlPrintNo As String = "0"
        Public Xml検索 As String = "0"
        Public Xml処理店舗 As String = "1"
        Public Xmlプリンター As String = ""
        Public Xml週開始曜日 As String = "0"
        Public Xml下代表示 As String = "0"
        Public XmlTotalPage As String = "0"
    End Class

    Public Class mclsCommDB

        Public mstrPATH As String                                   ' 起動パス
        Public Xml初期設定 As New XmlData初期設定
        Public mcnnMate As NpgsqlConnection

        Public mintSYSDATE As Integer                               ' yyyymmdd
        Public mintSYSDATE_Time As Integer                          ' hhmmss
        Public mstrMsg_1 As String = ""
        Public mintPrintSEQ_999 As Integer

        ' ＣＳＶ（ＰＤＦ）書出し
        Public mstrCSV_Write_Title As String = ""
        Public mstrCSV_Write_Path As String = ""
        Public mstrCSV_Write_Name As String = ""
        Public mstrCSV_Write_Filter As String = ""
        Public mstrCSV_Write_Filter_Chk As String = ""
        Public mstrCSV_Write_File_Name As String = ""
        Public mintCSV_Write_Status As Integer
        ''' <summary>
        ''' Shows the save dialog; replaced only by a test's own call.
        ''' </summary>
        Public mfncCSV_Dialog As Func(Of SaveFileDialog, DialogResult) = Function(dlg) dlg.ShowDialog()

        Private Shared ReadOnly mencShift_JIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
        Private ReadOnly mserializer As New XmlSerializer(GetType(XmlData初期設定))

        Private ReadOnly Property mstrIni_File As String
            Get
                Return mstrPATH & "\INI\共通初期設定.xml"
            End Get
        End Property

        ''' <summary>
        ''' Reads the common settings file, writing it with the defaults when it is missing.
        ''' </summary>
        Public Function pfc共通開始(ByVal objForm As Object) As Boolean
            Try
                If File.Exists(mstrIni_File) Then
                    Using sr As New StreamReader(mstrIni_File, mencShift_JIS)
                        Xml初期設定 = CType(mserializer.Deserialize(sr), XmlData初期設定)
                    End Using
                Else
                    Xml初期設定 = New XmlData初期設定
                    psb共通終了()
                End If
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Writes the common settings back to their file.
        ''' </summary>
        Public Sub psb共通終了()
            Directory.CreateDirectory(Path.GetDirectoryName(mstrIni_File))
            Using sw As New StreamWriter(mstrIni_File, False, mencShift_JIS)
                mserializer.Serialize(sw, Xml初期設定)
            End Using
        End Sub

        Public Function pfcDBOpen() As Boolean
            Try
                mcnnMate = New NpgsqlConnection(Xml初期設定.Xmlオラクル)
                mcnnMate.Open()
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        Public Function pfcGetSysdate() As Boolean
            Using cmd As New NpgsqlCommand("SELECT to_char(now(), 'YYYYMMDD'), to_char(now(), 'HH24MISS')", mcnnMate)
                Using rdr As NpgsqlDataReader = cmd.ExecuteReader()
                    rdr.Read()
                    mintSYSDATE = CInt(rdr.GetString(0))
                    mintSYSDATE_Time = CInt(rdr.GetString(1))
                End Using
            End Using
            Return True
        End Function

        ''' <summary>
        ''' Reads message intFrom of the message table into mstrMsg_1.
        ''' </summary>
        Public Function FncGET_MSG(ByVal intFrom As Integer, ByVal intTo As Integer) As Boolean
            Try
                Using cmd As New NpgsqlCommand("SELECT msg FROM msgmf WHERE msgno = @no", mcnnMate)
                    cmd.Parameters.AddWithValue("no", intFrom)
                    Dim obj As Object = cmd.ExecuteScalar()
                    If obj Is Nothing Then Return False
                    mstrMsg_1 = CStr(obj)
                End Using
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Asks for the file to write: status 0 chosen, 1 cancelled, 2 overwrite declined, 9 error.
        ''' </summary>
        Public Sub pfcCSV_Write_Main()
            mstrCSV_Write_File_Name = ""
            Try
                Using dlg As New SaveFileDialog
                    dlg.Title = mstrCSV_Write_Title
                    If mstrCSV_Write_Path <> "" AndAlso Directory.Exists(mstrCSV_Write_Path) Then dlg.InitialDirectory = mstrCSV_Write_Path
                    dlg.FileName = mstrCSV_Write_Name
                    dlg.Filter = mstrCSV_Write_Filter
                    dlg.OverwritePrompt = False
                    If mfncCSV_Dialog(dlg) <> DialogResult.OK Then
                        mintCSV_Write_Status = 1
                        Exit Sub
                    End If
                    Dim strFile As String = dlg.FileName
                    If mstrCSV_Write_Filter_Chk <> "" AndAlso
                        Not strFile.EndsWith(mstrCSV_Write_Filter_Chk, StringComparison.OrdinalIgnoreCase) Then
                        strFile = strFile & mstrCSV_Write_Filter_Chk.ToLower
                    End If
                    If File.Exists(strFile) AndAlso
                        MsgBox(strFile & " は既に存在します。上書きしますか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, mstrCSV_Write_Title) <> MsgBoxResult.Yes Then
                        mintCSV_Write_Status = 2
                        Exit Sub
                    End If
                    mstrCSV_Write_File_Name = strFile
                    mstrCSV_Write_Path = Path.GetDirectoryName(strFile)
                    mintCSV_Write_Status = 0
                End Using
            Catch ex As Exception
                mintCSV_Write_Status = 9
            End Try
        End Sub

        ''' <summary>
        ''' Writes one line (CR LF) to the chosen file in Shift_JIS; blnAppend False starts the file anew.
        ''' </summary>
        Public Function pfcCSV_Write_Item(ByVal strPGMID As String, ByVal blnAppend As Boolean, ByVal strData As String) As Boolean
            Try
                Using sw As New StreamWriter(mstrCSV_Write_File_Name, blnAppend, mencShift_JIS)
                    sw.Write(strData & vbCrLf)
                End Using
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

    End Class

End Namespace
