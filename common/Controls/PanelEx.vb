Namespace Controls

    ''' <summary>画面共通のパネル</summary>
    Public Class PanelEx
        Inherits Panel

    End Class

End Namespace
