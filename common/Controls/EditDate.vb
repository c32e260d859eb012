Namespace Controls

    ''' <summary>
    ''' 日付入力テキストボックス。yyyyMMdd の 8 桁で入力し、フォーカスを離れたときに正しい日付なら
    ''' yyyy/MM/dd で表示する。フォーカスを得たときは "/" を除いて表示する。
    ''' </summary>
    Public Class EditDate
        Inherits TextBox
        Implements IControlEx, System.ComponentModel.ISupportInitialize

#Region "プロパティ"

        Public Property DateFormat As NH_DateTimeFormat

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

        Public Property LinkLabelControl As Control

        ''' <summary>入力値 (Text と同じ)</summary>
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

        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            BackColor = FocusColor
            ' 8 桁 (MaxLength) で編集できるよう区切りを除く
            Text = Text.Replace("/", String.Empty)
            If HighLightText Then
                SelectAll()
            End If
            MyBase.OnEnter(e)
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            BackColor = BgColor
            ' 日付として正しい 8 桁だけ書式を付ける。それ以外は画面側のチェックに任せる。
            Dim inputDate As Date
            If Text.Length = 8 AndAlso Date.TryParseExact(Text, "yyyyMMdd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, inputDate) Then
                Text = inputDate.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture)
            End If
            MyBase.OnLeave(e)
        End Sub

#End Region

    End Class

End Namespace
