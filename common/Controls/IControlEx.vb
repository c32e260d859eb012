Namespace Controls

    ''' <summary>
    ''' 画面共通コントロールのインターフェイス。入力チェック (BaseSubForm.CheckItem) に渡され、
    ''' Id でどのコントロールかを判定する。
    ''' </summary>
    Public Interface IControlEx

        ''' <summary>コントロールの識別子。コントロールの Name を返す。</summary>
        ReadOnly Property Id As String

        ''' <summary>コントロールにフォーカスを移す。</summary>
        Sub SetFocus()

    End Interface

End Namespace
