Namespace Controls

    ''' <summary>
    ''' 数値入力テキストボックス。数字 (AllowMinus のときは "-" も) だけを受け付け、フォーカスを
    ''' 離れたときに DecMinValue～DecMaxValue の数値なら Format で表示する。
    ''' </summary>
    Public Class EditNumber
        Inherits EditBox

#Region "プロパティ"

        ''' <summary>True のとき "-" の入力を受け付ける。</summary>
        Public Property AllowMinus As Boolean

        ''' <summary>
        ''' FormatInput checks both bounds inclusively. Both default to 0, so until they are set
        ''' only 0 gets formatted.
        ''' </summary>
        Public Property DecMaxValue As Decimal

        Public Property DecMinValue As Decimal

        ''' <summary>
        ''' DecPlaces and Sign are only stored; nothing here reads them.
        ''' </summary>
        Public Property DecPlaces As Integer

        Public Property Sign As Boolean

        Protected Overrides ReadOnly Property Separator As String
            Get
                Return ","
            End Get
        End Property

#End Region

#Region "メソッド"

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            ' 制御文字 (BackSpace など) は通す
            If Not (Char.IsControl(e.KeyChar) OrElse Char.IsDigit(e.KeyChar) OrElse (AllowMinus AndAlso e.KeyChar = "-"c)) Then
                e.Handled = True
            End If
            MyBase.OnKeyPress(e)
        End Sub

        ''' <summary>DecMinValue～DecMaxValue の数値だけ Format で表示する。</summary>
        Protected Overrides Function FormatInput(ByVal argText As String) As String
            Dim number As Decimal
            ' NumberStyles.Number accepts a sign, a "." decimal point and "," groups. For example,
            ' "-1234.5" with Format "#,0.0" and bounds -9999 to 9999 becomes "-1,234.5".
            If Decimal.TryParse(argText, Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, number) _
                AndAlso number >= DecMinValue AndAlso number <= DecMaxValue Then
                Return number.ToString(Format, Globalization.CultureInfo.InvariantCulture)
            End If
            Return argText
        End Function

#End Region

    End Class

End Namespace
