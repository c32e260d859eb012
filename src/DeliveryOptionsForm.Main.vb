' Holds the entry and batch-update logic of a form that changes delivery options on many label
' records at once. InitializeForm fills the combo boxes and attaches change handlers, which pass
' work to the LabelOptionsService held in the service field. btnUpdate_Click runs a chain of
' checks against that service, shows a warning and a confirmation, then opens a WaitingForm.
' ProcessWithWaitingForm runs service.UpdateDB and leaves the number of updated rows in
' m_UpdateDataCount, which the click handler then reports.
Imports System.Text
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Biz
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Forms
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

''' <summary>DeliveryOptionsForm</summary>
Partial Public Class DeliveryOptionsForm
    Inherits BaseSubForm

#Region "メンバー変数"

    ''' <summary>開始モード</summary>
    Friend m_startMode As Integer = 0

    ''' <summary>
    ''' Built here at field initialization with this form as its owner; the parameterless
    ''' constructor replaces it with a new instance, while the string constructor keeps this one.
    ''' </summary>
    Private service As New LabelOptionsService(Me)

    ''' <summary>
    ''' Set to 0 by ProcessWithWaitingForm and then handed to service.UpdateDB; btnUpdate_Click
    ''' reads it after the waiting dialog closes to show the updated and failed counts.
    ''' </summary>
    Private m_UpdateDataCount As Int64 = 0

    ''' <summary>
    ''' True only while CheckGroup runs inside btnUpdate_Click; it is reset to False whether
    ''' CheckGroup passes or fails.
    ''' </summary>
    Private m_UpdateMode As Boolean = False

    ''' <summary>
    ''' Set by any of the pre-update existence checks in btnUpdate_Click; when set, the user gets
    ''' one OK/Cancel warning before the confirmation.
    ''' </summary>
    Private m_ErrorCheck As Boolean = False
    ''' <summary>
    ''' Collects warning text for the error log; only the yubin-type checks add text, so the
    ''' print-key checks can raise the flag with this still empty.
    ''' </summary>
    Private m_ErrorMsg As New StringBuilder

#End Region

#Region "プロパティ"

#End Region

#Region "コンストラクタ"

    ''' <summary>コンストラクタ</summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        Me.InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        If Not SystemContext.Initialize Then
            ' When system initialization fails the constructor stops here, so the start mode and
            ' the service replacement below are skipped.
            Exit Sub
        End If

        '開始モードを設定
        Me.m_startMode = 0
        Me.service = New LabelOptionsService(Me)

    End Sub

    ''' <summary>コンストラクタ</summary>
    Public Sub New(ByVal argStartMode As String)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        Me.InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        If Not SystemContext.Initialize Then
            ' When initialization succeeds, argStartMode is converted to Integer next, so a
            ' non-numeric string throws an InvalidCastException.
            Exit Sub
        End If

        '開始モードを設定
        Me.m_startMode = CType(argStartMode, Integer)
    End Sub

#End Region

