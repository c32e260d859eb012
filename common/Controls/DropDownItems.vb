Namespace Controls

    ''' <summary>
    ''' DropDown.SetItems(DropDownItems) で設定する項目の一覧。追加した順に表示される。
    ''' </summary>
    Public Class DropDownItems

        ''' <summary>追加された項目 (Key = 値、Value = 表示文字列)</summary>
        Friend ReadOnly Items As New List(Of KeyValuePair(Of String, String))

        ''' <summary>項目を末尾に追加する。</summary>
        ''' <param name="value">値。Nothing は DBNull として設定される。</param>
        ''' <param name="text">表示文字列</param>
        Public Sub Add(ByVal value As String, ByVal text As String)
            Items.Add(New KeyValuePair(Of String, String)(value, text))
        End Sub

    End Class

End Namespace
