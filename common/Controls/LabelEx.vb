Namespace Controls

    ''' <summary>画面共通のラベル</summary>
    Public Class LabelEx
        Inherits Label
        Implements System.ComponentModel.ISupportInitialize

        ''' <summary>表示文字列 (Text と同じ)</summary>
        Public Property Value As String
            Get
                ' Value is only Text under another name.
                Return Text
            End Get
            Set(ByVal value As String)
                Text = value
            End Set
        End Property

        ''' <summary>
        ''' Group and GuideText are only stored. LabelEx does not implement IControlEx, so it cannot
        ''' be passed where one is required.
        ''' </summary>
        Public Property Group As String

        Public Property GuideText As String

        ''' <summary>
        ''' Empty hooks for the designer's initialization calls.
        ''' </summary>
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

    End Class

End Namespace