#Region "初期化処理"

    ''' <summary>
    ''' Registers the editable controls with the base class's m_Controls collection in the order
    ''' listed, pairing each checkbox with the value controls it governs.
    ''' </summary>
    Protected Overrides Sub Initialize()
        MyBase.Initialize()

        m_Controls.Add(cmbYubinSbt)
        m_Controls.Add(cmbMotoChakuSbt)
        m_Controls.Add(cmbKakitomeSec)
        m_Controls.Add(cmbHoreiSbt)
        m_Controls.Add(cmbPrintNo)
        m_Controls.Add(chkHassoYoteiYMD)
        m_Controls.Add(txtHassoYoteiYMD)
        m_Controls.Add(chkSyukkaKigenYMD)
        m_Controls.Add(txtSyukkaKigenYMD)
        m_Controls.Add(chkTochakuKigenYMD)
        m_Controls.Add(txtTochakuKigenYMD)
        m_Controls.Add(chkSizeKbn)
        m_Controls.Add(cmbSizeKbn)
        m_Controls.Add(chkThickness)
        m_Controls.Add(cmbThickness)
        m_Controls.Add(chkJuryo)
        m_Controls.Add(txtJuryo)
        m_Controls.Add(chkHaitatsuShiteiYMD1)
        m_Controls.Add(txtHaitatsuShiteiYMD1)
        m_Controls.Add(cmbHaitatsuShiteiZonKbn1)
        m_Controls.Add(chkHaitatsuShiteiYMD2)
        m_Controls.Add(txtHaitatsuShiteiYMD2)
        m_Controls.Add(cmbHaitatsuShiteiZonKbn2)

    End Sub

    ''' <summary>
    ''' The print-number list starts with a blank entry whose value is Nothing, followed by one
    ''' entry per master row, using comprint_no as the value and report_type_nm as the text.
    ''' </summary>
    Protected Overrides Sub InitializeForm()
        MyBase.InitializeForm()

        lblMemberID.Text = "会員ID：" & SystemContext.ComMemberID
        ' With no group, the group label is blanked and the user label moves into its position, so
        ' no gap is left.
        If String.IsNullOrEmpty(SystemContext.LoginGroupID.Trim) Then
            lblGroup.Text = ""
            lblUserNM.Location = New Point(lblGroup.Location.X, lblGroup.Location.Y)
        Else
            lblGroup.Text = "グループ：" & SystemContext.LoginGroupNM
        End If
        lblUserNM.Text = "ユーザー：" & SystemContext.LoginUserNM

        Dim ddItems As DropDownItems
        ddItems = New DropDownItems()
        ddItems.Add(Nothing, String.Empty)
        Dim dt As DataTable = T070PrtLblCnfMst.SelectPrintNoDropDownItems()
        For Each row As DataRow In dt.Rows
            Dim value As String = row("comprint_no").ToString
            Dim text As String = row("report_type_nm").ToString
            ddItems.Add(value, text)
        Next
        cmbPrintNo.SetItems(ddItems)
        dt.Dispose()

        ' The four type combos are filled before any change handler is attached, so filling them
        ' fires none of this form's handlers.
        cmbYubinSbt.SetItems(False)
        cmbMotoChakuSbt.SetItems(False)
        cmbKakitomeSec.SetItems(False)
        cmbHoreiSbt.SetItems(False)
        ' These three handlers are called once by hand so the dependent controls match the initial
        ' selections.
        Me.YubinChanged(Nothing, Nothing)
        Me.SecurityCheckChanged(Nothing, Nothing)
        Me.SetPrintNoControl(Nothing, Nothing)
        ' cmbYubinSbt and cmbKakitomeSec get SetPrintNoControl here and another handler further
        ' down; a multicast event calls its handlers in the order they were added, so
        ' SetPrintNoControl runs first.
        AddHandler cmbYubinSbt.SelectedIndexChanged, AddressOf Me.SetPrintNoControl
        AddHandler cmbMotoChakuSbt.SelectedIndexChanged, AddressOf Me.SetPrintNoControl
        AddHandler cmbKakitomeSec.SelectedIndexChanged, AddressOf Me.SetPrintNoControl
        AddHandler cmbHoreiSbt.SelectedIndexChanged, AddressOf Me.SetPrintNoControl

        'サイズ区分の表示はスコープに関わらず一緒のため、何れかに渡す
        Call setSize()

        '厚さの表示はスコープに関わらず一緒のため、何れかに渡す
        cmbThickness.SetItems(True)

        '配達指定帯区分開始
        cmbHaitatsuShiteiZonKbn1.SetItems_SysCodSort(True, String.Empty)
        ' Both delivery-zone combos are filled with a leading blank item, which is why
        ' btnUpdate_Click treats SelectedIndex < 1 as "no zone chosen".
        cmbHaitatsuShiteiZonKbn2.SetItems(True)

        ' Each label, text box, button and combo starts enabled only when its governing checkbox
        ' is checked.
        pnlPrintNo.Enabled = chkPrintNo.Checked
        pnlEtc.Enabled = chkEtc.Checked
        lblHassoYoteiYMD.Enabled = chkHassoYoteiYMD.Checked
        txtHassoYoteiYMD.Enabled = chkHassoYoteiYMD.Checked
        btnHassoYoteiYMD.Enabled = chkHassoYoteiYMD.Checked
        lblSyukkaKigenYMD.Enabled = chkSyukkaKigenYMD.Checked
        txtSyukkaKigenYMD.Enabled = chkSyukkaKigenYMD.Checked
        btnSyukkaKigenYMD.Enabled = chkSyukkaKigenYMD.Checked
        lblTochakuKigenYMD.Enabled = chkTochakuKigenYMD.Checked
        txtTochakuKigenYMD.Enabled = chkTochakuKigenYMD.Checked
        btnTochakuKigenYMD.Enabled = chkTochakuKigenYMD.Checked
        lblSizeKbn.Enabled = chkSizeKbn.Checked
        cmbSizeKbn.Enabled = chkSizeKbn.Checked
        lblThickness.Enabled = chkThickness.Checked
        cmbThickness.Enabled = chkThickness.Checked
        lblJuryo.Enabled = chkJuryo.Checked
        lblJuryoTani.Enabled = chkJuryo.Checked
        txtJuryo.Enabled = chkJuryo.Checked
        lblHaitatsuShiteiYMD1.Enabled = chkHaitatsuShiteiYMD1.Checked
        txtHaitatsuShiteiYMD1.Enabled = chkHaitatsuShiteiYMD1.Checked
        btnHaitatsuShiteiYMD1.Enabled = chkHaitatsuShiteiYMD1.Checked
        cmbHaitatsuShiteiZonKbn1.Enabled = chkHaitatsuShiteiYMD1.Checked
        lblHaitatsuShiteiYMD2.Enabled = chkHaitatsuShiteiYMD2.Checked
        txtHaitatsuShiteiYMD2.Enabled = chkHaitatsuShiteiYMD2.Checked
        btnHaitatsuShiteiYMD2.Enabled = chkHaitatsuShiteiYMD2.Checked
        cmbHaitatsuShiteiZonKbn2.Enabled = chkHaitatsuShiteiYMD2.Checked

        AddHandler cmbYubinSbt.SelectedIndexChanged, AddressOf YubinChanged
        AddHandler cmbMotoChakuSbt.SelectedIndexChanged, AddressOf MotoChakuChanged
        AddHandler cmbKakitomeSec.SelectedIndexChanged, AddressOf SecurityCheckChanged
        AddHandler cmbPrintNo.SelectedIndexChanged, AddressOf PrintNoChanged

        ' Both address-search engines must start; a -1 result from either one throws, so the form
        ' does not finish initializing.
        If SearchJisBridge.ShrJIS_InitZip = -1 Then
            Throw New ApplicationException("住所検索エンジン起動エラー")
        End If
        If SearchJisBridge.ShrJIS_InitJis = -1 Then
            Throw New ApplicationException("住所検索エンジン起動エラー")
        End If
    End Sub

