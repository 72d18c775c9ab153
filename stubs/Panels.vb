' Stand-in for the suite's screen parts: the header panel (cntHaedPanel.cntHeadPanel), the
' function-key bar (cntFkeyPanel.cntFkeyPanel) and the input box (NnsTextBox.NnsTextBox).

Namespace cntHaedPanel
    ''' <summary>
    ''' The header: name 0 is the title; names 1 to 11 the program, version, store, terminal,
    ''' operator and printer, as the screens set them.
    ''' </summary>
    Public Class cntHeadPanel
        Inherits UserControl

        Public mcntHP_NAME(11) As String
        Private ReadOnly mlblName(11) As Label

        Public Sub New()
            BackColor = Color.FromArgb(0, 64, 128)
            Size = New Size(1008, 88)
            ' 名称 0 はタイトル、1～11 は下の行に順に並べる（項目名と値の組は詰めて）
            Dim flp As New FlowLayoutPanel With {.Location = New Point(10, 52), .Size = New Size(990, 28), .WrapContents = False}
            For i As Integer = 0 To 11
                mlblName(i) = New Label With {.AutoSize = True, .ForeColor = Color.White}
                If i = 0 Then
                    mlblName(i).Font = New Font(Font.FontFamily, 16, FontStyle.Bold)
                    mlblName(i).Location = New Point(10, 10)
                    Controls.Add(mlblName(i))
                Else
                    mlblName(i).Font = New Font(Font.FontFamily, 10)
                    mlblName(i).Margin = New Padding(If(i = 4 OrElse i = 6 OrElse i = 8, 0, 16), 3, 0, 0)
                    flp.Controls.Add(mlblName(i))
                End If
            Next
            Controls.Add(flp)
        End Sub

        Public Sub mcntHP_Init()
            For i As Integer = 0 To 11
                mcntHP_NAME(i) = ""
            Next
            mcntHP_Disp()
        End Sub

        Public Sub mcntHP_Disp()
            For i As Integer = 0 To 11
                mlblName(i).Text = mcntHP_NAME(i)
            Next
        End Sub
    End Class
End Namespace

Namespace cntFkeyPanel
    ''' <summary>
    ''' The function-key bar: keys 1 to 12 (and 13 to 24 with Shift), a message line and a progress
    ''' bar. mcntFPintF_FUNC(0) True shows keys 1 to 12, False 13 to 24.
    ''' </summary>
    Public Class cntFkeyPanel
        Inherits UserControl

        Public Event cntFkey_Down(ByVal e As Integer)

        Public mcntFPintF_FUNC(24) As Boolean
        Public mcntFPstrL_NAME(24) As String
        Public mcntFPstrB_NAME(24) As String
        Public mcntFPcolBColor(24) As Color
        Public mcntFPcolFColor(24) As Color
        Public mcntFPstrMsg As String = ""
        ''' <summary>
        ''' (0) the maximum, (1) the value of the progress bar.
        ''' </summary>
        Public mcntFPintPbar(1) As Integer

        Private ReadOnly mbtnKey(12) As Button
        Private ReadOnly mlblMsg As New Label With {.AutoSize = False, .Location = New Point(4, 4), .Size = New Size(800, 20)}
        Private ReadOnly mpbr As New ProgressBar With {.Location = New Point(810, 4), .Size = New Size(196, 18)}

        Public Sub New()
            Size = New Size(1016, 100)
            Controls.Add(mlblMsg)
            Controls.Add(mpbr)
            For i As Integer = 1 To 12
                Dim intKey As Integer = i
                mbtnKey(i) = New Button With {.Location = New Point(4 + (i - 1) * 83, 30), .Size = New Size(80, 56), .TabStop = False}
                AddHandler mbtnKey(i).Click, Sub() cntFkey_Down_Chk(If(mcntFPintF_FUNC(0), intKey, intKey + 12))
                Controls.Add(mbtnKey(i))
            Next
            mcntFP_Init()
        End Sub

        Public Sub mcntFP_Init()
            For i As Integer = 0 To 24
                mcntFPintF_FUNC(i) = False
                mcntFPstrL_NAME(i) = ""
                mcntFPstrB_NAME(i) = ""
                mcntFPcolBColor(i) = Color.LightGray
                mcntFPcolFColor(i) = Color.Black
            Next
            mcntFPintF_FUNC(0) = True
            mcntFPstrMsg = ""
        End Sub

        ''' <summary>
        ''' 1 shows the keys, 5 the message line, 6 the progress bar.
        ''' </summary>
        Public Sub cntsubFP_Disp(ByVal intType As Integer)
            Select Case intType
                Case 1
                    For i As Integer = 1 To 12
                        Dim n As Integer = If(mcntFPintF_FUNC(0), i, i + 12)
                        mbtnKey(i).Text = mcntFPstrL_NAME(n) & vbCrLf & mcntFPstrB_NAME(n)
                        mbtnKey(i).BackColor = mcntFPcolBColor(n)
                        mbtnKey(i).ForeColor = mcntFPcolFColor(n)
                        mbtnKey(i).Enabled = mcntFPintF_FUNC(n)
                    Next
                Case 5
                    mlblMsg.Text = mcntFPstrMsg
                Case 6
                    mpbr.Maximum = Math.Max(mcntFPintPbar(0), 0)
                    mpbr.Value = Math.Min(Math.Max(mcntFPintPbar(1), 0), mpbr.Maximum)
            End Select
            mlblMsg.Refresh()
        End Sub

        ''' <summary>
        ''' Raises cntFkey_Down(n) when key n is on.
        ''' </summary>
        Public Sub cntFkey_Down_Chk(ByVal intKey As Integer)
            If intKey >= 1 AndAlso intKey <= 24 AndAlso mcntFPintF_FUNC(intKey) Then
                RaiseEvent cntFkey_Down(intKey)
            End If
        End Sub
    End Class
End Namespace

Namespace NnsTextBox
    Public Class NnsTextBox
        Inherits TextBox
    End Class
End Namespace
