Namespace Controls

    ''' <summary>
    ''' 数値入力テキストボックス。数字 (AllowMinus のときは "-" も) だけを受け付け、フォーカスを
    ''' 離れたときに DecMinValue～DecMaxValue の数値なら Format で表示する。
    ''' </summary>
    Public Class EditNumber
        Inherits TextBox
        Implements IControlEx, System.ComponentModel.ISupportInitialize

#Region "プロパティ"

        ''' <summary>True のとき "-" の入力を受け付ける。</summary>
        Public Property AllowMinus As Boolean

        Public Property DecMaxValue As Decimal

        Public Property DecMinValue As Decimal

        Public Property DecPlaces As Integer

        ''' <summary>表示書式 (例 "#,##0")</summary>
        Public Property Format As String

        Public Property Sign As Boolean

        Public Property Group As String

        Public Property GuideText As String

        Public Property CanCustomilze As Boolean

        ''' <summary>フォーカスがある間の背景色</summary>
        Public Property FocusColor As Color

        ''' <summary>フォーカスがない間の背景色</summary>
        Public Property BgColor As Color

        Public Property IsRequired As Boolean

        ''' <summary>True のときフォーカスを得たら全文字を選択する。</summary>
        Public Property HighLightText As Boolean

        Public Property LinkLabelControl As Control

        ''' <summary>入力値 (Text と同じ。書式付きのため "," を含むことがある)</summary>
        Public Property Value As String
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                Text = value
            End Set
        End Property

        Public ReadOnly Property Id As String Implements IControlEx.Id
            Get
                Return Name
            End Get
        End Property

#End Region

#Region "メソッド"

        Public Sub SetFocus() Implements IControlEx.SetFocus
            Focus()
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            ' 制御文字 (BackSpace など) は通す
            If Not (Char.IsControl(e.KeyChar) OrElse Char.IsDigit(e.KeyChar) OrElse (AllowMinus AndAlso e.KeyChar = "-"c)) Then
                e.Handled = True
            End If
            MyBase.OnKeyPress(e)
        End Sub

        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            BackColor = FocusColor
            ' MaxLength の桁数で編集できるよう桁区切りを除く
            Text = Text.Replace(",", String.Empty)
            If HighLightText Then
                SelectAll()
            End If
            MyBase.OnEnter(e)
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            BackColor = BgColor
            Dim number As Decimal
            If Decimal.TryParse(Text, Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, number) _
                AndAlso number >= DecMinValue AndAlso number <= DecMaxValue Then
                Text = number.ToString(Format, Globalization.CultureInfo.InvariantCulture)
            End If
            MyBase.OnLeave(e)
        End Sub

#End Region

    End Class

End Namespace
