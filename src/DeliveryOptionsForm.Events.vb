' Handles the delivery options sub-form's screen events. Checkboxes switch groups of input
' controls on or off, and unchecking a group resets its values so a disabled control keeps nothing
' filled in. The outer checkboxes cascade: clearing chkEtc unchecks each per-field checkbox, and
' that checkbox's own handler then disables and empties its field. Three change handlers do no
' form work themselves and pass control to the shared service object's checks. The print-number
' toggle hands off to service.SetEtcEnabled once its panel state is set.
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Forms


Partial Public Class DeliveryOptionsForm
    Inherits BaseSubForm

#Region "メンバ"

#End Region

#Region "画面イベント"

    ''' <summary>
    ''' Like the two handlers below, this one only delegates to the service. Since sender and e are
    ''' never read, any control whose change should trigger the check can share it.
    ''' </summary>
    Private Sub MotoChakuChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        'サービス.元着区分チェック
        service.MotoChakuCheck()

    End Sub

    Private Sub SecurityCheckChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        'サービス.セキュリティチェック
        service.SecurityCheck()

    End Sub

    Private Sub PrintNoChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        'サービス.印字No．チェック
        service.PrintNoCheck()

    End Sub

    Private Sub chkPrintNo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPrintNo.CheckedChanged

        ' The five print-number combo boxes go back to their first item rather than to -1, so each
        ' still has a selection while the panel is disabled. The reset happens before the panel is
        ' disabled.
        If chkPrintNo.Checked = False Then
            cmbYubinSbt.SelectedIndex = 0
            cmbMotoChakuSbt.SelectedIndex = 0
            cmbKakitomeSec.SelectedIndex = 0
            cmbHoreiSbt.SelectedIndex = 0
            cmbPrintNo.SelectedIndex = 0
        End If

        pnlPrintNo.Enabled = chkPrintNo.Checked

        ' This is called after pnlPrintNo.Enabled is updated, so the service works with the new
        ' checkbox and panel state.
        service.SetEtcEnabled()

    End Sub

    Private Sub chkEtc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEtc.CheckedChanged

        pnlEtc.Enabled = chkEtc.Checked

        ' Every assignment below sets False, because chkEtc.Checked is False here. Each child
        ' checkbox raises its CheckedChanged only if it was checked, and that handler then
        ' disables and clears its field. Checking chkEtc again does not recheck them, so the user
        ' turns fields back on one by one.
        If chkEtc.Checked = False Then
            chkHassoYoteiYMD.Checked = chkEtc.Checked
            chkSyukkaKigenYMD.Checked = chkEtc.Checked
            chkTochakuKigenYMD.Checked = chkEtc.Checked
            chkSizeKbn.Checked = chkEtc.Checked
            chkThickness.Checked = chkEtc.Checked
            chkJuryo.Checked = chkEtc.Checked
            chkHaitatsuShiteiYMD1.Checked = chkEtc.Checked
            chkHaitatsuShiteiYMD2.Checked = chkEtc.Checked
        End If

    End Sub

    Private Sub chkHassoYoteiYMD_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHassoYoteiYMD.CheckedChanged

        lblHassoYoteiYMD.Enabled = chkHassoYoteiYMD.Checked
        txtHassoYoteiYMD.Enabled = chkHassoYoteiYMD.Checked
        btnHassoYoteiYMD.Enabled = chkHassoYoteiYMD.Checked
        ' Clearing the text on uncheck means a disabled date never carries an old value, and
        ' rechecking starts from an empty box. The other date handlers follow the same rule.
        If chkHassoYoteiYMD.Checked = False Then
            txtHassoYoteiYMD.Text = String.Empty
        End If

    End Sub

    Private Sub chkSyukkaKigenYMD_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSyukkaKigenYMD.CheckedChanged

        lblSyukkaKigenYMD.Enabled = chkSyukkaKigenYMD.Checked
        txtSyukkaKigenYMD.Enabled = chkSyukkaKigenYMD.Checked
        btnSyukkaKigenYMD.Enabled = chkSyukkaKigenYMD.Checked
        If chkSyukkaKigenYMD.Checked = False Then
            txtSyukkaKigenYMD.Text = String.Empty
        End If

    End Sub

    Private Sub chkTochakuKigenYMD_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTochakuKigenYMD.CheckedChanged

        lblTochakuKigenYMD.Enabled = chkTochakuKigenYMD.Checked
        txtTochakuKigenYMD.Enabled = chkTochakuKigenYMD.Checked
        btnTochakuKigenYMD.Enabled = chkTochakuKigenYMD.Checked
        If chkTochakuKigenYMD.Checked = False Then
            txtTochakuKigenYMD.Text = String.Empty
        End If

    End Sub

    Private Sub chkSizeKbn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSizeKbn.CheckedChanged

        lblSizeKbn.Enabled = chkSizeKbn.Checked
        cmbSizeKbn.Enabled = chkSizeKbn.Checked
        If chkSizeKbn.Checked = False Then
            ' -1 leaves the combo with no selection at all, unlike the print-number combos, which
            ' reset to item 0.
            cmbSizeKbn.SelectedIndex = -1
        End If

    End Sub

    Private Sub chkThickness_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkThickness.CheckedChanged

        lblThickness.Enabled = chkThickness.Checked
        cmbThickness.Enabled = chkThickness.Checked
        If chkThickness.Checked = False Then
            cmbThickness.SelectedIndex = -1
        End If

    End Sub

    Private Sub chkJuryo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkJuryo.CheckedChanged

        lblJuryo.Enabled = chkJuryo.Checked
        txtJuryo.Enabled = chkJuryo.Checked
        lblJuryoTani.Enabled = chkJuryo.Checked
        If chkJuryo.Checked = False Then
            ' The weight box is cleared through its Value property rather than Text.
            txtJuryo.Value = String.Empty
        End If

    End Sub

    Private Sub chkHaitatsuShiteiYMD1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHaitatsuShiteiYMD1.CheckedChanged

        lblHaitatsuShiteiYMD1.Enabled = chkHaitatsuShiteiYMD1.Checked
        txtHaitatsuShiteiYMD1.Enabled = chkHaitatsuShiteiYMD1.Checked
        btnHaitatsuShiteiYMD1.Enabled = chkHaitatsuShiteiYMD1.Checked
        cmbHaitatsuShiteiZonKbn1.Enabled = chkHaitatsuShiteiYMD1.Checked
        ' Both the date and its zone combo are cleared, so an unchecked delivery-date slot keeps
        ' neither part.
        If chkHaitatsuShiteiYMD1.Checked = False Then
            txtHaitatsuShiteiYMD1.Text = String.Empty
            cmbHaitatsuShiteiZonKbn1.SelectedIndex = -1
        End If

    End Sub

    ''' <summary>
    ''' The second delivery-date slot has its own checkbox and clears the same way as the first.
    ''' Either slot can be filled without the other.
    ''' </summary>
    Private Sub chkHaitatsuShiteiYMD2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHaitatsuShiteiYMD2.CheckedChanged

        lblHaitatsuShiteiYMD2.Enabled = chkHaitatsuShiteiYMD2.Checked
        txtHaitatsuShiteiYMD2.Enabled = chkHaitatsuShiteiYMD2.Checked
        btnHaitatsuShiteiYMD2.Enabled = chkHaitatsuShiteiYMD2.Checked
        cmbHaitatsuShiteiZonKbn2.Enabled = chkHaitatsuShiteiYMD2.Checked
        If chkHaitatsuShiteiYMD2.Checked = False Then
            txtHaitatsuShiteiYMD2.Text = String.Empty
            cmbHaitatsuShiteiZonKbn2.SelectedIndex = -1
        End If

    End Sub

#End Region

End Class
