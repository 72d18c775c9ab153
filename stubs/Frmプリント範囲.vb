' Stand-in for the suite's common range-input screen (Frmプリント範囲.mFrmプリント範囲): it lays
' itself out from the definitions the program hands it and raises the program's events.

Namespace Frmプリント範囲

    ''' <summary>
    ''' One input item of the screen definition.
    ''' </summary>
    Public Structure udt項目Data
        Public mstrName As String
        Public mintFlag As Integer
        Public mintKey As Integer
        Public mintPosX As Integer
        Public mintPosY As Integer
        Public mintIndex As Integer
        Public mintTabStop As Integer
        Public mintHome As Integer
        Public mintOrder As Integer
        Public mintNoteFlag As Integer
        Public mstrNoteContents As String
        Public mintToTxtFlag As Integer
        Public mlngInitFrom As Long
        Public mlngInitTo As Long
        Public mstrInitFrom As String
        Public mstrInitTo As String
        Public mintNnsMaxByte As Integer
        Public mintCopyFlag As Integer
        Public mstrMemo1 As String
        Public mstrMemo2 As String
    End Structure

    ''' <summary>
    ''' A group of check boxes or radio buttons: the group caption, place and size, and up to eight
    ''' buttons with their caption, place, whether shown and whether ticked.
    ''' </summary>
    Public Structure udtボックス項目Data
        Public mintFlag As Integer
        Public mstrGbxNm As String
        Public mintLocationX, mintLocationY, mintSizeWidth, mintSizeHeight As Integer
        Public mblnchkNm1Flag, mblnchkNm2Flag, mblnchkNm3Flag, mblnchkNm4Flag As Boolean
        Public mblnchkNm5Flag, mblnchkNm6Flag, mblnchkNm7Flag, mblnchkNm8Flag As Boolean
        Public mintchkNm1_X, mintchkNm2_X, mintchkNm3_X, mintchkNm4_X, mintchkNm5_X, mintchkNm6_X, mintchkNm7_X, mintchkNm8_X As Integer
        Public mintchkNm1_Y, mintchkNm2_Y, mintchkNm3_Y, mintchkNm4_Y, mintchkNm5_Y, mintchkNm6_Y, mintchkNm7_Y, mintchkNm8_Y As Integer
        Public mstrchkNm1, mstrchkNm2, mstrchkNm3, mstrchkNm4, mstrchkNm5, mstrchkNm6, mstrchkNm7, mstrchkNm8 As String
        Public mblnchkNm1_Chk, mblnchkNm2_Chk, mblnchkNm3_Chk, mblnchkNm4_Chk As Boolean
        Public mblnchkNm5_Chk, mblnchkNm6_Chk, mblnchkNm7_Chk, mblnchkNm8_Chk As Boolean
    End Structure

    ''' <summary>
    ''' One comma-separated value of the command line.
    ''' </summary>
    Public Structure udtCommandData
        Public mstrConnand As String
    End Structure

    Public Class mFrmプリント範囲
        Inherits Form

        Public Event Frmプリント範囲_ShownGo()
        Public Event Frmプリント範囲_Disp_New_Go()
        Public Event Frmプリント範囲_Out(ByVal e As Integer)
        Public Event Frmプリント範囲_TxtIn(ByVal e As Integer)
        Public Event Frmプリント範囲_Lost(ByVal e As Integer)
        Public Event Frmプリント範囲_Got(ByVal e As Integer)
        Public Event Frmプリント範囲_Txtchg(ByVal e As Integer)
        Public Event Frmプリント範囲_Rbn1Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Rbn2Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Rbn3Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Chk1Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Chk2chg(ByVal e As Integer)

        Public mcnnMate As Npgsql.NpgsqlConnection
        Public gobjCommDB As clsCommDB.mclsCommDB
        Public intIn処理店舗 As Integer
        Public mstr画面定義_File As String
        Public glngIni担当者 As Long
        Public mblnChk_Cancel As Boolean
        Public mblnERR_On As Boolean
        Public Fkey(24) As Boolean

        Public gudt項目Data() As udt項目Data
        Public gudtチェックボックス項目Data() As udtボックス項目Data
        Public gudtラジオボックス項目Data() As udtボックス項目Data
        Public gudtCommandData() As udtCommandData

        Public WithEvents CntHP As New cntHaedPanel.cntHeadPanel
        Public WithEvents CntFP As New cntFkeyPanel.cntFkeyPanel

        Public WithEvents txt店舗From As New NnsTextBox.NnsTextBox
        Public WithEvents txt店舗To As New NnsTextBox.NnsTextBox
        Public WithEvents txt年月From As New NnsTextBox.NnsTextBox
        Public WithEvents txt年月To As New NnsTextBox.NnsTextBox
        Public WithEvents txt日付From As New NnsTextBox.NnsTextBox
        Public WithEvents txt日付To As New NnsTextBox.NnsTextBox
        Public WithEvents txt大分類From As New NnsTextBox.NnsTextBox
        Public WithEvents txt大分類To As New NnsTextBox.NnsTextBox
        Public WithEvents txt分類From As New NnsTextBox.NnsTextBox
        Public WithEvents txt分類To As New NnsTextBox.NnsTextBox
        Public WithEvents txt部門From As New NnsTextBox.NnsTextBox
        Public WithEvents txt部門To As New NnsTextBox.NnsTextBox
        Public WithEvents txt仕入先From As New NnsTextBox.NnsTextBox
        Public WithEvents txt仕入先To As New NnsTextBox.NnsTextBox
        Public WithEvents txtメーカーFrom As New NnsTextBox.NnsTextBox
        Public WithEvents txtメーカーTo As New NnsTextBox.NnsTextBox
        Public WithEvents txt商品From As New NnsTextBox.NnsTextBox
        Public WithEvents txt商品To As New NnsTextBox.NnsTextBox
        Public WithEvents txt得意先From As New NnsTextBox.NnsTextBox
        Public WithEvents txt得意先To As New NnsTextBox.NnsTextBox
        Public WithEvents txt担当者From As New NnsTextBox.NnsTextBox
        Public WithEvents txt担当者To As New NnsTextBox.NnsTextBox
        Public WithEvents txtクラスFrom As New NnsTextBox.NnsTextBox
        Public WithEvents txtクラスTo As New NnsTextBox.NnsTextBox
        Public WithEvents txt委託From As New NnsTextBox.NnsTextBox
        Public WithEvents txt委託To As New NnsTextBox.NnsTextBox
        Public WithEvents txtレポートFrom As New NnsTextBox.NnsTextBox
        Public WithEvents txtレポートTo As New NnsTextBox.NnsTextBox
        Public WithEvents txtレジFrom As New NnsTextBox.NnsTextBox
        Public WithEvents txtレジTo As New NnsTextBox.NnsTextBox
        Public WithEvents txt品番From As New NnsTextBox.NnsTextBox
        Public WithEvents txt品番To As New NnsTextBox.NnsTextBox
        Public WithEvents txtカラーFrom As New NnsTextBox.NnsTextBox
        Public WithEvents txtカラーTo As New NnsTextBox.NnsTextBox
        Public WithEvents txtサイズFrom As New NnsTextBox.NnsTextBox
        Public WithEvents txtサイズTo As New NnsTextBox.NnsTextBox
        Public WithEvents txt季節From As New NnsTextBox.NnsTextBox
        Public WithEvents txt季節To As New NnsTextBox.NnsTextBox
        Public WithEvents txt年月日From As New NnsTextBox.NnsTextBox
        Public WithEvents txt年月日To As New NnsTextBox.NnsTextBox
        Public WithEvents txt年月日２From As New NnsTextBox.NnsTextBox
        Public WithEvents txt年月日２To As New NnsTextBox.NnsTextBox
        Public WithEvents txt年月日３From As New NnsTextBox.NnsTextBox
        Public WithEvents txt年月日３To As New NnsTextBox.NnsTextBox
        Public WithEvents txt年月日４From As New NnsTextBox.NnsTextBox
        Public WithEvents txt年月日４To As New NnsTextBox.NnsTextBox
        Public WithEvents txt年月日５From As New NnsTextBox.NnsTextBox
        Public WithEvents txt年月日５To As New NnsTextBox.NnsTextBox
        Public WithEvents txtカラー名称From As New NnsTextBox.NnsTextBox
        Public WithEvents txtカラー名称To As New NnsTextBox.NnsTextBox
        Public WithEvents txtサイズ名称From As New NnsTextBox.NnsTextBox
        Public WithEvents txtサイズ名称To As New NnsTextBox.NnsTextBox
        Public lbl年月 As New Label
        Public lbl店舗NmFrom As New Label
        Public lbl店舗NmTo As New Label
        Public chk1_1 As New CheckBox
        Public chk1_2 As New CheckBox
        Public chk1_3 As New CheckBox
        Public chk1_4 As New CheckBox
        Public chk1_5 As New CheckBox
        Public chk1_6 As New CheckBox
        Public chk1_7 As New CheckBox
        Public chk1_8 As New CheckBox
        Public chk2_1 As New CheckBox
        Public chk2_2 As New CheckBox
        Public chk2_3 As New CheckBox
        Public chk2_4 As New CheckBox
        Public chk2_5 As New CheckBox
        Public chk2_6 As New CheckBox
        Public chk2_7 As New CheckBox
        Public chk2_8 As New CheckBox
        Public rbn1_1 As New RadioButton
        Public rbn1_2 As New RadioButton
        Public rbn1_3 As New RadioButton
        Public rbn1_4 As New RadioButton
        Public rbn1_5 As New RadioButton
        Public rbn1_6 As New RadioButton
        Public rbn1_7 As New RadioButton
        Public rbn1_8 As New RadioButton
        Public rbn2_1 As New RadioButton
        Public rbn2_2 As New RadioButton
        Public rbn2_3 As New RadioButton
        Public rbn2_4 As New RadioButton
        Public rbn2_5 As New RadioButton
        Public rbn2_6 As New RadioButton
        Public rbn2_7 As New RadioButton
        Public rbn2_8 As New RadioButton
        Public rbn3_1 As New RadioButton
        Public rbn3_2 As New RadioButton
        Public rbn3_3 As New RadioButton
        Public rbn3_4 As New RadioButton
        Public rbn3_5 As New RadioButton
        Public rbn3_6 As New RadioButton
        Public rbn3_7 As New RadioButton
        Public rbn3_8 As New RadioButton

        Public gFrm店舗選択 As New mFrm店舗選択
        Public gFrm部門選択 As New mFrm部門選択
        Public gFrm仕入選択 As New mFrm仕入選択
        Public gFrmメーカー選択 As New mFrmメーカー選択
        Public gFrm季節選択 As New mFrm季節選択

        Public Sub New()
            KeyPreview = True
        End Sub

        Protected Overrides Sub OnShown(ByVal e As EventArgs)
            MyBase.OnShown(e)
            RaiseEvent Frmプリント範囲_ShownGo()
        End Sub

        ''' <summary>
        ''' F1 to F12, and with Shift 13 to 24, raise Frmプリント範囲_Out(n) when Fkey(n) is on.
        ''' </summary>
        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.KeyCode >= Keys.F1 AndAlso e.KeyCode <= Keys.F12 Then
                subFkey_Out(e.KeyCode - Keys.F1 + 1 + If(e.Shift, 12, 0))
                e.Handled = True
            End If
        End Sub

        Private Sub subFkey_Out(ByVal intKey As Integer)
            If Fkey(intKey) Then RaiseEvent Frmプリント範囲_Out(intKey)
        End Sub

        Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down
            subFkey_Out(e)
        End Sub

        Public Sub subFkey_Function()
        End Sub

        Public Sub Sub店舗自由選択()
        End Sub
    End Class

    Public Class mFrm店舗選択
        Inherits Form
        Public Structure udtSEL
            Public intCd As Integer
            Public blnTSEL As Boolean
        End Structure
        Public mintTenpo_Max As Integer
        Public mudtTENPO_SET() As udtSEL
    End Class

    Public Class mFrm部門選択
        Inherits Form
        Public Structure udtSEL
            Public intCd As Integer
            Public blnBSEL As Boolean
        End Structure
        Public mintBumon_Max As Integer
        Public mudtBUMON_SET() As udtSEL
    End Class

    Public Class mFrm仕入選択
        Inherits Form
        Public Structure udtSEL
            Public intCd As Integer
            Public blnSEL As Boolean
        End Structure
        Public mintSiire_Max As Integer
        Public mudtSiire_SET() As udtSEL
    End Class

    Public Class mFrmメーカー選択
        Inherits Form
        Public Structure udtSEL
            Public intCd As Integer
            Public blnSEL As Boolean
        End Structure
        Public mintmaker_Max As Integer
        Public mudtmaker_SET() As udtSEL
    End Class

    Public Class mFrm季節選択
        Inherits Form
        Public Structure udtSEL
            Public intCd As Integer
            Public blnSEL As Boolean
        End Structure
        Public mintKisetu_Max As Integer
        Public mudtKISETU_SET() As udtSEL
    End Class

End Namespace
