Namespace Controls

    ''' <summary>EditDate の日付入力形式</summary>
    Public Enum NH_DateTimeFormat

        ''' <summary>年月日 (入力 yyyyMMdd、表示 yyyy/MM/dd)</summary>
        YYYYMMDD

    End Enum

End Namespace