#End Region

#Region "コントロールイベント"

#End Region

    ''' <summary>
    ''' One handler serves all five date buttons; the button's Id selects the matching date box, and
    ''' an unknown Id leaves txtbox as Nothing so nothing happens.
    ''' </summary>
    Private Sub btnYMD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHaitatsuShiteiYMD2.Click, btnHaitatsuShiteiYMD1.Click, btnTochakuKigenYMD.Click, btnSyukkaKigenYMD.Click, btnHassoYoteiYMD.Click
        Dim btn As IControlEx = CType(sender, FunctionButton)
        Dim txtbox As EditDate = Nothing
        Select Case btn.Id
            Case "btnHassoYoteiYMD"
                txtbox = Me.txtHassoYoteiYMD
            Case "btnSyukkaKigenYMD"
                txtbox = Me.txtSyukkaKigenYMD
            Case "btnTochakuKigenYMD"
                txtbox = Me.txtTochakuKigenYMD
            Case "btnHaitatsuShiteiYMD1"
                txtbox = Me.txtHaitatsuShiteiYMD1
            Case "btnHaitatsuShiteiYMD2"
                txtbox = Me.txtHaitatsuShiteiYMD2
        End Select
        If txtbox Is Nothing = False Then
            SearchDate(txtbox)
        End If
    End Sub

    ''' <summary>
    ''' Opens the date picker as a modal dialog and writes the chosen date only on OK; the Using
    ''' block disposes the dialog either way.
    ''' </summary>
    Private Sub SearchDate(ByVal argControl As EditDate)
        Using dateForm As New SubDateForm
            If dateForm.ShowDialog() = DialogResult.OK Then
                argControl.Text = dateForm.SelectDate.ToString("yyyy/MM/dd")
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Rebuilds the size combo from service.SetSizeKbn while keeping the user's choice when it is
    ''' still offered.
    ''' </summary>
    Public Sub setSize()
        Dim sizeValue As String = String.Empty
        Dim row As DataRow
        ' The current selection is read before the DataSource is replaced, because rebinding
        ' resets the selection.
        If cmbSizeKbn.SelectedValue IsNot Nothing Then
            sizeValue = cmbSizeKbn.SelectedValue.ToString
        End If
        cmbSizeKbn.ValueMember = "VALUE"
        cmbSizeKbn.DisplayMember = "TEXT"
        Dim dt As DataTable = service.SetSizeKbn
        row = dt.NewRow()
        row("VALUE") = String.Empty
        row("TEXT") = String.Empty
        ' A blank row at index 0 lets the size be left unset.
        dt.Rows.InsertAt(row, 0)
        cmbSizeKbn.DataSource = dt
        ' The trimmed old value is compared with every row; for example, an old value "2" is
        ' selected again only if the new table still has a row whose trimmed VALUE is "2", and
        ' otherwise the combo keeps whatever the new binding selected.
        Dim matchFlg As Boolean = False
        For Each row In dt.Rows
            If Core.ReplaceNullValueAsString(row("VALUE"), String.Empty).Trim() = sizeValue.Trim() Then
                matchFlg = True
            End If
        Next
        If matchFlg Then
            cmbSizeKbn.SelectedValue = sizeValue
        End If
    End Sub

    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        Me.m_UpdateMode = True
        Me.m_ErrorMsg = New StringBuilder
        Me.m_ErrorCheck = False
        ' CheckGroup decides whether the update may start at all; on failure the click ends with
        ' no message from this method.
        If Not Me.CheckGroup() Then
            Me.m_UpdateMode = False
            Exit Sub
        End If
        Me.m_UpdateMode = False
        ' m_YuPacketFlg works as two bits: 1 means no standard row matches zone type "0", and 2
        ' means none matches type "6".
        service.m_YuPacketFlg = 0
        If chkPrintNo.Checked Then
            Dim argRow As DataRow = Nothing
            Dim argfrmTable As New DataTable
            Dim argfrmKey As String = String.Empty
            Dim printNo As T070DpcPlnTrxHer.T070DpcPlnTrxData = service.GetDataForPrintNo()
            ' The header built from the chosen print number is tried with delivery-time types "0"
            ' and "6" in turn; for example, if only the "6" lookup fails, the flag becomes 2 and
            ' the records checked are yubin type 9 with a delivery-time type other than "0".
            If printNo.Head.yubin_sbt = "9" Then
                Dim whereSql As StringBuilder = New StringBuilder
                Dim execFlg As Boolean = False
                whereSql.AppendLine(" 1=1 ")
                '一括更新対象の項目郵便種別「９：郵便パケット」 のとき以下条件を満たさないレコードがあればエラー
                '・履歴全体
                '　 →郵便種別：９以外。　もしくは郵便種別： ９ かつ　配達指定帯区分：０ 　（データは存在する必要がない）
                '・ヘッダー
                '　 →郵便種別：９以外。　もしくは郵便種別： ９ かつ　配達指定帯区分：０
                printNo.Head.haitatsushitei_sbt = "0"
                If Not BizCommon.GetDaibikiKbnStandard(printNo, argRow, argfrmTable, argfrmKey, BizCommon.GETKIND.CHECK) Then
                    service.m_YuPacketFlg += 1
                End If
                '・ヘッダー
                '　 →郵便種別：９　かつ　配達指定帯区分：６　（データは存在する必要がある、またはnot existsではない）
                printNo.Head.haitatsushitei_sbt = "6"
                If Not BizCommon.GetDaibikiKbnStandard(printNo, argRow, argfrmTable, argfrmKey, BizCommon.GETKIND.CHECK) Then
                    service.m_YuPacketFlg += 2
                End If
                ' Flag 0 runs no extra check, flags 1 and 2 build a clause for
                ' service.CheckExists, and flag 3, where both lookups failed, stops the update
                ' with an error.
                Select Case service.m_YuPacketFlg
                    Case 1
                        whereSql.AppendLine(" and yubin_sbt <> '9' or (yubin_sbt = '9' and haitatsushitei_sbt = '0')  ")
                        execFlg = True
                    Case 2
                        whereSql.AppendLine(" and yubin_sbt = '9' and haitatsushitei_sbt <> '0' ")
                        execFlg = True
                    Case 3
                        MessageBox.Show(MessageManger.GetMessage("E0742019048"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                End Select

                '上記の条件を満たさないレコードをチェック
                If execFlg = True Then
                    ' A match here does not stop the update; it adds warning text and sets the
                    ' flag for the later OK/Cancel prompt.
                    If service.CheckExists(whereSql.ToString) Then
                        ' 利用できない商品を更新しようとしています。[１０８７２２]
                        m_ErrorMsg.AppendLine("利用できない商品を更新しようとしています。" & vbCrLf)
                        m_ErrorCheck = True
                    End If
                End If
            ElseIf (printNo.Head.yubin_sbt = "7") Or (printNo.Head.yubin_sbt = "8") Then
                '郵便種別が７：e発送　もしくは　8：e発送ラベルだった場合
                '　 →配達指定帯区分　：　1：帯なし、　一択にしておく
                printNo.Head.haitatsu_zon_shiteiyubin_sbt = "1"
                '　 →配達指定時　：　3：時指定なし　で一択
                printNo.Head.haitatsushitei_sbt = "3"
                ' For types 7 and 8 the zone and time types are fixed to "1" and "3" before the
                ' lookup, and a missing standard row ends the click.
                If Not BizCommon.GetDaibikiKbnStandard(printNo, argRow, argfrmTable, argfrmKey, BizCommon.GETKIND.CHECK) Then
                    '該当するデータがなかったらエラー
                    MessageBox.Show(MessageManger.GetMessage("E0742019048"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

            ElseIf printNo.Head.yubin_sbt = "6" Then
                '郵便種別が６：国際郵便の場合
                '全て変更可能のため、条件なし
            Else
                ' Any yubin type other than 6, 7, 8 and 9 must match a standard row as it stands,
                ' or the click ends.
                If Not BizCommon.GetDaibikiKbnStandard(printNo, argRow, argfrmTable, argfrmKey, BizCommon.GETKIND.CHECK) Then
                    '該当するデータがなかったらエラー
                    MessageBox.Show(MessageManger.GetMessage("E0742019048"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If
        End If

        '更新の条件
        '・ヘッダーの郵便種別が、変更可能な郵便種別（表T102参照）であるもの
        ' ※全てもしくは、選択した項目が各郵便種別にて変更可であれば本項目は不要
        '・ヘッダーの帳票キーが、一括更新の郵便種別 （「７：e発送」、「８：e発送ラベル」）のとき（郵便種別＝7,8）以下の条件を満たさないレコードを対象にする
        '及び、配達指定帯区分＝「1」
        'グリッド再検索のWhere句（履歴単位での検索条件に本来該当するレコード）から外した郵便種別に該当するレコードがあればエラー
        If Not chkPrintNo.Checked Then
            ' Each checked item adds its own AND condition on yubin_sbt, and execFlg records
            ' whether any item did; for example, checking both thickness and weight adds "<> '9'"
            ' and "not in ('1',...,'9')".
            Dim whereSql As StringBuilder = New StringBuilder
            Dim execFlg As Boolean = False
            whereSql.AppendLine(" 1=1 ")
            '配達予定日：郵便種別「0:証書」を含まない。
            If chkHassoYoteiYMD.Checked Then
                whereSql.AppendLine(" and not yubin_sbt in ('0','1','2','3','5','6','7','8','9') ")
                execFlg = True
            End If
            '出荷期限日：郵便種別「0:証書」でない。
            '到着期限日：郵便種別「0:証書」でない。
            'サイズ：郵便種別「0:証書」でない。
            '配達指定帯：郵便種別「0:証書」でない。
            If chkSyukkaKigenYMD.Checked Or chkTochakuKigenYMD.Checked Or chkSizeKbn.Checked Or chkHaitatsuShiteiYMD1.Checked Then
                whereSql.AppendLine(" and yubin_sbt <> '0' ")
                execFlg = True
            End If
            '厚さ：郵便種別「9:郵便パケット」でない。
            If chkThickness.Checked Then
                whereSql.AppendLine(" and yubin_sbt <> '9' ")
                execFlg = True
            End If
            '重量：郵便種別「9:郵便パケット」を含まない。
            If chkJuryo.Checked Then
                whereSql.AppendLine(" and not yubin_sbt in ('1','2','3','5','6','7','8','9') ")
                execFlg = True
            End If
            'その他：郵便種別「7:e発送」「8：e発送ラベル」の両方を同時に含まない。
            If chkHaitatsuShiteiYMD2.Checked Then
                whereSql.AppendLine(" and not yubin_sbt in ('7','8') ")
                execFlg = True
            End If
            ' If no item is checked, the clause stays "1=1" and is not sent.
            If execFlg = True Then
                'グリッド再検索のWhere句（履歴単位での検索条件に本来該当するレコード）から外した郵便種別に該当するレコードがあればエラー
                If service.CheckExists(whereSql.ToString) Then
                    ' 更新する項目に関連しない郵便種別のデータが存在します。　　[１０８７２２]
                    m_ErrorMsg.AppendLine("更新する項目に関連しない郵便種別のデータが存在します。" & vbCrLf)
                    m_ErrorCheck = True
                End If
            End If
        End If

        '【◆更新の条件】
        '(1)帳票キー編集選択時 
        If service.m_PrtLblCnfMstData Is Nothing Then
            ' Loads the print-key master once with an empty data object and an empty key; later
            ' clicks reuse the loaded table.
            service.m_PrtLblCnfMstData = T070PrtLblCnfMst.GetPrintNoData(New T070DpcPlnTrxHer.T070DpcPlnTrxData, String.Empty)
        End If

        Dim convenienceRows As DataRow()
        Dim value As String = String.Empty
        Dim pre As String = String.Empty
        Dim sql As StringBuilder
        Dim preRow As DataRow
        ' The next three blocks share one pattern: gather the comprint_no values of master rows
        ' flagged '1', and raise the warning flag if any record's print_no is non-empty and among
        ' them.
        convenienceRows = service.m_PrtLblCnfMstData.Select("convenience_uketori_kbn = '1'")
        If convenienceRows.Length > 0 Then
            '①検索対象の帳票キーがコンビニ受取情報の対象であるもの。
            value = String.Empty
            pre = String.Empty
            For Each preRow In convenienceRows
                ' Values are quoted and any single quote is doubled, with commas between them; for
                ' example, rows A1 and B'2 give 'A1','B''2'.
                value = value + pre + "'" + Core.ReplaceNullValueAsString(preRow("comprint_no"), String.Empty).Replace("'", "''") + "'"
                pre = ","
            Next
            sql = New StringBuilder
            sql.AppendLine(" not (print_no is null or (print_no is not null and (print_no = '' or print_no not in( ")
            sql.AppendLine(value)
            sql.AppendLine("))))")
            ' Only m_ErrorCheck is set here, so the logged text does not mention this cause.
            If service.CheckExists(sql.ToString) Then
                m_ErrorCheck = True
            End If
        End If
        '②検索対象の帳票キーが一体受付（一体ピッキングID付き）「1：一体ピッキングID付き」の対象であるもの
        '対象の帳票キーが全て「1：一体ピッキングID付き」という訳ではない
        Dim ittaiRows As DataRow()

        '一体ピッキングID
        ittaiRows = service.m_PrtLblCnfMstData.Select("ittai_picking_kbn = '1'")
        ' Same test as the convenience block, using rows whose ittai_picking_kbn is '1'.
        If ittaiRows.Length > 0 Then
            pre = String.Empty
            value = String.Empty
            For Each preRow In ittaiRows
                value = value + pre + "'" + Core.ReplaceNullValueAsString(preRow("comprint_no"), String.Empty).Replace("'", "''") + "'"
                pre = ","
            Next
            sql = New StringBuilder
            sql.AppendLine(" not (print_no is null or (print_no is not null and (print_no = '' or print_no not in( ")
            sql.AppendLine(value)
            sql.AppendLine("))))")
            If service.CheckExists(sql.ToString) Then
                m_ErrorCheck = True
            End If
        End If

        '一体ID付き
        ittaiRows = service.m_PrtLblCnfMstData.Select("ittai_paid_kbn = '1'")
        ' Same test again, using rows whose ittai_paid_kbn is '1'.
        If ittaiRows.Length > 0 Then
            pre = String.Empty
            value = String.Empty
            For Each preRow In ittaiRows
                value = value + pre + "'" + Core.ReplaceNullValueAsString(preRow("comprint_no"), String.Empty).Replace("'", "''") + "'"
                pre = ","
            Next
            sql = New StringBuilder
            sql.AppendLine(" not (print_no is null or (print_no is not null and (print_no = '' or print_no not in( ")
            sql.AppendLine(value)
            sql.AppendLine("))))")
            If service.CheckExists(sql.ToString) Then
                m_ErrorCheck = True
            End If
        End If

        Dim selectKey As New StringBuilder
        ' Reads the master row of the print number now selected; a selection of Nothing becomes an
        ' empty, trimmed key.
        Dim dt As DataTable = service.GetPrtLblCnfMst(Core.ReplaceNullValueAsString(cmbPrintNo.SelectedValue, String.Empty).Trim)
        If dt.Rows.Count > 0 Then
            ' When the key is not SHITENRENKEI and its direct-entry flag is "0", records with
            ' cvs_hanbetsu_cd '6' raise the warning.
            If cmbPrintNo.SelectedValue <> "SHITENRENKEI" Then
                '支店入力 0:直接入力 ならば
                If Core.ReplaceNullValueAsString(dt.Rows(0)("shiteibasyo_direct_kbn"), String.Empty).Equals("0") Then
                    selectKey.AppendLine(" cvs_hanbetsu_cd = '6' ")
                    If service.CheckExists(selectKey.ToString()) Then
                        m_ErrorCheck = True
                    End If
                End If
            End If
        End If

        ' The collected text is logged before the prompt, so it is recorded even when the user
        ' cancels.
        If m_ErrorCheck Then
            '警告メッセージ
            WriteErrLog.WriteErrLog(New System.Exception(m_ErrorMsg.ToString()), False)
            If MessageBox.Show(MessageManger.GetMessage("I0742010029", "一括変更できない"), "警告", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel Then
                m_ErrorCheck = False
                Return
            End If
        End If
        ' The flag is cleared on every path past the warning, and renewed with m_ErrorMsg when a
        ' click starts, so a click that CheckGroup stops leaves no stale flag for the next one.
        m_ErrorCheck = False
        ' The confirmation is asked on every path, whether or not a warning was shown first.
        If MessageBox.Show(MessageManger.GetMessage("I0742010031"), "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
            Return
        End If

        '配達指定日が空の場合、更新してよいかどうかの警告を出す
        Dim message As String = String.Empty
        ' editBld stays False unless the user answers Yes to the missing-date prompt below;
        ' answering No does not stop the update.
        Dim editBld As Boolean = False
        If chkHaitatsuShiteiYMD1.Checked Then
            ' Slashes are removed before the empty test, so a date box holding only its separators
            ' counts as empty.
            If txtHaitatsuShiteiYMD1.Text.Trim.Replace("/", String.Empty).Equals(String.Empty) Then
                message += "配達希望日"
            End If
            ' An index of 0 is the blank item and -1 is no selection; for example, with both the
            ' date and the zone unset, the message becomes "配達希望日、配達時間帯".
            If cmbHaitatsuShiteiZonKbn1.SelectedIndex < 1 Then
                If Not message.Equals(String.Empty) Then
                    message += "、"
                End If
                message += "配達時間帯"
            End If
            If Not message.Equals(String.Empty) Then
                If MessageBox.Show(MessageManger.GetMessage("I0742010032", "ゆうパック 配達希望日時", message), "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    editBld = True
                End If
            End If
        End If

        ' Passes the answer to the service before the update starts.
        service.SetFormParam(editBld)

        ' Closes the shared data-access instance before the waiting dialog opens.
        Byd.Connection.DataAccess.GetInstance.Close()

        Dim form As WaitingForm
        ' The WaitingForm gets this form as its owner; ProcessWithWaitingForm below is this form's
        ' override that runs the update.
        form = New WaitingForm(Me)
        Dim dr As DialogResult
        dr = form.ShowDialog
        If dr = Windows.Forms.DialogResult.OK Then
            ' Failures are the rows found minus the rows updated; for example, 120 selected rows
            ' with 115 updated gives 5.
            Dim foundDataCount As Int64 = service.m_SelectData.Rows.Count
            Dim faultCount As Int64 = foundDataCount - m_UpdateDataCount
            MessageBox.Show(MessageManger.GetMessage("I0742010030", m_UpdateDataCount.ToString, foundDataCount.ToString, faultCount.ToString), "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
        Else
            'キャンセル時
            MessageBox.Show(MessageManger.GetMessage("E0742019013"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The update count is reset to 0 before each run, and the Boolean from service.UpdateDB is
    ''' returned as this method's result.
    ''' </summary>
    Public Overrides Function ProcessWithWaitingForm(ByVal argWaitingForm As WaitingForm) As Boolean
        ' The cancel button is disabled, so the batch update cannot be stopped from the waiting
        ' dialog once it has begun.
        argWaitingForm.SetCancelButtonEnabled(False)

        '処理中画面表示
        argWaitingForm.SetMessage("一括変更処理中．．．")

        m_UpdateDataCount = 0
        Return service.UpdateDB(m_UpdateDataCount, argWaitingForm)
    End Function

    ''' <summary>
    ''' Runs whenever any of the four type combos changes: the service updates the print-number
    ''' combo for the current type data, and then the size list is rebuilt so it fits the new state.
    ''' </summary>
    Public Sub SetPrintNoControl(ByVal sender As Object, ByVal e As System.EventArgs)
        service.SetPrintNoControl(service.GetDataForPrintNo(), cmbPrintNo)
        Call setSize()

    End Sub

    ''' <summary>
    ''' On a yubin-type change this runs after SetPrintNoControl, because it was attached to the
    ''' event later.
    ''' </summary>
    Private Sub YubinChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        service.YubinCheck()
    End Sub
#Region "その他"

#End Region

End Class
