Namespace Controls

    ''' <summary>
    ''' 日付入力テキストボックス。yyyyMMdd の 8 桁で入力し、フォーカスを離れたときに正しい日付なら
    ''' yyyy/MM/dd で表示する。フォーカスを得たときは "/" を除いて表示する。
    ''' </summary>
    Public Class EditDate
        Inherits EditBox

        ''' <summary>
        ''' Only stored. FormatInput uses the fixed yyyyMMdd pattern whatever this holds.
        ''' </summary>
        Public Property DateFormat As NH_DateTimeFormat

        Protected Overrides ReadOnly Property Separator As String
            Get
                Return "/"
            End Get
        End Property

        ''' <summary>日付として正しい 8 桁だけ書式を付ける。それ以外は画面側のチェックに任せる。</summary>
        Protected Overrides Function FormatInput(ByVal argText As String) As String
            Dim inputDate As Date
            ' Needs exactly 8 characters that form a real day. Eight digits naming month 13 or day
            ' 32 fail and are left as typed.
            If argText.Length = 8 AndAlso Date.TryParseExact(argText, "yyyyMMdd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, inputDate) Then
                ' The invariant culture keeps "/" as the separator whatever the system's date
                ' settings, which is the character OnEnter strips.
                Return inputDate.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture)
            End If
            Return argText
        End Function

    End Class

End Namespace
