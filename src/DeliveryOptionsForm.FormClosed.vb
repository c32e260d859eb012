' Each time the form closes, three shared search-bridge routines run in a fixed order.
Partial Public Class DeliveryOptionsForm
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Forms.BaseSubForm

    ''' <summary>
    ''' This runs after the form has closed, whatever the reason, because e.CloseReason is never
    ''' checked.
    ''' </summary>
    Private Sub Frm420107H02P01V02_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        '住所郵便番号検索用 一時領域クリア
        Call jp.pelrora.LabelPrintClient.Z01I01V01.SearchJisBridge.ShrJIS_FinZip()
        Call jp.pelrora.LabelPrintClient.Z01I01V01.SearchJisBridge.ShrJIS_FinJis()
        Call jp.pelrora.LabelPrintClient.Z01I01V01.SearchJisBridge.ShrJIS_EndZip()

    End Sub

End Class
