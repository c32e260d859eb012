''' <summary>The rules, branches and error paths the jobs rest on.</summary>
Public Class RuleTests

    ''' <summary>
    ''' Each test gets a new TestDb and so a rebuilt database; setup SQL placed before Ui.Run runs
    ''' before the screen opens, so the screen loads the altered data.
    ''' </summary>
    Private ReadOnly m_db As New TestDb()

    ''' <summary>
    ''' These are the exact texts the captured message boxes are compared with; Confirm is asked
    ''' before anything is written, and answering No to it ends the update with nothing changed.
    ''' </summary>
    Private Const Confirm As String = "選択したデータを一括変更します。よろしいですか？"
    ''' <summary>
    ''' Refused is asked before Confirm when some selected shipments cannot take the change; OK
    ''' continues and updates only the others, while Cancel stops there.
    ''' </summary>
    Private Const Refused As String = "一括変更できないデータが含まれています。変更できるデータのみ更新しますか？"

    <Fact>
    Public Sub OtherOptionsFollowTheMailTypeGroup()
        ' Enabled state of shipping deadline, arrival deadline, size, thickness, weight, delivery date 1 and 2.
        Dim expected As New Dictionary(Of String, Boolean()) From {
            {"0", {True, True, True, False, False, True, False}},
            {"1", {False, False, False, False, True, False, False}},
            {"5", {False, False, False, False, False, False, False}},
            {"7", {False, False, False, False, True, False, True}},
            {"9", {False, False, False, True, True, False, False}}}
        Ui.Run(Sub()
                   Dim f As DeliveryOptionsForm = Ui.OpenScreen()
                   ' The order of the boxes matches the columns of the expected arrays.
                   Dim boxes As CheckBox() = {f.chkSyukkaKigenYMD, f.chkTochakuKigenYMD, f.chkSizeKbn, f.chkThickness, f.chkJuryo, f.chkHaitatsuShiteiYMD1, f.chkHaitatsuShiteiYMD2}
                   ' Every box is ticked before the label panel, so each mail type change acts on
                   ' ticked boxes and the test can see disabled boxes being unticked.
                   f.chkEtc.Checked = True
                   For Each box As CheckBox In boxes
                       box.Checked = True
                   Next
                   f.chkPrintNo.Checked = True
                   For Each group As KeyValuePair(Of String, Boolean()) In expected
                       ' Each key is selected in turn on the same screen, so each group must also
                       ' undo whatever the previous group enabled.
                       f.cmbYubinSbt.SelectedValue = group.Key
                       Assert.Equal(group.Value, boxes.Select(Function(b) b.Enabled).ToArray())
                       ' A box that is disabled is unticked too, so its value is not applied.
                       Assert.DoesNotContain(boxes, Function(b) Not b.Enabled AndAlso b.Checked)
                   Next
                   ' Unticking the label panel enables every box again, unlike mail type "0",
                   ' whose row leaves thickness, weight and the second delivery date disabled.
                   f.chkPrintNo.Checked = False
                   Assert.All(boxes, Sub(b) Assert.True(b.Enabled))
                   f.Close()
               End Sub)
    End Sub

    ''' <summary>
    ''' The first case is not a valid date (month 13, day 40); the other two are each one day
    ''' outside the range of three days before today to thirty days after.
    ''' </summary>
    <Theory>
    <InlineData("20261340", 0, "正しい日付を入力して下さい。")>
    <InlineData("", 31, "発送予定日は本日の3日前から30日後までの日付を入力してください。")>
    <InlineData("", -4, "発送予定日は本日の3日前から30日後までの日付を入力してください。")>
    Public Sub DispatchDateMustBeADateWithinTheAllowedRange(ByVal typed As String, ByVal daysFromToday As Integer, ByVal message As String)
        Ui.Run(Sub()
                   Dim f As DeliveryOptionsForm = Ui.OpenScreen()
                   f.chkEtc.Checked = True
                   f.chkHassoYoteiYMD.Checked = True
                   ' A typed string is used as it is; otherwise the date is built from today in
                   ' the yyyy/MM/dd form the field takes.
                   f.txtHassoYoteiYMD.Text = If(typed <> "", typed, Date.Today.AddDays(daysFromToday).ToString("yyyy/MM/dd"))
                   Assert.Equal({message}, Ui.PressUpdate(f, DialogResult.OK))
                   f.Close()
               End Sub)
        ' After the error, the first shipment still has no dispatch date.
        Assert.Equal(DBNull.Value, m_db.Shipments().Rows(0)("haisoyoteidd_ymd"))
    End Sub

    <Fact>
    Public Sub ArrivalDeadlineMayNotPrecedeShippingDeadline()
        Ui.Run(Sub()
                   Dim f As DeliveryOptionsForm = Ui.OpenScreen()
                   f.chkEtc.Checked = True
                   f.chkSyukkaKigenYMD.Checked = True
                   f.chkTochakuKigenYMD.Checked = True
                   ' An arrival deadline one day before the shipping deadline is refused, with a
                   ' single message answered OK.
                   f.txtSyukkaKigenYMD.Text = "2027/01/10"
                   f.txtTochakuKigenYMD.Text = "2027/01/09"
                   Assert.Equal({"到着期限日は出荷期限日以降の日付を入力してください。"}, Ui.PressUpdate(f, DialogResult.OK))
                   ' Equal deadlines pass on to the confirmation.
                   f.txtTochakuKigenYMD.Text = "2027/01/10"
                   ' Answering No to the confirmation writes nothing, as the last assertion shows.
                   Assert.Equal({Confirm}, Ui.PressUpdate(f, DialogResult.No))
                   f.Close()
               End Sub)
        Assert.Equal(DBNull.Value, m_db.Shipments().Rows(0)("tochaku_kigen_ymd"))
    End Sub

    <Fact>
    Public Sub AClickStoppedByACheckLeavesNoWarningForTheNextClick()
        ' The parcel's delivery date precedes the dispatch date of the first click, which warns.
        m_db.Execute("UPDATE T070DpcPlnTrxHer_2 SET haitatsushitei_ymd = strftime('%Y%m%d', 'now', 'localtime', '+2 days'), haitatsushitei_zon_kbn = '51' WHERE kanri_no = '100000000003'")
        Ui.Run(Sub()
                   Dim f As DeliveryOptionsForm = Ui.OpenScreen()
                   f.chkEtc.Checked = True
                   f.chkHassoYoteiYMD.Checked = True
                   f.txtHassoYoteiYMD.Text = Date.Today.AddDays(4).ToString("yyyy/MM/dd")
                   f.chkTochakuKigenYMD.Checked = True
                   ' The arrival deadline has day 32, and the first click shows only the date
                   ' format error, not the conflict.
                   f.txtTochakuKigenYMD.Text = "20261232"
                   Assert.Equal({"正しい日付を入力して下さい。"}, Ui.PressUpdate(f, DialogResult.OK))
                   ' The second click drops the dispatch date and gives a valid deadline; only the
                   ' confirmation may appear, so no warning may be left over from the first click.
                   f.chkHassoYoteiYMD.Checked = False
                   f.txtTochakuKigenYMD.Text = Date.Today.AddDays(8).ToString("yyyy/MM/dd")
                   Assert.Equal({Confirm}, Ui.PressUpdate(f, DialogResult.No))
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub WeightLimitOfTheMailTypeIsInclusive()
        ' Only shipments 100000000005 and 100000000006 are registered for the screen.
        m_db.Register("100000000005", "100000000006")
        Ui.Run(Sub()
                   Dim f As DeliveryOptionsForm = Ui.OpenScreen()
                   f.chkPrintNo.Checked = True
                   f.cmbYubinSbt.SelectedValue = "3"
                   f.cmbPrintNo.SelectedValue = "TG01"
                   f.chkEtc.Checked = True
                   f.chkJuryo.Checked = True
                   ' 4001 is refused and 4000 goes on to the confirmation, so for mail type "3" a
                   ' weight of exactly 4000 is allowed.
                   f.txtJuryo.Text = "4001"
                   Assert.Equal({"重量が郵便種別の上限を超えています。"}, Ui.PressUpdate(f, DialogResult.OK))
                   f.txtJuryo.Text = "4000"
                   Assert.Equal({Confirm}, Ui.PressUpdate(f, DialogResult.No))
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub MailTypeCannotChangeOverMixedParcelsAndMail()
        ' One parcel and one mail shipment are registered together.
        m_db.Register("100000000001", "100000000005")
        Ui.Run(Sub()
                   Dim f As DeliveryOptionsForm = Ui.OpenScreen()
                   f.chkPrintNo.Checked = True
                   ' Choosing YP01 with the mail type left as it opened is refused outright as a
                   ' blocking error for this mixed selection.
                   f.cmbPrintNo.SelectedValue = "YP01"
                   Assert.Equal({"ゆうパックと郵便商品のデータが混在しているため、この郵便種別には一括変更できません。"}, Ui.PressUpdate(f, DialogResult.OK))
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub OptionsThatDoNotApplyToAMailTypeWarnAndSkipThoseShipments()
        m_db.Register("100000000001", "100000000005")
        Ui.Run(Sub()
                   Dim f As DeliveryOptionsForm = Ui.OpenScreen()
                   f.chkEtc.Checked = True
                   f.chkThickness.Checked = True
                   ' Thickness applies to neither shipment here: Refused is answered OK and
                   ' Confirm Yes, and the result counts both shipments as not updated.
                   f.cmbThickness.SelectedValue = "2"
                   Assert.Equal({Refused, Confirm, "2件中0件を更新しました。（更新できなかったデータ：2件）"}, Ui.PressUpdate(f, DialogResult.OK, DialogResult.Yes, DialogResult.OK))
               End Sub)
        Dim rows As DataTable = m_db.Shipments()
        ' The parcel keeps its size 060 and the mail shipment keeps its empty size.
        Assert.Equal("060", rows.Rows(0)("size_kbn"))
        Assert.Equal(DBNull.Value, rows.Rows(4)("size_kbn"))
    End Sub

    <Fact>
    Public Sub GroupedCashOnDeliveryWithinTheLimitIsNotRefused()
        ' The office sums cash on delivery by group ("2"); the parcel leads a group with 1000 yen.
        m_db.Register("100000000001")
        m_db.Execute("UPDATE T021Office SET nikkei_syukei_cd = '2'; UPDATE T070DpcPlnTrxHer_1 SET daibiki_sbt = '1' WHERE kanri_no = '100000000001'; UPDATE T070DpcPlnTrxHer_2 SET yuso_kosu_syuyaku_no = 'G1', yuso_kosu_eda_no = 1 WHERE kanri_no = '100000000001'; UPDATE T070DpcPlnTrxHer_3 SET daibiki_matome_kbn = '2', daibiki_shinadai_kingaku = 1000 WHERE kanri_no = '100000000001'")
        Ui.Run(Sub()
                   Dim f As DeliveryOptionsForm = Ui.OpenScreen()
                   f.chkPrintNo.Checked = True
                   ' Payment "2" with label YP02 for this cash-on-delivery group brings only the
                   ' confirmation, with no refusal.
                   f.cmbMotoChakuSbt.SelectedValue = "2"
                   f.cmbPrintNo.SelectedValue = "YP02"
                   Assert.Equal({Confirm}, Ui.PressUpdate(f, DialogResult.No))
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub YuPacketWithoutAnyContractIsRefused()
        m_db.Register("100000000007")
        ' With every contract row for mail type "9" deleted, the combination is a blocking error
        ' rather than a warning, so only OK is given.
        m_db.Execute("DELETE FROM T021TransmitData WHERE yubin_sbt = '9'")
        Ui.Run(Sub()
                   Dim f As DeliveryOptionsForm = Ui.OpenScreen()
                   f.chkPrintNo.Checked = True
                   f.cmbYubinSbt.SelectedValue = "9"
                   f.cmbPrintNo.SelectedValue = "PK01"
                   Assert.Equal({"選択した郵便種別・送り状種別の組み合わせはご利用の契約では使用できません。"}, Ui.PressUpdate(f, DialogResult.OK))
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub YuPacketDeliveryDateServiceWithoutItsContractWarns()
        m_db.Register("100000000007")
        ' Delivery date type "6" on the registered shipment brings the Refused question; Cancel
        ' ends the update there, with no confirmation.
        m_db.Execute("UPDATE T070DpcPlnTrxHer_2 SET haitatsushitei_sbt = '6' WHERE kanri_no = '100000000007'")
        Ui.Run(Sub()
                   Dim f As DeliveryOptionsForm = Ui.OpenScreen()
                   f.chkPrintNo.Checked = True
                   f.cmbYubinSbt.SelectedValue = "9"
                   f.cmbPrintNo.SelectedValue = "PK01"
                   Assert.Equal({Refused}, Ui.PressUpdate(f, DialogResult.Cancel))
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub YuPacketWithoutThicknessSkipsMailWithoutASize()
        ' Only the mail shipment is registered; it is refused under mail type "9" when no
        ' thickness is given, and after OK and Yes nothing is updated.
        m_db.Register("100000000005")
        Ui.Run(Sub()
                   Dim f As DeliveryOptionsForm = Ui.OpenScreen()
                   f.chkPrintNo.Checked = True
                   f.cmbYubinSbt.SelectedValue = "9"
                   f.cmbPrintNo.SelectedValue = "PK01"
                   Assert.Equal({Refused, Confirm, "1件中0件を更新しました。（更新できなかったデータ：1件）"}, Ui.PressUpdate(f, DialogResult.OK, DialogResult.Yes, DialogResult.OK))
               End Sub)
        ' Its mail type is still "3".
        Assert.Equal("3", m_db.Shipments().Rows(4)("yubin_sbt"))
    End Sub

    <Fact>
    Public Sub YuPacketLabelTypeGoneFromTheMasterStillUpdates()
        m_db.Register("100000000007")
        Ui.Run(Sub()
                   Dim f As DeliveryOptionsForm = Ui.OpenScreen()
                   f.chkPrintNo.Checked = True
                   f.cmbYubinSbt.SelectedValue = "9"
                   f.cmbPrintNo.SelectedValue = "PK01"
                   ' The master row is deleted after the label type is chosen but before the
                   ' update, so the update runs without that row and still writes the shipment.
                   m_db.Execute("DELETE FROM T070PrtLblCnfMst WHERE comprint_no = 'PK01'")
                   Assert.Equal({Confirm, "1件中1件を更新しました。（更新できなかったデータ：0件）"}, Ui.PressUpdate(f, DialogResult.Yes, DialogResult.OK))
               End Sub)
    End Sub

    <Fact>
    Public Sub CashOnDeliveryFeeCountsTheGoodsAndTheirConsumptionTax()
        ' 9500 yen of goods and 950 yen of tax pass the 10000 yen tier of the fee.
        m_db.Execute("UPDATE T070DpcPlnTrxHer_1 SET daibiki_sbt = '1'; UPDATE T070DpcPlnTrxHer_3 SET daibiki_matome_kbn = '1', daibiki_shinadai_kingaku = 9500, daibiki_shinashohizei_kingaku = 950, daibiki_shinainshizei_kingaku = 0")
        Ui.Run(Sub()
                   Dim f As DeliveryOptionsForm = Ui.OpenScreen()
                   f.chkEtc.Checked = True
                   f.chkSizeKbn.Checked = True
                   f.cmbSizeKbn.SelectedValue = "080"
                   Assert.Equal("4件中4件を更新しました。（更新できなかったデータ：0件）", Ui.PressUpdate(f, DialogResult.Yes, DialogResult.OK).Last())
               End Sub)
        ' The fee for 9500 + 950 = 10450 yen of goods and tax is expected to be 400.
        Assert.Equal(400L, m_db.Shipments().Rows(0)("daibiki_hikikae_amn"))
    End Sub

    <Fact>
    Public Sub MailPostageFollowsTheWeightTierAndAMissingWeightClearsIt()
        m_db.Register("100000000005", "100000000006")
        ' Shipment 100000000006 loses its weight and is given a weight tier of 500, so the update
        ' has to overwrite a stale value.
        m_db.Execute("UPDATE T070DpcPlnTrxHer_2 SET shohin_jyuryo_amn = NULL, shikii_jyuryo = 500 WHERE kanri_no = '100000000006'")
        Ui.Run(Sub()
                   Dim f As DeliveryOptionsForm = Ui.OpenScreen()
                   f.chkPrintNo.Checked = True
                   f.cmbYubinSbt.SelectedValue = "3"
                   f.cmbPrintNo.SelectedValue = "TG01"
                   Assert.Equal("2件中2件を更新しました。（更新できなかったデータ：0件）", Ui.PressUpdate(f, DialogResult.Yes, DialogResult.OK).Last())
               End Sub)
        Dim rows As DataTable = m_db.Shipments()
        ' The weighed shipment gets tier 150 and a postage, while the shipment without a weight
        ' has both tier and postage set to 0.
        Assert.Equal(150L, rows.Rows(4)("shikii_jyuryo"))
        Assert.True(CLng(rows.Rows(4)("unchin_amn")) > 0)
        Assert.Equal(0L, rows.Rows(5)("shikii_jyuryo"))
        Assert.Equal(0L, rows.Rows(5)("unchin_amn"))
    End Sub

    <Fact>
    Public Sub ParcelWithoutARateOrWithoutItsBranchLinkGetsNoPostage()
        ' Shipment 100000000004 is marked with input type "7", and every branch link row is
        ' deleted.
        m_db.Execute("UPDATE T070DpcPlnTrxHer_1 SET input_kbn = '7' WHERE kanri_no = '100000000004'; DELETE FROM T070MemberLinDic")
        Ui.Run(Sub()
                   Dim f As DeliveryOptionsForm = Ui.OpenScreen()
                   f.chkPrintNo.Checked = True
                   f.cmbHoreiSbt.SelectedValue = "1"
                   f.cmbPrintNo.SelectedValue = "YP01"
                   ' Shipments that cannot be priced still count as updated; they simply get no
                   ' postage.
                   Assert.Equal("4件中4件を更新しました。（更新できなかったデータ：0件）", Ui.PressUpdate(f, DialogResult.Yes, DialogResult.OK).Last())
               End Sub)
        Dim rows As DataTable = m_db.Shipments()
        ' Size 140 has no chilled rate; the others are priced with the chilled surcharge.
        Assert.Equal(0L, rows.Rows(2)("unchin_amn"))
        ' The first shipment gets a cold surcharge amount.
        Assert.True(CLng(rows.Rows(0)("horei_amn")) > 0)
        ' A record entered through a branch link whose link is gone cannot be priced.
        Assert.Equal(0L, rows.Rows(3)("unchin_amn"))
    End Sub

    <Fact>
    Public Sub FailedPostageRollsBackTheWholeUpdate()
        ' The database refuses the postage of the last shipment, after the others are priced.
        m_db.Execute("CREATE TRIGGER refuse BEFORE UPDATE OF unchin_amn ON T070DpcPlnTrxHer_3 WHEN NEW.kanri_no = '100000000004' BEGIN SELECT RAISE(ABORT, 'refused'); END")
        Ui.Run(Sub()
                   Dim f As DeliveryOptionsForm = Ui.OpenScreen()
                   f.chkPrintNo.Checked = True
                   f.cmbHoreiSbt.SelectedValue = "0"
                   f.cmbPrintNo.SelectedValue = "YP01"
                   ' The database error is reported after Confirm is answered, and the screen
                   ' stays open.
                   Assert.Equal({Confirm, "一括変更に失敗しました。データは変更されていません。"}, Ui.PressUpdate(f, DialogResult.Yes, DialogResult.OK))
                   Assert.False(f.IsDisposed)
                   f.Close()
               End Sub)
        Dim rows As DataTable = m_db.Shipments()
        ' Every change is rolled back, including those made for shipments priced before the
        ' refused one: cold type, input_hojo_kbn and postage keep their sample values.
        Assert.Equal("1", rows.Rows(1)("horei_sbt"))
        Assert.Equal("1", rows.Rows(0)("input_hojo_kbn"))
        Assert.Equal(0L, rows.Rows(0)("unchin_amn"))
    End Sub

End Class
