Namespace Controls

    ''' <summary>
    ''' 入力テキストボックスの共通部分。フォーカスを得たときは区切り文字を除いて表示し、離れたときは
    ''' 派生クラスの書式で表示する。
    ''' </summary>
    Public MustInherit Class EditBox
        Inherits TextBox
        Implements IControlEx, System.ComponentModel.ISupportInitialize

#Region "プロパティ"

        ''' <summary>
        ''' EditNumber.FormatInput uses Format as the number format string.
        ''' </summary>
        Public Property Format As String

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

        ''' <summary>
        ''' Only stored; nothing here reads it.
        ''' </summary>
        Public Property LinkLabelControl As Control

        ''' <summary>入力値 (Text と同じ。書式付きのことがある)</summary>
        Public Property Value As String
            Get
                ' After Leave, Value returns the formatted text with separators, for example
                ' "1,234" rather than "1234".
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

        ''' <summary>書式の区切り文字。編集中は除いて、MaxLength の桁数で編集できるようにする。</summary>
        Protected MustOverride ReadOnly Property Separator As String

#End Region

#Region "メソッド"

        Public Sub SetFocus() Implements IControlEx.SetFocus
            Focus()
        End Sub

        ''' <summary>
        ''' Empty hooks, so the designer's BeginInit and EndInit calls do nothing.
        ''' </summary>
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        ''' <summary>入力を書式付きで返す。書式を付けられない入力はそのまま返す。</summary>
        Protected MustOverride Function FormatInput(ByVal argText As String) As String

        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            BackColor = FocusColor
            ' Removes every separator so the raw digits fit within MaxLength while editing. For
            ' example, "1,234" becomes "1234".
            Text = Text.Replace(Separator, String.Empty)
            If HighLightText Then
                ' Runs after Text is replaced, so the selection covers the stripped text.
                SelectAll()
            End If
            MyBase.OnEnter(e)
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            BackColor = BgColor
            ' The derived class formats the text. Text it cannot format comes back unchanged, so
            ' invalid input stays visible for the screen's own check.
            Text = FormatInput(Text)
            MyBase.OnLeave(e)
        End Sub

#End Region

    End Class

End Namespace
