''' <summary>One test a job of the screen, through the screen as the program starts it.</summary>
Public Class JobTests

    Private ReadOnly m_db As New TestDb()

    <Fact>
    Public Sub OpensWithHeaderListsAndDisabledOptions()
        Ui.Run(Sub()
                   Dim f As DeliveryOptionsForm = Ui.OpenScreen()
                   ' The header labels come from the sample data and the exact list counts come
                   ' from the master rows, so editing master.sql changes these numbers; the
                   ' label-type and delivery-zone lists only have to hold more than one entry.
                   Assert.Equal("会員ID：M000000001", f.lblMemberID.Text)
                   Assert.Equal("グループ：発送担当", f.lblGroup.Text)
                   Assert.Equal("ユーザー：山田 太郎", f.lblUserNM.Text)
                   Assert.Equal(9, f.cmbYubinSbt.Items.Count)
                   Assert.Equal(3, f.cmbMotoChakuSbt.Items.Count)
                   Assert.Equal(2, f.cmbKakitomeSec.Items.Count)
                   Assert.Equal(3, f.cmbHoreiSbt.Items.Count)
                   Assert.True(f.cmbPrintNo.Items.Count > 1)
                   Assert.Equal(8, f.cmbSizeKbn.Items.Count)
                   Assert.Equal(4, f.cmbThickness.Items.Count)
                   Assert.True(f.cmbHaitatsuShiteiZonKbn1.Items.Count > 1)
                   Assert.True(f.cmbHaitatsuShiteiZonKbn2.Items.Count > 1)
                   ' Every optional field starts disabled: each panel until its tick box is
                   ' checked, and each field inside until its own box is checked.
                   Assert.False(f.pnlPrintNo.Enabled)
                   Assert.False(f.pnlEtc.Enabled)
                   Assert.False(f.txtHassoYoteiYMD.Enabled)
                   Assert.False(f.cmbSizeKbn.Enabled)
                   Assert.False(f.txtJuryo.Enabled)
                   Assert.False(f.cmbHaitatsuShiteiZonKbn2.Enabled)
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub MailTypeChangeRebuildsDependentChoices()
        Ui.Run(Sub()
                   Dim f As DeliveryOptionsForm = Ui.OpenScreen()
                   ' Both panels are ticked before the mail type changes, so the assertions below
                   ' see only what the change itself enables and disables.
                   f.chkPrintNo.Checked = True
                   f.chkEtc.Checked = True
                   f.cmbYubinSbt.SelectedValue = "3"
                   ' Values reads the combo's bound DataTable, so this list is a blank entry
                   ' followed by TG01, the only label type offered for mail type "3"; the payment
                   ' list likewise loses "1".
                   Assert.Equal({"", "TG01"}, Values(f.cmbPrintNo))
                   Assert.Equal({"0", "2"}, Values(f.cmbMotoChakuSbt))
                   Assert.False(f.cmbHoreiSbt.Enabled)
                   ' Under mail type "3" the size list keeps all eight entries but its tick box is
                   ' disabled, weight becomes available and the first delivery date does not.
                   Assert.Equal(8, f.cmbSizeKbn.Items.Count)
                   Assert.False(f.chkSizeKbn.Enabled)
                   Assert.True(f.chkJuryo.Enabled)
                   Assert.False(f.chkHaitatsuShiteiYMD1.Enabled)
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub PaymentChangeRebuildsRegistrationList()
        Ui.Run(Sub()
                   Dim f As DeliveryOptionsForm = Ui.OpenScreen()
                   f.chkPrintNo.Checked = True
                   ' The size list is reloaded, and the chosen size stays.
                   f.chkEtc.Checked = True
                   f.chkSizeKbn.Checked = True
                   f.cmbSizeKbn.SelectedValue = "080"
                   f.cmbMotoChakuSbt.SelectedValue = "1"
                   Assert.Equal("080", f.cmbSizeKbn.SelectedValue)
                   ' The registration list depends on both mail type and payment: mail type "3"
                   ' with payment "1" gives four values, and switching payment to "2" removes "3".
                   f.cmbYubinSbt.SelectedValue = "3"
                   Assert.Equal({"0", "1", "2", "3"}, Values(f.cmbKakitomeSec))
                   f.cmbMotoChakuSbt.SelectedValue = "2"
                   Assert.Equal({"0", "1", "2"}, Values(f.cmbKakitomeSec))
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub RegistrationChangeRebuildsColdList()
        Ui.Run(Sub()
                   Dim f As DeliveryOptionsForm = Ui.OpenScreen()
                   f.chkPrintNo.Checked = True
                   ' With only the label panel ticked the cold list offers three values, and
                   ' choosing registration "2" removes "2" from it.
                   Assert.Equal({"0", "1", "2"}, Values(f.cmbHoreiSbt))
                   f.cmbKakitomeSec.SelectedValue = "2"
                   Assert.Equal({"0", "1"}, Values(f.cmbHoreiSbt))
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub LabelTypeChangeDecidesAllowedOptions()
        Ui.Run(Sub()
                   Dim f As DeliveryOptionsForm = Ui.OpenScreen()
                   f.chkPrintNo.Checked = True
                   f.chkEtc.Checked = True
                   ' The first delivery date is ticked before the label type changes, so the test
                   ' can see the change untick it and not only disable it.
                   f.chkHaitatsuShiteiYMD1.Checked = True
                   f.cmbPrintNo.SelectedValue = "YPKT"
                   Assert.False(f.chkSizeKbn.Enabled)
                   Assert.False(f.chkHaitatsuShiteiYMD1.Enabled)
                   Assert.False(f.chkHaitatsuShiteiYMD1.Checked)
                   ' Returning to YP01 enables both boxes again, so the restriction depends only
                   ' on the label type chosen now.
                   f.cmbPrintNo.SelectedValue = "YP01"
                   Assert.True(f.chkSizeKbn.Enabled)
                   Assert.True(f.chkHaitatsuShiteiYMD1.Enabled)
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub TickingEnablesAndUntickingDisablesAndClears()
        Ui.Run(Sub()
                   Dim f As DeliveryOptionsForm = Ui.OpenScreen()
                   f.chkEtc.Checked = True
                   Assert.True(f.pnlEtc.Enabled)
                   f.chkHassoYoteiYMD.Checked = True
                   Assert.True(f.txtHassoYoteiYMD.Enabled)
                   Assert.True(f.btnHassoYoteiYMD.Enabled)
                   ' A date is typed before unticking, so the test can see the text cleared as
                   ' well as the field disabled.
                   f.txtHassoYoteiYMD.Text = "2026/12/20"
                   f.chkHassoYoteiYMD.Checked = False
                   Assert.False(f.txtHassoYoteiYMD.Enabled)
                   Assert.Equal("", f.txtHassoYoteiYMD.Text)
                   ' Unticking the whole panel unticks the boxes inside it and leaves the size
                   ' combo with no selection (index -1), not with a blank entry.
                   f.chkSizeKbn.Checked = True
                   f.cmbSizeKbn.SelectedValue = "080"
                   f.chkEtc.Checked = False
                   Assert.False(f.chkSizeKbn.Checked)
                   Assert.False(f.cmbSizeKbn.Enabled)
                   Assert.Equal(-1, f.cmbSizeKbn.SelectedIndex)
                   f.chkPrintNo.Checked = True
                   Assert.True(f.pnlPrintNo.Enabled)
                   ' Unticking the label panel does not keep the chosen mail type: it falls back
                   ' to "0".
                   f.cmbYubinSbt.SelectedValue = "3"
                   f.chkPrintNo.Checked = False
                   Assert.False(f.pnlPrintNo.Enabled)
                   Assert.Equal("0", f.cmbYubinSbt.SelectedValue)
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub CalendarButtonPutsTheChosenDateInTheField()
        Ui.Run(Sub()
                   Dim f As DeliveryOptionsForm = Ui.OpenScreen()
                   f.chkEtc.Checked = True
                   f.chkTochakuKigenYMD.Checked = True
                   ' The Dialogs timer finds the date dialog that the button opens, sets PickDate
                   ' on its calendar and presses OK; leaving the Using block stops the timer once
                   ' the click has returned.
                   Using d As New Dialogs() With {.PickDate = New Date(2027, 1, 9)}
                       f.btnTochakuKigenYMD.PerformClick()
                   End Using
                   ' The chosen date is written zero-padded as yyyy/MM/dd.
                   Assert.Equal("2027/01/09", f.txtTochakuKigenYMD.Text)
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub BulkChangeByLabelTypeUpdatesEveryShipmentAndPostage()
        Ui.Run(Sub()
                   Dim f As DeliveryOptionsForm = Ui.OpenScreen()
                   f.chkPrintNo.Checked = True
                   f.cmbYubinSbt.SelectedValue = "0"
                   f.cmbHoreiSbt.SelectedValue = "0"
                   f.cmbPrintNo.SelectedValue = "YP01"
                   ' The answers are used in order: Yes to the confirmation, then OK to the
                   ' result, which reports all four registered shipments updated and none refused.
                   Assert.Equal({"選択したデータを一括変更します。よろしいですか？", "4件中4件を更新しました。（更新できなかったデータ：0件）"}, Ui.PressUpdate(f, DialogResult.Yes, DialogResult.OK))
                   ' A successful update closes the screen.
                   Assert.True(f.IsDisposed)
               End Sub)
        ' Ui.Run has joined the UI thread by now, so the database holds whatever the update
        ' committed.
        Dim rows As DataTable = m_db.Shipments()
        For i As Integer = 0 To 3
            Assert.Equal("0", rows.Rows(i)("horei_sbt"))
            Assert.Equal("3", rows.Rows(i)("input_hojo_kbn"))
            Assert.True(CLng(rows.Rows(i)("unchin_amn")) > 0)
        Next
        ' 060 within Tokyo, 100 to Osaka, 140 to Sapporo: the postage follows size and distance.
        Assert.True(CLng(rows.Rows(0)("unchin_amn")) < CLng(rows.Rows(1)("unchin_amn")))
        Assert.True(CLng(rows.Rows(1)("unchin_amn")) < CLng(rows.Rows(2)("unchin_amn")))
        ' The fifth shipment is not registered for the screen, so its postage stays 0.
        Assert.Equal(0L, rows.Rows(4)("unchin_amn"))
    End Sub

    <Fact>
    Public Sub BulkChangeOfOtherOptionsChangesOnlyThoseColumns()
        ' Tomorrow lies inside the allowed dispatch range, which runs from three days before today
        ' to thirty days after.
        Dim dispatch As Date = Date.Today.AddDays(1)
        Ui.Run(Sub()
                   Dim f As DeliveryOptionsForm = Ui.OpenScreen()
                   f.chkEtc.Checked = True
                   f.chkHassoYoteiYMD.Checked = True
                   f.txtHassoYoteiYMD.Text = dispatch.ToString("yyyy/MM/dd")
                   f.chkSizeKbn.Checked = True
                   f.cmbSizeKbn.SelectedValue = "080"
                   ' Only the last dialog text is checked; the confirmation before it is answered
                   ' Yes.
                   Assert.Equal("4件中4件を更新しました。（更新できなかったデータ：0件）", Ui.PressUpdate(f, DialogResult.Yes, DialogResult.OK).Last())
                   Assert.True(f.IsDisposed)
               End Sub)
        Dim rows As DataTable = m_db.Shipments()
        For i As Integer = 0 To 3
            ' The date typed as yyyy/MM/dd is stored as yyyyMMdd, and the postage is recalculated
            ' for the new size.
            Assert.Equal(dispatch.ToString("yyyyMMdd"), rows.Rows(i)("haisoyoteidd_ymd"))
            Assert.Equal("080", rows.Rows(i)("size_kbn"))
            ' The label type is expected to be YP01 even though the label panel was never ticked.
            Assert.Equal("YP01", rows.Rows(i)("print_no"))
            Assert.True(CLng(rows.Rows(i)("unchin_amn")) > 0)
        Next
        ' Columns whose boxes stayed unticked keep their sample values, such as cold type "1" on
        ' the second shipment, and the unregistered fifth shipment gets no dispatch date.
        Assert.Equal("1", rows.Rows(1)("horei_sbt"))
        Assert.Equal(DBNull.Value, rows.Rows(4)("haisoyoteidd_ymd"))
    End Sub

    <Fact>
    Public Sub BlockingErrorStopsTheUpdate()
        Ui.Run(Sub()
                   Dim f As DeliveryOptionsForm = Ui.OpenScreen()
                   f.chkPrintNo.Checked = True
                   ' A cold type without a label type is a blocking error: its single message is
                   ' answered OK, no confirmation follows and the screen stays open.
                   f.cmbHoreiSbt.SelectedValue = "0"
                   Assert.Equal({"送り状種別を選択してください。"}, Ui.PressUpdate(f, DialogResult.OK))
                   Assert.False(f.IsDisposed)
                   f.Close()
               End Sub)
        ' The second shipment still has its sample cold type "1", so nothing was written.
        Assert.Equal("1", m_db.Shipments().Rows(1)("horei_sbt"))
    End Sub

    <Fact>
    Public Sub BackClosesWithoutChanges()
        Ui.Run(Sub()
                   Dim f As DeliveryOptionsForm = Ui.OpenScreen()
                   f.chkPrintNo.Checked = True
                   f.cmbHoreiSbt.SelectedValue = "0"
                   ' Cancel closes the screen at once, with no dialog to answer, even though a
                   ' change is pending.
                   f.btnCancel.PerformClick()
                   Assert.True(f.IsDisposed)
               End Sub)
        Assert.Equal("1", m_db.Shipments().Rows(1)("horei_sbt"))
    End Sub

    ''' <summary>
    ''' Reads the VALUE column of the combo's bound DataTable in row order, blank entries included;
    ''' the cast throws if the combo is bound to anything other than a DataTable.
    ''' </summary>
    Friend Shared Function Values(ByVal combo As ComboBox) As String()
        Return CType(combo.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) Convert.ToString(r("VALUE"))).ToArray()
    End Function

End Class
