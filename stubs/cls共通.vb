' Stand-in for the suite's common classes (cls共通): the period ranges around a base date
' (mCls日付管理) and mcls4Out5in, on which nothing is called.

Namespace cls共通

    Public Class mCls日付管理
        Public mint週開始 As Integer          ' 0 日曜日, 1 月曜日
        Public mint期首 As Integer            ' 期首月
        Public mint締日 As Integer            ' 0 or 31 月末
        Public mintStartDate As Integer       ' 基準日 yyyymmdd
        Public mintEndDate As Integer
        Public mintStart週日付, mintEnd週日付 As Integer
        Public mintStart月日付, mintEnd月日付 As Integer
        Public mintStart４半日付, mintEnd４半日付 As Integer
        Public mintStart年日付, mintEnd年日付 As Integer

        Public Function Fnc日付範囲取得() As Boolean
            Return True
        End Function

        Public Function Fnc年月範囲取得() As Boolean
            Return True
        End Function
    End Class

    Public Class mcls4Out5in
    End Class

End Namespace
