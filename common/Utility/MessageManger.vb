Namespace Utility

    ''' <summary>The screen messages by id; {0}, {1}, ... are filled from the arguments.</summary>
    Public NotInheritable Class MessageManger

        ''' <summary>
        ''' The keys are message ids, and each text uses indexed placeholders that GetMessage fills
        ''' in order.
        ''' </summary>
        Private Shared ReadOnly s_messages As New Dictionary(Of String, String) From {
            {"E0742019001", "{0}を入力してください。"},
            {"E0742019009", "{0}を選択してください。"},
            {"E0742019013", "一括変更に失敗しました。データは変更されていません。"},
            {"E0742019046", "発送予定日は本日の{0}日前から{1}日後までの日付を入力してください。"},
            {"E0742019048", "選択した郵便種別・送り状種別の組み合わせはご利用の契約では使用できません。"},
            {"E0742019054", "{0}が郵便種別の上限を超えています。"},
            {"E0742019089", "お問い合わせ番号が発番済みのデータが含まれているため、一括変更できません。"},
            {"E0742019090", "ゆうパックと郵便商品のデータが混在しているため、この郵便種別には一括変更できません。"},
            {"E0742019205", "{0}は{1}以降の日付を入力してください。"},
            {"E0742019216", "選択できない{0}です。"},
            {"I0742010029", "{0}データが含まれています。変更できるデータのみ更新しますか？"},
            {"I0742010030", "{1}件中{0}件を更新しました。（更新できなかったデータ：{2}件）"},
            {"I0742010031", "選択したデータを一括変更します。よろしいですか？"},
            {"I0742010032", "{0}の{1}が入力されていません。入力されていない項目は現在の値を保持しますか？"}
        }

        ''' <summary>
        ''' An unknown id throws KeyNotFoundException. Too few values for the placeholders throws
        ''' FormatException, while extra values are ignored. For example, ("E0742019046", "3", "10")
        ''' puts 3 in {0} and 10 in {1}.
        ''' </summary>
        Public Shared Function GetMessage(ByVal argId As String, ByVal ParamArray argValues() As String) As String
            Return String.Format(s_messages(argId), argValues)
        End Function

    End Class

End Namespace
