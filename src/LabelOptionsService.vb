' Backs a dialog that changes several fields at once on the rows a calling screen picked, then
' recomputes the charge amounts for each changed row. The constructor finds those rows through
' T070WrkTblFwdDat entries for PrgId and this machine and loads them into m_SelectData. The public
' *Check methods and SetEtcEnabled keep the dialog's combo boxes and check boxes consistent with
' the chosen yubin_sbt. UpdateDB reads only the Param snapshot that SetFormParam takes, so
' SetFormParam must run before it. UpdateDB filters m_SelectData in memory, records the matching
' kanri_no values in the work table, and updates the three T070DpcPlnTrxHer_ aliases through
' SetWhere and UpdateTable; UpdateUnchin then runs each changed row through CreateUnchinParameter
' and Utility.UnchinCalculator and writes the amounts to table 3.
Imports System.Globalization
Imports System.Text
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Public Class LabelOptionsService

#Region "private 変数"
    ''' <summary>
    ''' 画面のクラス
    ''' </summary>
    ''' <remarks></remarks>
    Private m_form As DeliveryOptionsForm

    ''' <summary>
    ''' 自画面のプログラムID
    ''' </summary>
    ''' <remarks></remarks>
    Const PrgId As String = "420107H02P01V02"

    ''' <summary>
    ''' 取得したデータテーブル
    ''' </summary>
    ''' <remarks></remarks>
    Public m_SelectData As DataTable = Nothing

    ''' <summary>
    ''' 差出人名称の取得取得
    ''' </summary>
    ''' <remarks></remarks>
    Private m_OfficeData As DataTable = Nothing
    ''' <summary>
    ''' Together with m_lin_shop_cd, holds the pair of codes that m_OfficeData was last loaded for.
    ''' GetT021OfficeData compares both codes before it reuses the table. Both start empty and are
    ''' replaced only after a new read.
    ''' </summary>
    Private m_lin_shop_cop_cd As String = String.Empty
    Private m_lin_shop_cd As String = String.Empty

    ''' <summary>
    ''' 保持可否
    ''' </summary>
    ''' <remarks></remarks>
    Private m_hoji As Boolean = False

    ''' <summary>
    ''' 起動モード
    ''' </summary>
    ''' <remarks></remarks>
    Private m_startMode As Integer = 0

    ''' <summary>
    ''' ゆうパケット判定
    ''' 2015.03.24 ゆうパケット対応
    ''' </summary>
    ''' <remarks></remarks>
    Public m_YuPacketFlg As Integer = 0

    ''' <summary>
    ''' 送り状情報
    ''' </summary>
    Public m_PrtLblCnfMstData As DataTable = Nothing


#End Region

#Region "変数"
    ''' <summary>
    ''' 選択行の値を表す構造体
    ''' </summary>
    ''' <remarks></remarks>
    Private Param As FormParam
#End Region

    ''' <summary>
    ''' 選択行のデータを１行セット
    ''' </summary>
    ''' <remarks></remarks>
    Private Structure FormParam
        ''' <summary>
        ''' chkPrintNo and chkEtc choose UpdateDB's mode. With chkPrintNo on, the header values and
        ''' the optional fields go out in one combined pass. With only chkEtc on, each optional
        ''' field is applied in a pass of its own.
        ''' </summary>
        Dim chkPrintNo As chkbox
        Dim chkEtc As chkbox
        Dim cmbYubinSbt As cmbbox
        Dim cmbMotoChakuSbt As cmbbox
        Dim cmbKakitomeSec As cmbbox
        Dim cmbHoreiSbt As cmbbox
        Dim cmbPrintNo As cmbbox
        Dim chkHassoYoteiYMD As chkbox
        ''' <summary>
        ''' Both Text and Value are kept because UpdateDB reads them differently. It writes stored
        ''' dates from Value with slashes removed, and it builds the where-clause bounds from Text
        ''' with slashes removed.
        ''' </summary>
        Dim txtHassoYoteiYMD As TextBoxState
        Dim chkSyukkaKigenYMD As chkbox
        Dim txtSyukkaKigenYMD As TextBoxState
        Dim chkTochakuKigenYMD As chkbox
        Dim txtTochakuKigenYMD As TextBoxState
        Dim chkSizeKbn As chkbox
        Dim cmbSizeKbn As cmbbox
        Dim chkThickness As chkbox
        Dim cmbThickness As cmbbox
        Dim chkJuryo As chkbox
        ''' <summary>
        ''' UpdateDB strips commas from Value before parsing it as a Decimal, so "1,200" is stored
        ''' as 1200. A blank box is written as DBNull.
        ''' </summary>
        Dim txtJuryo As TextBoxState
        Dim chkHaitatsuShiteiYMD1 As chkbox
        Dim txtHaitatsuShiteiYMD1 As TextBoxState
        ''' <summary>
        ''' UpdateDB counts a zone as chosen only when SelectedIndex is greater than 0, so index 0
        ''' is handled the same as no selection.
        ''' </summary>
        Dim cmbHaitatsuShiteiZonKbn1 As cmbbox
        Dim chkHaitatsuShiteiYMD2 As chkbox
        Dim txtHaitatsuShiteiYMD2 As TextBoxState
        Dim cmbHaitatsuShiteiZonKbn2 As cmbbox
    End Structure
    ''' <summary>
    ''' Only the Checked state is copied, not Enabled. UpdateDB acts on each box as it stood when
    ''' SetFormParam ran, even if the box is disabled.
    ''' </summary>
    Private Structure chkbox
        Dim Checked As Boolean
    End Structure
    Private Structure TextBoxState
        Dim Text As String
        Dim Value As Object
    End Structure
    ''' <summary>
    ''' Both members are kept. UpdateDB reads SelectedValue for codes, and it reads SelectedIndex
    ''' for the zone combos and for the date-2 zone test in the non-manual branch.
    ''' </summary>
    Private Structure cmbbox
        Dim SelectedValue As Object
        Dim SelectedIndex As Integer
    End Structure

#Region "初期処理"
    ''' <summary>
    ''' 画面の一括変更対象データの取得要求
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal argForm As DeliveryOptionsForm)
        ' Every screen-control method and SetFormParam use m_form. m_SelectData is loaded only
        ' here, so it is the fixed in-memory set that CheckExists, CheckYubinSbt and UpdateDB
        ' filter for the life of this object.
        m_form = argForm  '画面クラスのメンバに格納
        '初期表示のデータをセット
        m_SelectData = GetSelectT070DpcPlnTrxHerData()
    End Sub
    ''' <summary>
    ''' 選択部のデータ保持
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetFormParam(ByVal hoji As Boolean)

        ' Copies every control UpdateDB reads into Param. UpdateDB never reads m_form, so any
        ' dialog edits made after this call are ignored until SetFormParam is called again.
        Param.chkPrintNo.Checked = m_form.chkPrintNo.Checked
        Param.chkEtc.Checked = m_form.chkEtc.Checked
        Param.cmbYubinSbt.SelectedIndex = m_form.cmbYubinSbt.SelectedIndex
        Param.cmbYubinSbt.SelectedValue = m_form.cmbYubinSbt.SelectedValue
        Param.cmbMotoChakuSbt.SelectedIndex = m_form.cmbMotoChakuSbt.SelectedIndex
        Param.cmbMotoChakuSbt.SelectedValue = m_form.cmbMotoChakuSbt.SelectedValue
        Param.cmbKakitomeSec.SelectedIndex = m_form.cmbKakitomeSec.SelectedIndex
        Param.cmbKakitomeSec.SelectedValue = m_form.cmbKakitomeSec.SelectedValue
        Param.cmbHoreiSbt.SelectedIndex = m_form.cmbHoreiSbt.SelectedIndex
        Param.cmbHoreiSbt.SelectedValue = m_form.cmbHoreiSbt.SelectedValue
        Param.cmbPrintNo.SelectedIndex = m_form.cmbPrintNo.SelectedIndex
        Param.cmbPrintNo.SelectedValue = m_form.cmbPrintNo.SelectedValue
        Param.chkHassoYoteiYMD.Checked = m_form.chkHassoYoteiYMD.Checked
        Param.txtHassoYoteiYMD.Text = m_form.txtHassoYoteiYMD.Text
        Param.txtHassoYoteiYMD.Value = Me.m_form.txtHassoYoteiYMD.Value
        Param.chkSyukkaKigenYMD.Checked = m_form.chkSyukkaKigenYMD.Checked
        Param.txtSyukkaKigenYMD.Text = m_form.txtSyukkaKigenYMD.Text
        Param.txtSyukkaKigenYMD.Value = Me.m_form.txtSyukkaKigenYMD.Value
        Param.chkTochakuKigenYMD.Checked = m_form.chkTochakuKigenYMD.Checked
        Param.txtTochakuKigenYMD.Text = m_form.txtTochakuKigenYMD.Text
        Param.txtTochakuKigenYMD.Value = Me.m_form.txtTochakuKigenYMD.Value
        Param.chkSizeKbn.Checked = m_form.chkSizeKbn.Checked
        Param.cmbSizeKbn.SelectedIndex = m_form.cmbSizeKbn.SelectedIndex
        Param.cmbSizeKbn.SelectedValue = m_form.cmbSizeKbn.SelectedValue
        Param.chkThickness.Checked = m_form.chkThickness.Checked
        Param.cmbThickness.SelectedIndex = m_form.cmbThickness.SelectedIndex
        Param.cmbThickness.SelectedValue = m_form.cmbThickness.SelectedValue
        Param.chkJuryo.Checked = m_form.chkJuryo.Checked
        Param.txtJuryo.Text = m_form.txtJuryo.Text
        Param.txtJuryo.Value = Me.m_form.txtJuryo.Value
        Param.chkHaitatsuShiteiYMD1.Checked = m_form.chkHaitatsuShiteiYMD1.Checked
        Param.txtHaitatsuShiteiYMD1.Text = m_form.txtHaitatsuShiteiYMD1.Text
        Param.txtHaitatsuShiteiYMD1.Value = Me.m_form.txtHaitatsuShiteiYMD1.Value
        Param.cmbHaitatsuShiteiZonKbn1.SelectedIndex = m_form.cmbHaitatsuShiteiZonKbn1.SelectedIndex
        Param.cmbHaitatsuShiteiZonKbn1.SelectedValue = m_form.cmbHaitatsuShiteiZonKbn1.SelectedValue
        Param.chkHaitatsuShiteiYMD2.Checked = m_form.chkHaitatsuShiteiYMD2.Checked
        Param.txtHaitatsuShiteiYMD2.Text = m_form.txtHaitatsuShiteiYMD2.Text
        Param.txtHaitatsuShiteiYMD2.Value = Me.m_form.txtHaitatsuShiteiYMD2.Value
        Param.cmbHaitatsuShiteiZonKbn2.SelectedIndex = m_form.cmbHaitatsuShiteiZonKbn2.SelectedIndex
        Param.cmbHaitatsuShiteiZonKbn2.SelectedValue = m_form.cmbHaitatsuShiteiZonKbn2.SelectedValue

        m_startMode = m_form.m_startMode

        ' UpdateDB reads this flag. When it is False, a checked delivery-date-1 box with a blank
        ' date or no zone clears the stored value. When it is True, the stored value is left as it
        ' was.
        m_hoji = hoji
    End Sub


    ''' <summary>
    ''' 選択行のPK＝選択行のPKとすることで選択されているデータテーブル内のデータ全て
    ''' を取得（同じT070DpcPlnTrxHerの主キー）する
    ''' </summary>
    ''' <returns>取得された行</returns>
    ''' <remarks></remarks>
    Public Function GetSelectT070DpcPlnTrxHerData() As DataTable
        ' Reads the rows the calling screen listed in the work table. Three queries share one
        ' filter, and their results are joined into a single table keyed by primary_key.
        Dim T070DpcPlnTrxHer1 As DataTable
        Dim T070DpcPlnTrxHer2 As DataTable
        Dim T070DpcPlnTrxHer3 As DataTable

        Dim sb As New StringBuilder
        ' The fragment begins with AND and names the alias T070DpcPlnTrxHer_1. Under SQL rules it
        ' therefore only fits a query that already has a WHERE clause and that alias. It keeps
        ' rows whose kanri_no is stored as value01 under PrgId and this machine's id.
        sb.AppendLine(" AND EXISTS( ")
        sb.AppendLine(" SELECT 1 FROM T070WrkTblFwdDat ")
        sb.AppendLine(" WHERE T070WrkTblFwdDat.process_id = " & SqlHelper.GetSqlCharForString(PrgId))
        sb.AppendLine(" AND T070WrkTblFwdDat.machine_id = " & SqlHelper.GetSqlCharForString(jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.MachineId))
        sb.AppendLine(" AND T070WrkTblFwdDat.value01=" & " T070DpcPlnTrxHer_1.kanri_no ")
        sb.AppendLine(" ) ")

        ' The three reads share one DataAccess instance, and the Using block disposes it once they
        ' are done.
        Using da As DataAccess = DataAccess.GetInstance
            T070DpcPlnTrxHer1 = Entity.T070DpcPlnTrxHer.GetT070DpcPlnTrxHerData1(da, sb.ToString(), String.Empty)
            T070DpcPlnTrxHer2 = Entity.T070DpcPlnTrxHer.GetT070DpcPlnTrxHerData2(da, sb.ToString(), String.Empty)
            T070DpcPlnTrxHer3 = Entity.T070DpcPlnTrxHer.GetT070DpcPlnTrxHerData3(da, sb.ToString(), String.Empty)
        End Using

        ' Keys are set, the tables merged and updateflg added only when the first read returned
        ' rows. An empty first table is returned exactly as it came back.
        If T070DpcPlnTrxHer1.Rows.Count > 0 Then
            ' Merge matches rows on the primary key. A row from table 2 or 3 whose primary_key
            ' already exists in table 1 fills in the new columns of that row. A row whose key is
            ' absent from table 1 is added as a new row.
            T070DpcPlnTrxHer1.PrimaryKey = New DataColumn() {T070DpcPlnTrxHer1.Columns("primary_key")}
            ' Calling AcceptChanges after each step marks the rows Unchanged. As a result, the
            ' merged values do not show up as pending edits in the returned table.
            T070DpcPlnTrxHer1.AcceptChanges()
            T070DpcPlnTrxHer2.PrimaryKey = New DataColumn() {T070DpcPlnTrxHer2.Columns("primary_key")}
            T070DpcPlnTrxHer2.AcceptChanges()
            T070DpcPlnTrxHer3.PrimaryKey = New DataColumn() {T070DpcPlnTrxHer3.Columns("primary_key")}
            T070DpcPlnTrxHer3.AcceptChanges()

            T070DpcPlnTrxHer1.Merge(T070DpcPlnTrxHer2)
            T070DpcPlnTrxHer1.AcceptChanges()
            T070DpcPlnTrxHer1.Merge(T070DpcPlnTrxHer3)
            T070DpcPlnTrxHer1.AcceptChanges()

            ' updateflg starts null on every row. UpdateDB sets it to "1" on each row it changes,
            ' and the chkEtc-only path then selects rows by that flag to recompute charges.
            T070DpcPlnTrxHer1.Columns.Add("updateflg")
            T070DpcPlnTrxHer1.AcceptChanges()
        End If

        Return T070DpcPlnTrxHer1
    End Function

#End Region

#Region "画面制御"
    ''' <summary>
    ''' その他が選択された場合
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetEtcEnabled()
        ' With chkPrintNo on, enables or disables the optional-field boxes according to yubin_sbt,
        ' and unchecks every box it disables. With chkPrintNo off, every optional box is enabled.
        ' The checked branch never touches the ship-date box, so that box keeps its current state.
        With m_form
            If .chkPrintNo.Checked = True Then
                ' Only the values listed in the cases change anything. "4", an empty value, or any
                ' other value leave every box as it was.
                Dim EtcYubinSbt As String = DBHelper.GetString(.cmbYubinSbt.SelectedValue).Trim()
                Select Case EtcYubinSbt
                    Case "0"
                        ' bSizeEna starts True, so when no print number is chosen the size and
                        ' delivery-date-1 boxes stay available for type "0".
                        Dim printno As String = Core.ReplaceNullValueAsString(.cmbPrintNo.SelectedValue, String.Empty).Trim
                        Dim bSizeEna As Boolean = True

                        If printno.Equals(String.Empty) = False Then
                            Dim dtPrintNo As DataTable = Entity.T070SigStgMst.GetCodeList("68")
                            If dtPrintNo.Rows.Count > 0 Then
                                ' Only the part of print_no before the first '#' is looked up. For
                                ' example, "ABC#2" is matched as "ABC" against CONSTANT01 of code
                                ' list 68. UpdateDB uses the same test to set ypkFlg.
                                If dtPrintNo.Select("CONSTANT01 = '" & printno.Trim.Split("#"c)(0) & "'").Length > 0 Then
                                    bSizeEna = False
                                End If
                            End If
                        End If

                        .chkSyukkaKigenYMD.Enabled = True       '出荷期限日
                        .chkTochakuKigenYMD.Enabled = True       '期限内到着必着日

                        ' When the print number matches code list 68, size and delivery date 1 are
                        ' both locked off. This matches UpdateDB, which clears size_kbn and the
                        ' delivery date for such rows.
                        If bSizeEna Then
                            .chkSizeKbn.Enabled = True          'サイズ区分
                        Else
                            .chkSizeKbn.Checked = False
                            .chkSizeKbn.Enabled = False
                            ' Delivery date 1 is unchecked together with size. Its Enabled state
                            ' is set from bSizeEna a few lines below, so it ends up disabled as
                            ' well.
                            .chkHaitatsuShiteiYMD1.Checked = False
                        End If

                        ' For type "0", thickness, weight and delivery date 2 are always turned
                        ' off, while the ship-deadline and arrival-deadline boxes are always on.
                        .chkThickness.Checked = False
                        .chkThickness.Enabled = False       '厚さ区分
                        .chkJuryo.Checked = False
                        .chkJuryo.Enabled = False           '重量
                        .chkHaitatsuShiteiYMD1.Enabled = bSizeEna       '配達指定年月日１
                        .chkHaitatsuShiteiYMD2.Checked = False
                        .chkHaitatsuShiteiYMD2.Enabled = False  '配達指定年月日２
                    ' For types 1 to 3, weight is the only box left enabled, and its Checked state
                    ' is kept as it was.
                    Case "1", "2", "3"
                        '出荷期限日
                        .chkSyukkaKigenYMD.Checked = False
                        .chkSyukkaKigenYMD.Enabled = False
                        '期限内到着必着日
                        .chkTochakuKigenYMD.Checked = False
                        .chkTochakuKigenYMD.Enabled = False
                        'サイズ区分
                        .chkSizeKbn.Checked = False
                        .chkSizeKbn.Enabled = False
                        '厚さ区分
                        .chkThickness.Checked = False
                        .chkThickness.Enabled = False
                        '重量
                        .chkJuryo.Enabled = True
                        '配達指定年月日１
                        .chkHaitatsuShiteiYMD1.Checked = False
                        .chkHaitatsuShiteiYMD1.Enabled = False
                        '配達指定年月日２
                        .chkHaitatsuShiteiYMD2.Checked = False
                        .chkHaitatsuShiteiYMD2.Enabled = False
                    ' Types 5 and 6 turn every optional box off, which leaves only the ship-date
                    ' box usable.
                    Case "5", "6"
                        '出荷期限日
                        .chkSyukkaKigenYMD.Checked = False
                        .chkSyukkaKigenYMD.Enabled = False
                        '期限内到着必着日
                        .chkTochakuKigenYMD.Checked = False
                        .chkTochakuKigenYMD.Enabled = False
                        'サイズ区分
                        .chkSizeKbn.Checked = False
                        .chkSizeKbn.Enabled = False
                        '厚さ区分
                        .chkThickness.Checked = False
                        .chkThickness.Enabled = False
                        '重量
                        .chkJuryo.Checked = False
                        .chkJuryo.Enabled = False
                        '配達指定年月日１
                        .chkHaitatsuShiteiYMD1.Checked = False
                        .chkHaitatsuShiteiYMD1.Enabled = False
                        '配達指定年月日２
                        .chkHaitatsuShiteiYMD2.Checked = False
                        .chkHaitatsuShiteiYMD2.Enabled = False
                    ' Types 7 and 8 enable weight and delivery date 2. Both keep their Checked
                    ' state.
                    Case "7", "8"
                        '出荷期限日
                        .chkSyukkaKigenYMD.Checked = False
                        .chkSyukkaKigenYMD.Enabled = False
                        '期限内到着必着日
                        .chkTochakuKigenYMD.Checked = False
                        .chkTochakuKigenYMD.Enabled = False
                        'サイズ区分
                        .chkSizeKbn.Checked = False
                        .chkSizeKbn.Enabled = False
                        '厚さ区分
                        .chkThickness.Checked = False
                        .chkThickness.Enabled = False
                        '重量
                        .chkJuryo.Enabled = True
                        '配達指定年月日１
                        .chkHaitatsuShiteiYMD1.Checked = False
                        .chkHaitatsuShiteiYMD1.Enabled = False
                        '配達指定年月日２
                        .chkHaitatsuShiteiYMD2.Enabled = True
                    ' Type 9 enables thickness and weight. UpdateDB writes thickness into the same
                    ' size_kbn column that size uses.
                    Case "9"
                        '出荷期限日
                        .chkSyukkaKigenYMD.Checked = False
                        .chkSyukkaKigenYMD.Enabled = False
                        '期限内到着必着日
                        .chkTochakuKigenYMD.Checked = False
                        .chkTochakuKigenYMD.Enabled = False
                        'サイズ区分
                        .chkSizeKbn.Checked = False
                        .chkSizeKbn.Enabled = False
                        '厚さ区分
                        .chkThickness.Enabled = True
                        '重量
                        .chkJuryo.Enabled = True
                        '配達指定年月日１
                        .chkHaitatsuShiteiYMD1.Checked = False
                        .chkHaitatsuShiteiYMD1.Enabled = False
                        '配達指定年月日２
                        .chkHaitatsuShiteiYMD2.Checked = False
                        .chkHaitatsuShiteiYMD2.Enabled = False
                End Select
            Else
                '配送予定年月日
                .chkHassoYoteiYMD.Enabled = True
                '出荷期限日
                .chkSyukkaKigenYMD.Enabled = True
                '期限内到着必着日
                .chkTochakuKigenYMD.Enabled = True
                'サイズ区分
                .chkSizeKbn.Enabled = True
                '厚さ区分
                .chkThickness.Enabled = True
                '重量
                .chkJuryo.Enabled = True
                '配達指定年月日１
                .chkHaitatsuShiteiYMD1.Enabled = True
                '配達指定年月日２
                .chkHaitatsuShiteiYMD2.Enabled = True
            End If
        End With
    End Sub


    ''' <summary>
    ''' 料金種別が変更された場合
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub YubinCheck()
        ' Each combo's current value is saved before SetItems rebuilds its list, because
        ' rebuilding can drop the selection. The saved values are put back after the new lists are
        ' built.
        Dim MotochakuSelectedValue As String = String.Empty
        If Not m_form.cmbMotoChakuSbt.SelectedValue Is Nothing Then
            MotochakuSelectedValue = DBHelper.GetString(m_form.cmbMotoChakuSbt.SelectedValue).Trim
        End If
        Dim KakitomeSelectedValue As String = String.Empty
        If Not m_form.cmbKakitomeSec.SelectedValue Is Nothing Then
            KakitomeSelectedValue = DBHelper.GetString(m_form.cmbKakitomeSec.SelectedValue).Trim
        End If
        Dim HoreiSelectedValue As String = String.Empty
        If Not m_form.cmbHoreiSbt.SelectedValue Is Nothing Then
            HoreiSelectedValue = DBHelper.GetString(m_form.cmbHoreiSbt.SelectedValue).Trim
        End If

        Select Case DBHelper.GetString(m_form.cmbYubinSbt.SelectedValue).Trim()
            Case "0" '・手動
                ' The second argument to SetItems is an extra code_no condition on the item list,
                ' as its text shows. SetItems(False) alone loads the full list.
                m_form.cmbMotoChakuSbt.SetItems(False)
                m_form.cmbMotoChakuSbt.Enabled = True
                m_form.cmbKakitomeSec.SetItems(False, "and code_no in ('0','2')")
                m_form.cmbKakitomeSec.Enabled = True
                m_form.cmbHoreiSbt.Enabled = True
            Case "1", "2", "3" '・スマートレター
                '・特定封筒
                '・定形外郵便物
                m_form.cmbMotoChakuSbt.SetItems(False, "and code_no <> '1'")
                m_form.cmbMotoChakuSbt.Enabled = True
                ' The test uses the delivery-mode value saved before that combo was rebuilt. So a
                ' "2" chosen before the change still widens the kakitome list to codes 0, 1 and 2.
                If MotochakuSelectedValue.Equals("2") Then
                    m_form.cmbKakitomeSec.SetItems(False, "and code_no in ('0','1','2')")
                Else
                    m_form.cmbKakitomeSec.SetItems(False)
                End If
                m_form.cmbKakitomeSec.Enabled = True
                ' For every type except "0", the horei combo is reset to its first item and
                ' locked. The restore step below only touches enabled combos, so the locked combo
                ' keeps that first item.
                m_form.cmbHoreiSbt.SelectedIndex = 0
                m_form.cmbHoreiSbt.Enabled = False
            Case "5", "6" '・専用箱
                '・クッションレター
                m_form.cmbMotoChakuSbt.SetItems(False, "and code_no <> '1'")
                ' Forcing "0" and then disabling the combo makes sure the later restore skips it,
                ' so the user's earlier choice cannot come back.
                m_form.cmbMotoChakuSbt.SelectedValue = "0"
                m_form.cmbMotoChakuSbt.Enabled = False
                m_form.cmbKakitomeSec.SetItems(False)
                m_form.cmbKakitomeSec.SelectedValue = "0"
                m_form.cmbKakitomeSec.Enabled = False
                m_form.cmbHoreiSbt.SelectedIndex = 0
                m_form.cmbHoreiSbt.Enabled = False
            Case "7", "8" '・速達郵便物配達前
                '・高額な郵便物
                m_form.cmbMotoChakuSbt.SetItems(False, "and code_no <> '1'")
                m_form.cmbMotoChakuSbt.SelectedValue = "0"
                m_form.cmbMotoChakuSbt.Enabled = False
                m_form.cmbKakitomeSec.SetItems(False, "and code_no in ('0','2')")
                m_form.cmbKakitomeSec.Enabled = True
                m_form.cmbHoreiSbt.SelectedIndex = 0
                m_form.cmbHoreiSbt.Enabled = False
            Case "9" 'ゆうパケット
                '20150305
                m_form.cmbMotoChakuSbt.SetItems(False, "and code_no <> '1'")
                m_form.cmbMotoChakuSbt.SelectedValue = "0"
                m_form.cmbMotoChakuSbt.Enabled = False
                m_form.cmbKakitomeSec.SetItems(False)
                m_form.cmbKakitomeSec.SelectedValue = "0"
                m_form.cmbKakitomeSec.Enabled = False
                m_form.cmbHoreiSbt.SelectedIndex = 0
                m_form.cmbHoreiSbt.Enabled = False
        End Select

        ' Saved values return only to enabled combos. A disabled combo keeps whatever value this
        ' method forced into it.
        If m_form.cmbMotoChakuSbt.Enabled = True AndAlso MotochakuSelectedValue <> String.Empty Then
            m_form.cmbMotoChakuSbt.SelectedValue = MotochakuSelectedValue
        End If
        If m_form.cmbKakitomeSec.Enabled = True AndAlso KakitomeSelectedValue <> String.Empty Then
            m_form.cmbKakitomeSec.SelectedValue = KakitomeSelectedValue
        End If
        If m_form.cmbHoreiSbt.Enabled = True AndAlso HoreiSelectedValue <> String.Empty Then
            m_form.cmbHoreiSbt.SelectedValue = HoreiSelectedValue
        End If
        ' When the saved value is not in the rebuilt list, nothing ends up selected. Each combo
        ' then falls back to its first item, so no combo is left without a selection.
        If m_form.cmbMotoChakuSbt.SelectedIndex = -1 Then
            m_form.cmbMotoChakuSbt.SelectedIndex = 0
        End If
        If m_form.cmbKakitomeSec.SelectedIndex = -1 Then
            m_form.cmbKakitomeSec.SelectedIndex = 0
        End If
        If m_form.cmbHoreiSbt.SelectedIndex = -1 Then
            m_form.cmbHoreiSbt.SelectedIndex = 0
        End If
        'その他再制御
        SetEtcEnabled()
    End Sub

    ''' <summary>
    ''' 本人受取設定が変更された場合
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub MotoChakuCheck()
        ' Rebuilds the kakitome list when the delivery mode changes. This only happens for types 1
        ' to 3. The previous kakitome value is restored if it is still offered, and the first item
        ' is used otherwise.
        Dim KakitomeSelectedValue As String = String.Empty
        If Not m_form.cmbKakitomeSec.SelectedValue Is Nothing Then
            KakitomeSelectedValue = DBHelper.GetString(m_form.cmbKakitomeSec.SelectedValue).Trim
        End If

        Select Case DBHelper.GetString(m_form.cmbYubinSbt.SelectedValue).Trim()
            Case "1", "2", "3"
                ' For example, with type "2" and delivery mode "2" the kakitome list offers codes
                ' 0, 1 and 2. Any other mode brings back the full list.
                If DBHelper.GetString(m_form.cmbMotoChakuSbt.SelectedValue).Trim().Equals("2") = True Then
                    m_form.cmbKakitomeSec.SetItems(False, "and code_no in ('0','1','2')")
                Else
                    m_form.cmbKakitomeSec.SetItems(False)
                End If
        End Select

        ' The restore only runs while the combo is enabled. Types 5, 6 and 9 lock the kakitome
        ' combo, so for them this step is skipped.
        If m_form.cmbKakitomeSec.Enabled = True AndAlso KakitomeSelectedValue <> String.Empty Then
            m_form.cmbKakitomeSec.SelectedValue = KakitomeSelectedValue
        End If
        If m_form.cmbKakitomeSec.SelectedIndex = -1 Then
            m_form.cmbKakitomeSec.SelectedIndex = 0
        End If


    End Sub

    ''' <summary>
    ''' 保険種別が変更された場合
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SecurityCheck()
        ' Rebuilds the horei list, but only for type "0". Code "2" is dropped unless kakitome is
        ' "0" and the member's FrzUtlPbyFlg is something other than "0". For other types the list
        ' is left unchanged, and only the value is restored.
        Dim HoreiSelectedValue As String = String.Empty
        If Not m_form.cmbHoreiSbt.SelectedValue Is Nothing Then
            HoreiSelectedValue = DBHelper.GetString(m_form.cmbHoreiSbt.SelectedValue).Trim
        End If

        If DBHelper.GetString(m_form.cmbYubinSbt.SelectedValue).Trim().Equals("0") = True Then
            If DBHelper.GetString(m_form.cmbKakitomeSec.SelectedValue).Trim().Equals("0") Then
                ' When kakitome is "0", code "2" is offered only if FrzUtlPbyFlg is not "0". Any
                ' kakitome value other than "0" always removes code "2".
                If jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.MemberDic.FrzUtlPbyFlg.Equals("0") Then
                    m_form.cmbHoreiSbt.SetItems(False, " and code_no <> '2'")
                Else
                    m_form.cmbHoreiSbt.SetItems(False)
                End If

            Else
                m_form.cmbHoreiSbt.SetItems(False, " and code_no <> '2'")
            End If
        End If

        ' Unlike YubinCheck, this restore does not look at Enabled, so a locked combo can also
        ' have its saved value put back.
        If HoreiSelectedValue <> String.Empty Then
            m_form.cmbHoreiSbt.SelectedValue = HoreiSelectedValue
        End If
        If m_form.cmbHoreiSbt.SelectedIndex = -1 Then
            m_form.cmbHoreiSbt.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' 送り状種別が選択された場合
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub PrintNoCheck()
        ' Re-running SetEtcEnabled is needed because the code list 68 test in that method depends
        ' on the print number that was just chosen.
        SetEtcEnabled()
    End Sub

    ''' <summary>
    ''' 送り状種別から作成されるデータ
    ''' </summary>
    ''' <remarks></remarks>
    Function GetDataForPrintNo() As Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData

        ' Passing False here also sets m_hoji to False. A later UpdateDB therefore clears blank
        ' delivery dates unless SetFormParam(True) is called again afterwards.
        SetFormParam(False)

        Return _GetDataForPrintNo()
    End Function


    ''' <summary>
    ''' 送り状種別から作成されるデータ
    ''' </summary>
    ''' <remarks></remarks>
    Function _GetDataForPrintNo() As Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData

        ' Builds a header from Param alone. Apart from the SystemContext identity, the result
        ' depends only on what SetFormParam captured, not on the dialog's current state.
        Dim wkData As New Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData

        wkData.Head.yubin_sbt = DBHelper.GetString(Param.cmbYubinSbt.SelectedValue).Trim

        ' input_kbn is "3" for type "0", "4" for types 1 to 9, and empty for anything else.
        ' getDaibikiMatomeKbn sends "3" and "4" to GetDaibikiKbnStandard. An empty value falls to
        ' its Case Else, which returns "1".
        Select Case wkData.Head.yubin_sbt
            '手動の場合は＠
            Case "0" 'Head.input_kbn = ＠
                wkData.Head.input_kbn = "3"
                '郵便区分が「手動」
            Case "1", "2", "3", "4", "5", "6", "7", "8"
                'Head.input_kbn = ＠
                wkData.Head.input_kbn = "4"
                '郵便区分「手動」 "9"の時は「ゆうパケット」
            Case "9"
                wkData.Head.input_kbn = "4"
            Case Else
                wkData.Head.input_kbn = String.Empty
        End Select

        ' The identity fields are filled here so that getDaibikiMatomeKbn finds them set and
        ' leaves them alone.
        wkData.Head.com_member_id = jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.ComMemberID
        wkData.Head.com_pc_id = jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.ComPcID
        wkData.Head.login_user_id = jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.LoginUserID

        ' One combo value sets two header fields. "0" gives motochaku 0 and daibiki 0, "1" gives
        ' motochaku 1 and daibiki 0, and "2" gives motochaku 0 and daibiki 1. Anything else leaves
        ' both fields empty.
        Select Case DBHelper.GetString(Param.cmbMotoChakuSbt.SelectedValue).Trim
            Case "0"
                wkData.Head.motochaku_sbt = "0"
                wkData.Head.daibiki_sbt = "0"
            Case "1"
                wkData.Head.motochaku_sbt = "1"
                wkData.Head.daibiki_sbt = "0"
            Case "2"
                wkData.Head.motochaku_sbt = "0"
                wkData.Head.daibiki_sbt = "1"
            Case Else
                wkData.Head.motochaku_sbt = String.Empty
                wkData.Head.daibiki_sbt = String.Empty
        End Select

        '郵便区分がその他の時、手動設定できない項目
        If wkData.Head.input_kbn = "4" Then
            ' For input_kbn "4", only motochaku_sbt is blanked. daibiki_sbt is kept, so choosing
            ' "2" still marks the row as daibiki for types 1 to 9.
            wkData.Head.motochaku_sbt = String.Empty
        End If

        '書留セキュリティ区分
        wkData.Head.kakitome_security_sbt = "0"
        ' Only codes 0 to 3 are carried over, and any other value becomes empty. horei_sbt below
        ' follows the same pattern with codes 0 to 2.
        Select Case DBHelper.GetString(Param.cmbKakitomeSec.SelectedValue).Trim
            Case "0"
                wkData.Head.kakitome_security_sbt = "0"
            Case "1"
                wkData.Head.kakitome_security_sbt = "1"
            Case "2"
                wkData.Head.kakitome_security_sbt = "2"
            Case "3"
                wkData.Head.kakitome_security_sbt = "3"
            Case Else
                wkData.Head.kakitome_security_sbt = String.Empty
        End Select

        '保険種別
        Select Case DBHelper.GetString(Param.cmbHoreiSbt.SelectedValue).Trim
            Case "0"
                wkData.Head.horei_sbt = "0"
            Case "1"
                wkData.Head.horei_sbt = "1"
            Case "2"
                wkData.Head.horei_sbt = "2"
            Case Else
                wkData.Head.horei_sbt = String.Empty
        End Select

        ' print_no has to be set before getDaibikiMatomeKbn runs, because that method reads it to
        ' decide whether a "2" result becomes "1" through the yobi9_kbn column.
        wkData.Head.print_no = DBHelper.GetString(Param.cmbPrintNo.SelectedValue).Trim

        'B027958
        wkData.Head.daibiki_matome_kbn = getDaibikiMatomeKbn(wkData)

        Return wkData
    End Function

    ''' <summary>
    ''' 選択中の送り状に見合った送り状種別のアイテムをセット
    ''' </summary>
    ''' <param name="argData"></param>
    ''' <param name="cmbPrintNo"></param>
    ''' <remarks></remarks>
    Public Sub SetPrintNoControl(ByVal argData As Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData, ByVal cmbPrintNo As Controls.DropDown)
        ' Reloads the print-number list to match argData and then tries to keep the current
        ' choice. If the choice is no longer offered while the print-number box is checked, the
        ' user is warned that it will be cleared.
        Dim SelectPrtno As String = String.Empty
        If Not cmbPrintNo.SelectedValue Is Nothing Then
            SelectPrtno = cmbPrintNo.SelectedValue.ToString
        End If

        ' The items come from T070PrtLblCnfMst, filtered according to argData. Each row supplies
        ' comprint_no as the value and report_type_nm as the text.
        Dim dt As DataTable = Entity.T070PrtLblCnfMst.SelectPrintNoDropDownItems(argData, String.Empty, True)

        'コントロール用のColletion作成
        Dim ddis As New Controls.DropDownItems
        ' The first item has a Nothing value. Choosing it leaves SelectedValue as Nothing, which
        ' the rest of the class reads as no print number.
        ddis.Add(Nothing, String.Empty)
        Dim row As DataRow
        For Each row In dt.Rows
            Dim prtno As String = Core.ReplaceNullValueAsString(row("comprint_no"), String.Empty).Trim
            Dim value As String = Core.ReplaceNullValueAsString(row("report_type_nm"), String.Empty)
            ' A print number is left out when any of the three flags is "1". UpdateDB excludes
            ' rows by the same three flags, so a print number that cannot be offered here is never
            ' written either.
            If Core.ReplaceNullValueAsString(row("convenience_uketori_kbn"), String.Empty).Equals("1") = False _
            And Core.ReplaceNullValueAsString(row("ittai_picking_kbn"), String.Empty).Equals("1") = False _
            And Core.ReplaceNullValueAsString(row("ittai_paid_kbn"), String.Empty).Equals("1") = False Then
                ddis.Add(prtno, value)
            End If
        Next

        cmbPrintNo.SetItems(ddis)
        '最初の検索条件を保持
        If SelectPrtno <> String.Empty Then
            ' If SelectPrtno is no longer in the new list, SelectedValue comes back as Nothing.
            ' The warning is shown only when the print-number box is checked.
            cmbPrintNo.SelectedValue = SelectPrtno
            If cmbPrintNo.SelectedValue Is Nothing And m_form.chkPrintNo.Checked = True Then
                MessageBox.Show("選択中の送り状種別がクリアされます", "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End If

    End Sub

    ''' <summary>
    ''' 選択されたサイズ区分を保持する保険種別に該当する保険種別を返す
    ''' </summary>
    ''' <param name="size"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetExistsHoreiSbt(ByVal size As String) As String
        ' Returns a quoted, comma-separated list of the horei codes that a size allows, to be used
        ' in an IN clause. Range code "01" maps to "0", "02" to "1" and "03" to "2". For example,
        ' rows "01" and "03" give "'0','2'". An empty result makes UpdateDB add 1=2.
        Dim horei As String = String.Empty

        Dim dt As New DataTable
        Dim sb As New System.Text.StringBuilder
        Dim query As PreparedQuery = Nothing
            Try
                sb.AppendLine(" SELECT YpkSizRngCod FROM T050YpkSiz ")
                sb.AppendLine(" WHERE SysDelFlg = '0' ")
                ' SQLType 0 uses Format(now()) and any other value uses CONVERT style 112. Both
                ' produce today's date as eight-digit yyyymmdd text, which is compared with the
                ' validity range columns.
                If jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.SysInfo.SQLType = 0 Then
                    sb.AppendLine("  AND Format(now(), 'yyyymmdd') BETWEEN RcdAplSttYmd AND RcdAplTmtYmd ")
                Else
                    sb.AppendLine("  AND CONVERT(varchar(8), GETDATE(), 112) BETWEEN RcdAplSttYmd AND RcdAplTmtYmd ")
                End If
                sb.AppendLine(" AND YpkSizDiv = " & SqlHelper.GetSqlCharForString(size))
                sb.AppendLine(" ORDER BY YpkSizRngCod ")
                query = DataAccess.GetInstance().CreatePreparedQuery(sb.ToString())
                query.Fill(dt)

                Dim kanma As String = String.Empty

                For Each dr As DataRow In dt.Rows

                    Dim hoken_sbt As String = String.Empty

                    Dim YpkSizRngCod As String = Core.ReplaceNullValueAsString(dr("YpkSizRngCod"), String.Empty).Trim
                    ' Range codes other than 01 to 03 are skipped before kanma is set, so they add
                    ' nothing to the list and leave no stray comma.
                    Select Case YpkSizRngCod
                        Case "01"
                            hoken_sbt = "0"
                        Case "02"
                            hoken_sbt = "1"
                        Case "03"
                            hoken_sbt = "2"
                        Case Else
                            Continue For
                    End Select

                    ' kanma is empty before the first item and "," after it, so no leading
                    ' comma is written.
                    horei = horei & kanma & "'" & hoken_sbt & "'"

                    kanma = ","

                Next

            Catch ex As Exception
                Throw ex
            End Try
        ' The query is disposed only after the Try block. If Fill throws, the rethrow skips this
        ' line.
        If query IsNot Nothing Then query.Dispose()

        Return horei

    End Function

    ''' <summary>
    ''' サイズ区分を設定
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Function SetSizeKbn() As DataTable

        ' Returns the size choices. With the print-number box checked, the sizes come from
        ' T050YpkSiz for the range code matching the chosen horei. Otherwise the result is every
        ' size that is valid today with range code 01 to 03, labeled from the code master.
        Dim retDt As DataTable = Nothing

        Dim selectval As String = String.Empty
        Dim strCodNo As String = String.Empty
        If m_form.chkPrintNo.Checked Then
            '保険券の場合、保険券の保険区分とサイズ区分の対応をチェック
            selectval = Core.ReplaceNullValueAsString(m_form.cmbHoreiSbt.SelectedValue, String.Empty).Trim
            ' A horei value other than 0, 1 or 2 leaves strCodNo empty, and that empty key is
            ' still passed to FindByPrimaryKey.
            Select Case selectval
                Case "0"
                    strCodNo = "01"
                Case "1"
                    strCodNo = "02"
                Case "2"
                    strCodNo = "03"
            End Select

            retDt = T050YpkSiz.FindByPrimaryKey(strCodNo)
        Else
            Dim wkDt As New DataTable
            Dim sb As New System.Text.StringBuilder

            Dim query As PreparedQuery = Nothing
                sb.AppendLine(" SELECT ")
                ' The columns are named VALUE and TEXT. The FindByPrimaryKey result also has a
                ' VALUE column, which UpdateDB reads.
                sb.AppendLine("  M.code_no as [VALUE] ")
                sb.AppendLine(" ,M.code_nm as [TEXT]  ")
                sb.AppendLine(" FROM ( ")
                sb.AppendLine("  SELECT YpkSizDiv FROM T050YpkSiz ")
                sb.AppendLine("  WHERE SysDelFlg = '0' ")
                If jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.SysInfo.SQLType = 0 Then
                    sb.AppendLine("  AND Format(now(), 'yyyymmdd') BETWEEN RcdAplSttYmd AND RcdAplTmtYmd ")
                Else
                    sb.AppendLine("  AND CONVERT(varchar(8), GETDATE(), 112) BETWEEN RcdAplSttYmd AND RcdAplTmtYmd ")
                End If
                ' Only range codes 01 to 03 count. These are the same three codes that
                ' GetExistsHoreiSbt maps to horei values.
                sb.AppendLine("  AND YpkSizRngCod IN ('01','02','03')")

                ' GROUP BY lists each size once, even when several range codes are valid for it
                ' today.
                sb.AppendLine("  GROUP BY YpkSizDiv ")
                sb.AppendLine(" ) as S ")
                ' The LEFT JOIN keeps a size that has no code master row, so that size comes back
                ' with a null TEXT.
                sb.AppendLine(" LEFT JOIN T070CodMst as M ")
                sb.AppendLine(" ON (M.syscode1 = '商品サイズ区分'")
                sb.AppendLine(" AND M.code_no = S.YpkSizDiv) ")

                sb.AppendLine(" ORDER BY M.code_no ")

                Try
                    query = DataAccess.GetInstance().CreatePreparedQuery(sb.ToString())
                    query.Fill(wkDt)

                    retDt = wkDt

                Catch ex As Exception
                    Throw ex
                End Try
            If query IsNot Nothing Then query.Dispose()
        End If

        Return retDt

    End Function
#End Region

#Region "チェック系"

    ''' <summary>
    ''' 更新対象となる郵便区分であるかチェックします
    ''' </summary>
    ''' <param name="YubinSbt"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CheckYubinSbt(ByVal YubinSbt As String) As Boolean
        ' Returns True only when no loaded row lies on the other side of the manual split. For
        ' example, with rows typed 0, 0 and 9 and an argument of "0", the 9 matches "yubin_sbt <>
        ' '0'", so the result is False.
        Dim ret As Boolean = False
        Dim sWhere As String = String.Empty
        If YubinSbt.Equals("0") Then
            sWhere = "yubin_sbt <> '0'"
        Else
            sWhere = "yubin_sbt = '0'"
        End If
        Dim drs As DataRow() = m_SelectData.Select(sWhere)

        If drs.Length = 0 Then
            ret = True
        End If

        Return ret
    End Function

    ''' <summary>
    ''' 表示中のデータの中で条件に該当するデータの件数を調べます
    ''' </summary>
    ''' <param name="sWhere"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CheckExists(ByVal sWhere As String) As Boolean
        ' sWhere uses DataTable.Select expression syntax and is applied to m_SelectData in memory.
        ' It is never sent to the database.
        Dim ret As Boolean = False
        Dim drs As DataRow() = m_SelectData.Select(sWhere)

        If drs.Length > 0 Then
            ret = True
        End If

        Return ret
    End Function

#End Region

#Region "更新系"

    ''' <summary>
    ''' 一括変更処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Function UpdateDB(ByRef UpdateDataCount As Long, ByVal argWaitingForm As WaitingForm) As Boolean
        ' Applies the Param snapshot to the rows of m_SelectData that qualify, inside the
        ' transaction started below. It returns True only after the commit. UpdateDataCount is set
        ' to the number of rows matched in the combined pass, or the number of flagged rows in the
        ' chkEtc-only pass.
        Dim ret As Boolean = False
        ' Applied to table 3 for the "_UI" row set, and only to rows whose input_hojo_kbn is
        ' currently 1 or 2, which it moves to 3.
        Dim htInputCharge As New Hashtable
        ' Indexes 1 to 3 hold the column-and-value pairs for T070DpcPlnTrxHer_1 to _3, matching
        ' UpdateTable's table numbers. Index 0 is never used.
        Dim htitemDetail As Hashtable()
        Dim sWhereInput As String = String.Empty
        Dim sWherePrint As String = String.Empty

        ' The Catch below rolls back and the Finally disposes. UpdateT070WrkTblFwdDat is called
        ' midway and commits on this same instance.
        Dim dAccess As DataAccess = DataAccess.GetInstance()
        'トランザクション開始
        dAccess.BeginTransaction()

        ReDim htitemDetail(3)
        For i As Integer = 1 To 3
            htitemDetail(i) = New Hashtable
        Next

        '取扱種別は条件に含む
        sWhereInput = "input_hojo_kbn in ('1','2') "
        '1:保持 2:訂正 3:手動
        htInputCharge.Add("input_hojo_kbn", "3")

        ' The print master is loaded only once and is then shared with getDaibikiMatomeKbn and
        ' CreateUnchinParameter. Whichever of them runs first decides the argument it is loaded
        ' with.
        If m_PrtLblCnfMstData Is Nothing Then
            m_PrtLblCnfMstData = Entity.T070PrtLblCnfMst.GetPrintNoData(Nothing, String.Empty)
        End If

        Dim sWhereNotPrintNo As String = String.Empty
        Dim drs_Prt_Exclusion_Uketori() As DataRow '項目条件①
        Dim drs_Prt_Exclusion_Ittaipicking() As DataRow '項目条件②
        Dim drs_Prt_Exclusion_Ittaipaid() As DataRow '項目条件③

        'Where区を作る
        '一括変更機能に於ける対象外とする送り状種別定義
        '項目条件①
        '・Where条件：会員選択フラグ=1
        '・更新対象外とする項目：送り状種別
        '項目条件②
        '・Where条件：会員選択ピッキングフラグ=1
        '・更新対象外とする項目：送り状種別
        '項目条件③
        '・Where条件：会員選択ピッキング代行フラグ=1
        '・更新対象外とする項目：送り状種別

        drs_Prt_Exclusion_Uketori = m_PrtLblCnfMstData.Select("convenience_uketori_kbn = '1'")
        ' With two excluded rows whose comprint_no values are A and B, the clause ends "print_no
        ' not in( 'A','B'))))". Rows with a null or empty print_no still pass. When no master row
        ' carries the flag, the clause is empty.
        If drs_Prt_Exclusion_Uketori.Length > 0 Then
            sWhereNotPrintNo = " and (print_no is null or (print_no is not null and (print_no = '' or print_no not in( "
            Dim strCamma As String = String.Empty
            For Each dr As DataRow In drs_Prt_Exclusion_Uketori
                sWhereNotPrintNo = sWhereNotPrintNo & strCamma & "'" & Core.ReplaceNullValueAsString(dr("comprint_no"), String.Empty) & "'"
                strCamma = ","
            Next
            sWhereNotPrintNo = sWhereNotPrintNo & "))))"
        End If
        Dim sWhereNotIttaiPicking As String = String.Empty
        ' Same shape as the clause above, built from master rows that have ittai_picking_kbn "1".
        drs_Prt_Exclusion_Ittaipicking = m_PrtLblCnfMstData.Select("ittai_picking_kbn = '1'")
        If drs_Prt_Exclusion_Ittaipicking.Length > 0 Then
            sWhereNotIttaiPicking = " and (print_no is null or (print_no is not null and (print_no = '' or print_no not in( "
            Dim strCamma As String = String.Empty
            For Each dr As DataRow In drs_Prt_Exclusion_Ittaipicking
                sWhereNotIttaiPicking = sWhereNotIttaiPicking & strCamma & "'" & Core.ReplaceNullValueAsString(dr("comprint_no"), String.Empty) & "'"
                strCamma = ","
            Next
            sWhereNotIttaiPicking = sWhereNotIttaiPicking & "))))"
        End If

        Dim sWhereNotIttaiPaid As String = String.Empty
        ' Same shape again, built from ittai_paid_kbn "1". The three clauses are appended to every
        ' row filter near the end of each pass.
        drs_Prt_Exclusion_Ittaipaid = m_PrtLblCnfMstData.Select("ittai_paid_kbn = '1'")
        If drs_Prt_Exclusion_Ittaipaid.Length > 0 Then
            sWhereNotIttaiPaid = " and (print_no is null or (print_no is not null and (print_no = '' or print_no not in( "
            Dim strCamma As String = String.Empty
            For Each dr As DataRow In drs_Prt_Exclusion_Ittaipaid
                sWhereNotIttaiPaid = sWhereNotIttaiPaid & strCamma & "'" & Core.ReplaceNullValueAsString(dr("comprint_no"), String.Empty) & "'"
                strCamma = ","
            Next
            sWhereNotIttaiPaid = sWhereNotIttaiPaid & "))))"
        End If

        Try
            ' With a print number checked, everything is done in one combined pass. Otherwise, and
            ' only when chkEtc is on, each optional field gets its own pass. With neither box
            ' checked, the method only commits.
            If Me.Param.chkPrintNo.Checked = True Then
                '送り状種別を使用して、値を設定
                Dim workData As Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData = _GetDataForPrintNo()

                workData.Head.print_no = DBHelper.GetString(Me.Param.cmbPrintNo.SelectedValue).Trim
                Dim sWhereHaitatsuShitei As String = String.Empty
                ' haitatsushitei_sbt becomes "" for manual, "3" for types 7 and 8, and "0"
                ' otherwise. sWhereHaitatsuShitei limits which table 2 rows receive it.
                Dim haitatsu_shitei_sbt As String = "0"

                ' Kept apart from htitemDetail(2) because it is written to table 2 under a
                ' condition of its own, sWhereHaitatsuShitei, and is not copied into the in-memory
                ' rows.
                Dim htImptSetting As New Hashtable

                'ブランク等の時は0手動
                Select Case workData.Head.yubin_sbt
                    Case "0" '手動の時はクリア
                        haitatsu_shitei_sbt = String.Empty
                        sWhereHaitatsuShitei = " 1=1 "
                    Case "1", "2", "3" '配達指定種別に「指定なし」を含む場合は対象外
                        sWhereHaitatsuShitei = " not haitatsushitei_sbt in ('0','1') "
                    Case "7", "8" '速達郵便物配達前、高額な郵便物は『域内特例』のみ変更可能
                        haitatsu_shitei_sbt = "3"
                        sWhereHaitatsuShitei = " not haitatsushitei_sbt = '3' "
                    Case "9"
                        'ゆうパケット
                        '20150305
                        sWhereHaitatsuShitei = " not haitatsushitei_sbt in ('0','6','7','8') "
                    Case Else
                        '上記意外は全部チェック対象
                        sWhereHaitatsuShitei = " 1=1 "
                End Select
                htImptSetting.Add("haitatsushitei_sbt", haitatsu_shitei_sbt)

                Dim daibiki_matome_kbn As String
                ' This local decides which daibiki clause gets built below. The value actually
                ' written is workData.Head.daibiki_matome_kbn, which _GetDataForPrintNo filled
                ' earlier.
                daibiki_matome_kbn = getDaibikiMatomeKbn(workData)


                'でーた整理
                htitemDetail(1).Add("yubin_sbt", workData.Head.yubin_sbt)
                htitemDetail(1).Add("motochaku_sbt", workData.Head.motochaku_sbt)
                htitemDetail(1).Add("daibiki_sbt", workData.Head.daibiki_sbt)
                htitemDetail(1).Add("kakitome_security_sbt", workData.Head.kakitome_security_sbt)
                htitemDetail(1).Add("horei_sbt", workData.Head.horei_sbt)
                htitemDetail(1).Add("print_no", workData.Head.print_no)
                ' Written on table 1. Type "0" gets an empty value, types 7 and 8 get "1", and
                ' every other type gets "0".
                Select Case workData.Head.yubin_sbt
                    Case "0"
                        htitemDetail(1).Add("haitatsu_zon_shiteiyubin_sbt", String.Empty)
                    Case "7", "8"
                        htitemDetail(1).Add("haitatsu_zon_shiteiyubin_sbt", "1")
                    Case Else
                        htitemDetail(1).Add("haitatsu_zon_shiteiyubin_sbt", "0")
                End Select

                ' Type 5 is always written with a weight of 1000, which is also IsAvailableJuryo's
                ' upper limit for that type.
                If workData.Head.yubin_sbt = "5" Then
                    '商品重量額に１０００をセット
                    htitemDetail(2).Add("shohin_jyuryo_amn", 1000)
                End If

                ' Kakitome "1" writes 50000, while "0" and "3" clear the amount to DBNull. For "2"
                ' or an empty value nothing is added, so the stored amount stays.
                If workData.Head.kakitome_security_sbt = "1" Then
                    htitemDetail(2).Add("songaiyosyo_amn", 50000)
                ElseIf workData.Head.kakitome_security_sbt = "0" Or workData.Head.kakitome_security_sbt = "3" Then
                    htitemDetail(2).Add("songaiyosyo_amn", DBNull.Value)
                End If

                '日計集計コードの代引き区分毎必須エントリー
                htitemDetail(3).Add("daibiki_matome_kbn", workData.Head.daibiki_matome_kbn)
                ' Without daibiki, the collection codes are cleared and every daibiki amount is
                ' zeroed on table 3.
                If workData.Head.daibiki_sbt <> "1" Then
                    htitemDetail(3).Add("hikikaekin_syuyaku_kbn", String.Empty)
                    htitemDetail(3).Add("daibiki_sokin_kbn", String.Empty)
                    htitemDetail(3).Add("daibiki_shinadai_kingaku", 0)
                    htitemDetail(3).Add("daibiki_shinashohizei_kingaku", 0)
                    htitemDetail(3).Add("daibiki_shinakazei_kingaku", 0)
                    htitemDetail(3).Add("daibiki_shinainshizei_kingaku", 0)
                    htitemDetail(3).Add("daibiki_shinasokin_kingaku", 0)
                    htitemDetail(3).Add("daibiki_shinasokin_amn", 0)
                Else
                    ' With daibiki, the matome code "1" writes hikikaekin "0" and "2" writes "1".
                    ' For "0" the column is left untouched.
                    Select Case workData.Head.daibiki_matome_kbn
                        Case "0"
                            '01と09の時は取得しないのでブランク
                        Case "1"
                            htitemDetail(3).Add("hikikaekin_syuyaku_kbn", "0")
                        Case "2"
                            htitemDetail(3).Add("hikikaekin_syuyaku_kbn", "1")
                    End Select
                End If

                'B0219378
                '郵便区分が'0'でゆうパケットの場合は対象外
                Dim ypkFlg As Boolean = False
                ' This is the same code list 68 test as in SetEtcEnabled: the part of print_no
                ' before '#' is looked up in CONSTANT01.
                If String.IsNullOrEmpty(workData.Head.print_no) = False Then
                    Dim dt As DataTable = Entity.T070SigStgMst.GetCodeList("68")
                    If dt.Rows.Count > 0 Then
                        If dt.Select("CONSTANT01 = '" & workData.Head.print_no.Trim.Split("#"c)(0) & "'").Length > 0 Then
                            ypkFlg = True
                        End If
                    End If
                End If

                ' For a matching print number, the notice flags, size, delivery date, zone,
                ' handling flags and tomeoki_kikan are all reset. Because size_kbn is already
                ' added here, the chkEtc size step below skips these rows.
                If ypkFlg Then
                    '戻す時は０クリア
                    htitemDetail(1).Add("todoke_haitatsumail_kbn", "0")
                    htitemDetail(1).Add("todoke_saihaitatsumail_kbn", "0")
                    htitemDetail(1).Add("goirai_todokehagaki_kbn", "0")

                    htitemDetail(2).Add("size_kbn", String.Empty)
                    htitemDetail(2).Add("haitatsushitei_ymd", String.Empty)
                    htitemDetail(2).Add("haitatsushitei_zon_kbn", String.Empty)


                    '取得しない
                    htitemDetail(2).Add("waremono_kbn", "0")
                    htitemDetail(2).Add("namamono_kbn", "0")
                    htitemDetail(2).Add("binrui_kbn", "0")
                    htitemDetail(2).Add("sakasama_ng_kbn", "0")
                    htitemDetail(2).Add("shitadumi_ng_kbn", "0")
                    htitemDetail(2).Add("over_25kg_kbn", "0")
                    htitemDetail(2).Add("yupack_doitsuwari_kbn", "0")
                    htitemDetail(2).Add("yupack_seisakuwari_kbn", "0")

                    '取得しない
                    htitemDetail(3).Add("tomeoki_kikan", DBNull.Value)
                End If

                ' Each date is written only when its box is checked and the value is not blank
                ' once slashes are removed. A blank date never clears a stored one in this pass.
                If Me.Param.chkEtc.Checked = True Then
                    '配送指定年月日
                    If Me.Param.chkHassoYoteiYMD.Checked And _
                       Not Me.Param.txtHassoYoteiYMD.Value.ToString.Trim.Replace("/", String.Empty).Equals(String.Empty) Then
                        htitemDetail(1).Add("haisoyoteidd_ymd", Me.Param.txtHassoYoteiYMD.Value.ToString.Trim.Replace("/", String.Empty))
                    End If
                    '出荷期限日
                    If Me.Param.chkSyukkaKigenYMD.Checked And _
                       Not Me.Param.txtSyukkaKigenYMD.Value.ToString.Trim.Replace("/", String.Empty).Equals(String.Empty) Then
                        htitemDetail(1).Add("syukka_kigen_ymd", Me.Param.txtSyukkaKigenYMD.Value.ToString.Trim.Replace("/", String.Empty))
                    End If
                    '期限内到着必着日
                    If Me.Param.chkTochakuKigenYMD.Checked And _
                       Not Me.Param.txtTochakuKigenYMD.Value.ToString.Trim.Replace("/", String.Empty).Equals(String.Empty) Then
                        htitemDetail(1).Add("tochaku_kigen_ymd", Me.Param.txtTochakuKigenYMD.Value.ToString.Trim.Replace("/", String.Empty))
                    End If

                    'サイズ区分はゆうパケットの時は対象外
                    If ypkFlg = False Then
                        ' Size wins over thickness. Both write size_kbn, so only one of the two
                        ' can be added.
                        If Me.Param.chkSizeKbn.Checked Then
                            'サイズ区分
                            htitemDetail(2).Add("size_kbn", Core.ReplaceNullValueAsString(Me.Param.cmbSizeKbn.SelectedValue, String.Empty).Trim)
                        ElseIf Me.Param.chkThickness.Checked Then
                            '厚さ区分
                            htitemDetail(2).Add("size_kbn", Core.ReplaceNullValueAsString(Me.Param.cmbThickness.SelectedValue, String.Empty).Trim)
                        Else
                            ' With neither size nor thickness chosen, size_kbn is cleared for
                            ' every type except 0 and 9.
                            Select Case workData.Head.yubin_sbt
                                Case "0", "9" '手動、ゆうパケットはクリアしない
                                Case Else
                                    htitemDetail(2).Add("size_kbn", String.Empty)
                            End Select
                        End If
                    End If

                    '重量
                    If Me.Param.chkJuryo.Checked Then
                        ' A blank weight writes DBNull. A value that Decimal.Parse cannot read
                        ' throws, which rolls back the whole change.
                        Dim JuryoValue As Object = DBNull.Value
                        If Not Me.Param.txtJuryo.Value.ToString.Replace(",", String.Empty).Trim.Equals(String.Empty) Then
                            JuryoValue = Decimal.Parse(Me.Param.txtJuryo.Value.ToString.Replace(",", String.Empty).Trim)
                        End If
                        htitemDetail(2).Add("shohin_jyuryo_amn", JuryoValue)
                    End If

                    '配達指定ＹＭＤ１
                    If Me.Param.chkHaitatsuShiteiYMD1.Checked Then
                        ' A blank date-1 clears the stored date only when m_hoji is False. With
                        ' m_hoji True the stored date is kept.
                        If Not Me.Param.txtHaitatsuShiteiYMD1.Value.ToString.Trim.Replace("/", String.Empty).Equals(String.Empty) Then
                            htitemDetail(2).Add("haitatsushitei_ymd", Me.Param.txtHaitatsuShiteiYMD1.Value.ToString.Trim.Replace("/", String.Empty))
                        Else
                            '保持する化どうか
                            If Me.m_hoji = False Then
                                htitemDetail(2).Add("haitatsushitei_ymd", String.Empty)
                            End If
                        End If
                        ' Index 0 counts as no zone. The stored zone is then cleared, or kept when
                        ' m_hoji is True.
                        If Me.Param.cmbHaitatsuShiteiZonKbn1.SelectedIndex > 0 Then
                            htitemDetail(2).Add("haitatsushitei_zon_kbn", Core.ReplaceNullValueAsString(Me.Param.cmbHaitatsuShiteiZonKbn1.SelectedValue, String.Empty).Trim)
                        Else
                            If Me.m_hoji = False Then
                                htitemDetail(2).Add("haitatsushitei_zon_kbn", String.Empty)
                            End If
                        End If
                    ElseIf Me.Param.chkHaitatsuShiteiYMD2.Checked Then
                        '配達指定ＹＭＤ２
                        If Not Me.Param.txtHaitatsuShiteiYMD2.Value.ToString.Trim.Replace("/", String.Empty).Equals(String.Empty) Then
                            ' Delivery date 2 is used only when date 1 is unchecked. Unlike date
                            ' 1, a blank date or zone here never clears the stored value.
                            htitemDetail(2).Add("haitatsushitei_ymd", Me.Param.txtHaitatsuShiteiYMD2.Value.ToString.Trim.Replace("/", String.Empty))
                        End If
                        If Me.Param.cmbHaitatsuShiteiZonKbn2.SelectedIndex > 0 Then
                            htitemDetail(2).Add("haitatsushitei_zon_kbn", Core.ReplaceNullValueAsString(Me.Param.cmbHaitatsuShiteiZonKbn2.SelectedValue, String.Empty).Trim)
                        End If
                    End If
                Else
                    ' With chkEtc off, size_kbn is still cleared for types other than 0 and 9,
                    ' just as it is when no size is chosen.
                    Select Case workData.Head.yubin_sbt
                        Case "0", "9" '手動、ゆうパケットはクリアしない
                        Case Else
                            htitemDetail(2).Add("size_kbn", String.Empty)
                    End Select
                End If

                'Update対象を求める
                Dim stdData As DataRow = Nothing
                ' This holds the upper bound read from code group "56" of T070SigStgMst. It stays
                ' 0 when the master row is missing.
                Dim SongaiYosyo_amn_std As Decimal = 0
                Dim sbWhere_input As New System.Text.StringBuilder

                ' Manual rows and non-manual rows get different filters. Each filter starts with a
                ' yubin_sbt test, and every later piece begins with " and ".
                If workData.Head.yubin_sbt = "0" Then
                    Dim dt As DataTable = Nothing

                    sbWhere_input.AppendLine(" yubin_sbt = '0' ")
                    Select Case workData.Head.kakitome_security_sbt
                        ' Kakitome "2" accepts rows whose songaiyosyo_amn is above 0 and at most
                        ' the bound for key "1". For example, with a bound of 300, amounts from 1
                        ' to 300 qualify.
                        Case "2"
                            sbWhere_input.AppendLine(" and songaiyosyo_amn > 0 ")
                            SongaiYosyo_amn_std = 0
                            stdData = Entity.T070SigStgMst.FindByPrimaryKey("56", "1")
                            If Not stdData Is Nothing Then
                                SongaiYosyo_amn_std = DBHelper.GetDecimal(stdData("CONSTANT01"))
                            End If
                            sbWhere_input.AppendLine(" and songaiyosyo_amn <= " & SongaiYosyo_amn_std.ToString)

                            ' The Contains test keeps the cvs reset from being added twice when
                            ' the horei check below also asks for it.
                            If ((htitemDetail(3).Contains("cvs_hanbetsu_cd")) = False) Then
                                htitemDetail(3).Add("cvs_hanbetsu_cd", "0")
                                htitemDetail(3).Add("cvs_gyosya_cd", String.Empty)
                                htitemDetail(3).Add("cvs_cvs_cd", String.Empty)
                                htitemDetail(3).Add("cvs_tenpo_cd", String.Empty)
                            End If
                    End Select

                    ' Horei "2" leaves out rows with over_25kg_kbn '1'.
                    If workData.Head.horei_sbt = "2" Then
                        sbWhere_input.AppendLine(" and over_25kg_kbn <> '1'")
                    End If

                    ' Any horei other than "0" also resets the cvs fields on table 3, unless
                    ' kakitome "2" has already added them.
                    If Not workData.Head.horei_sbt = "0" Then
                        If ((htitemDetail(3).Contains("cvs_hanbetsu_cd")) = False) Then
                            htitemDetail(3).Add("cvs_hanbetsu_cd", "0")
                            htitemDetail(3).Add("cvs_gyosya_cd", String.Empty)
                            htitemDetail(3).Add("cvs_cvs_cd", String.Empty)
                            htitemDetail(3).Add("cvs_tenpo_cd", String.Empty)
                        End If
                    End If
                    'サイズ
                    If Me.Param.chkSizeKbn.Checked = False Then
                        ' When no size is chosen, a row must have no size or a size that the
                        ' chosen horei allows. For example, horei "1" maps to range code "02", and
                        ' the VALUE column of its rows forms the IN list.
                        Dim strCodNo As String = String.Empty
                        Select Case workData.Head.horei_sbt
                            Case "0"
                                strCodNo = "01"
                            Case "1"
                                strCodNo = "02"
                            Case "2"
                                strCodNo = "03"
                        End Select

                        dt = T050YpkSiz.FindByPrimaryKey(strCodNo)
                        Dim StrYpkSizDr As String = String.Empty
                        Dim strCamma As String = String.Empty

                        For Each dr As DataRow In dt.Rows
                            StrYpkSizDr = StrYpkSizDr & strCamma & "'" & Core.ReplaceNullValueAsString(dr("VALUE"), String.Empty).Trim() & "'"
                            strCamma = ","
                        Next
                        sbWhere_input.AppendLine(" and (size_kbn is null")
                        sbWhere_input.AppendLine(" or (not size_kbn is null and size_kbn in (" & StrYpkSizDr & ")))")
                    End If


                    '送り状窓口コードに対応するＴ070を取得
                    dt = GetPrtLblCnfMst(workData.Head.print_no)
                    If dt.Rows.Count > 0 Then
                        ' The print number "SHITENRENKEI" skips every clause that depends on the
                        ' print master.
                        If workData.Head.print_no = "SHITENRENKEI" Then
                            '支店連携の時はやらない
                        Else
                            '郵便窓口特性を確認
                            '     窓口特性
                            Dim sbWhere_Yupac As New System.Text.StringBuilder
                            ' yupacSeparator is both the separator and a flag: it is empty until
                            ' the first condition is added.
                            Dim yupacSeparator As String = String.Empty
                            If Core.ReplaceNullValueAsString(dt.Rows(0)("yupac_kuko_shitei_kbn"), String.Empty).Equals("1") Then
                                sbWhere_Yupac.AppendLine(yupacSeparator)
                                sbWhere_Yupac.AppendLine(" kukoriyo_kbn = '1' ")
                                yupacSeparator = " or "
                            End If
                            If Core.ReplaceNullValueAsString(dt.Rows(0)("yupac_golf_shitei_kbn"), String.Empty).Equals("1") Then
                                sbWhere_Yupac.AppendLine(yupacSeparator)
                                sbWhere_Yupac.AppendLine(" leisure_kbn = '1' ")
                                yupacSeparator = " or "
                            End If
                            If Core.ReplaceNullValueAsString(dt.Rows(0)("yupac_ski_shitei_kbn"), String.Empty).Equals("1") Then
                                sbWhere_Yupac.AppendLine(yupacSeparator)
                                sbWhere_Yupac.AppendLine(" leisure_kbn = '2' ")
                                yupacSeparator = " or "
                            End If

                            ' With none of the three flags set, rows marked for airport or leisure
                            ' use are excluded. When some are set, for example golf and ski, a row
                            ' must have leisure_kbn '1' or '2'.
                            If yupacSeparator.Equals(String.Empty) Then
                                '空港、ゴルフ、スキー非対象
                                sbWhere_input.AppendLine(" and (kukoriyo_kbn is null ")
                                sbWhere_input.AppendLine(" or (not kukoriyo_kbn is null and kukoriyo_kbn <> '1'))")
                                sbWhere_input.AppendLine(" and (leisure_kbn is null")
                                sbWhere_input.AppendLine(" or (not leisure_kbn is null and leisure_kbn <> '1'")
                                sbWhere_input.AppendLine(" and leisure_kbn <> '2'))")
                            Else
                                '空港、ゴルフ、スキーが１つでもある場合(0:指定しない=なんでもあり）
                                sbWhere_input.AppendLine(" and (" & sbWhere_Yupac.ToString & ") ")
                            End If


                            ' Any value other than "0", empty included, requires fukurosyuka_ymd
                            ' to be present. "0" requires it to be absent.
                            If Core.ReplaceNullValueAsString(dt.Rows(0)("yupac_ofuku_shitei_kbn"), String.Empty).Equals("0") = False Then
                                '希望更新日
                                sbWhere_input.AppendLine(" and not fukurosyuka_ymd is null ")
                            Else
                                sbWhere_input.AppendLine(" and fukurosyuka_ymd is null ")
                            End If

                            ' "2" requires goirai_todokehagaki_kbn '1', and "0" requires it to be
                            ' null or '0'. Any other value adds no condition.
                            If Core.ReplaceNullValueAsString(dt.Rows(0)("yupac_hagaki_shitei_kbn"), String.Empty).Equals("2") Then
                                sbWhere_input.AppendLine(" and goirai_todokehagaki_kbn = '1' ")
                            Else
                                If Core.ReplaceNullValueAsString(dt.Rows(0)("yupac_hagaki_shitei_kbn"), String.Empty).Equals("0") Then
                                    sbWhere_input.AppendLine(" and (goirai_todokehagaki_kbn is null or (not goirai_todokehagaki_kbn is null and goirai_todokehagaki_kbn = '0')) ")
                                End If
                            End If
                            ' "0" excludes rows whose cvs_hanbetsu_cd is '6'.
                            If Core.ReplaceNullValueAsString(dt.Rows(0)("shiteibasyo_direct_kbn"), String.Empty).Equals("0") = True Then
                                sbWhere_input.AppendLine(" and cvs_hanbetsu_cd <> '6' ")
                            End If
                        End If

                    End If

                    ' For daibiki there are two forms. Matome "2" can also pull in rows grouped by
                    ' yuso_kosu_syuyaku_no, while any other matome code limits rows by amount
                    ' alone.
                    If workData.Head.daibiki_sbt = "1" Then
                        'B025902
                        If daibiki_matome_kbn = "2" Then
                            '日計短冊＝”1：発行する日計短冊集計コード＝”2：日付けを問わない)の場合
                            Dim sbWhere As New System.Text.StringBuilder

                            ' This filter finds loaded rows that already lead a group: a group
                            ' number, branch number 1, a positive daibiki amount and matome '2'.
                            ' Their group numbers are collected next.
                            sbWhere.AppendLine("yubin_sbt = '0'")
                            sbWhere.AppendLine(" and not yuso_kosu_syuyaku_no is null ")
                            sbWhere.AppendLine(" and yuso_kosu_eda_no = 1")
                            sbWhere.AppendLine(" and daibiki_shinadai_kingaku > 0 ")
                            sbWhere.AppendLine(" and daibiki_matome_kbn = '2'")

                            SongaiYosyo_amn_std = 0

                            '運送状集約番号
                            Dim dataForYusoKosuSyukuyaku As String = "1=2"

                            Dim drsT070DpcPlnTrxHers() As DataRow = m_SelectData.Select(sbWhere.ToString)

                            If drsT070DpcPlnTrxHers.Length > 0 Then
                                '対象となる関連行数分繰り返し
                                Dim arrYusoKosuSyukuyakuNoList() As String = Nothing
                                Dim iYusoKosuSyukuyakuNoCounter As Integer = 0

                                ' Duplicates are skipped with Array.IndexOf. Rows with group
                                ' numbers X, Y and X give the list X, Y, and the clause
                                ' "yuso_kosu_syuyaku_no in ('X','Y')".
                                For Each dr As DataRow In drsT070DpcPlnTrxHers
                                    If arrYusoKosuSyukuyakuNoList Is Nothing Then
                                        ReDim Preserve arrYusoKosuSyukuyakuNoList(iYusoKosuSyukuyakuNoCounter)
                                        arrYusoKosuSyukuyakuNoList(iYusoKosuSyukuyakuNoCounter) = Core.ReplaceNullValueAsString(dr("yuso_kosu_syuyaku_no"), String.Empty)
                                        iYusoKosuSyukuyakuNoCounter = iYusoKosuSyukuyakuNoCounter + 1
                                    Else
                                        If Array.IndexOf(Of String)(arrYusoKosuSyukuyakuNoList, Core.ReplaceNullValueAsString(dr("yuso_kosu_syuyaku_no"), String.Empty)) = -1 Then

                                            ReDim Preserve arrYusoKosuSyukuyakuNoList(iYusoKosuSyukuyakuNoCounter)
                                            arrYusoKosuSyukuyakuNoList(iYusoKosuSyukuyakuNoCounter) = Core.ReplaceNullValueAsString(dr("yuso_kosu_syuyaku_no"), String.Empty)
                                            iYusoKosuSyukuyakuNoCounter = iYusoKosuSyukuyakuNoCounter + 1
                                        End If
                                    End If
                                Next

                                If arrYusoKosuSyukuyakuNoList.Length > 0 Then
                                    Dim YusoKosuSyukuyaku As String = String.Empty
                                    Dim YusoKosuSyukuyakukanma As String = String.Empty
                                    For Each YusoKosuSyukuyakuNo As String In arrYusoKosuSyukuyakuNoList
                                        YusoKosuSyukuyaku = YusoKosuSyukuyaku & YusoKosuSyukuyakukanma & "'" & YusoKosuSyukuyakuNo & "'"
                                        YusoKosuSyukuyakukanma = ","
                                    Next
                                    dataForYusoKosuSyukuyaku = " yuso_kosu_syuyaku_no in (" & YusoKosuSyukuyaku & ")"

                                End If
                            End If

                            ' The finished clause is: (no group number, and a daibiki amount above
                            ' 0 and at most the bound) or (a group number in the list), and in
                            ' either case matome '2'.
                            sbWhere_input.AppendLine(" and ((")
                            sbWhere_input.AppendLine(" yuso_kosu_syuyaku_no is null ")
                            '代引切手類合計が代引金額以下の時

                            'B019445
                            sbWhere_input.AppendLine(" and daibiki_shinadai_kingaku > 0 ")

                            ' Kakitome "2" reads the bound from key "4", and every other value
                            ' reads it from key "3".
                            Select Case workData.Head.kakitome_security_sbt
                                Case "2"
                                    SongaiYosyo_amn_std = 0
                                    stdData = Entity.T070SigStgMst.FindByPrimaryKey("56", "4")
                                    If Not stdData Is Nothing Then
                                        SongaiYosyo_amn_std = DBHelper.GetDecimal(stdData("CONSTANT01"))
                                    End If
                                Case Else
                                    SongaiYosyo_amn_std = 0
                                    stdData = Entity.T070SigStgMst.FindByPrimaryKey("56", "3")
                                    If Not stdData Is Nothing Then
                                        SongaiYosyo_amn_std = DBHelper.GetDecimal(stdData("CONSTANT01"))
                                    End If

                            End Select

                            sbWhere_input.AppendLine(" and daibiki_shinadai_kingaku <= " & SongaiYosyo_amn_std.ToString)
                            sbWhere_input.AppendLine(" ) or (")
                            sbWhere_input.AppendLine(dataForYusoKosuSyukuyaku)
                            sbWhere_input.AppendLine(" )) ")
                            sbWhere_input.AppendLine(" and daibiki_matome_kbn = '2'")

                            ' For a matching print number, only rows with a yuso_kosu that is null
                            ' or '1' pass.
                            If ypkFlg Then
                                sbWhere_input.AppendLine(" and (yuso_kosu is null or yuso_kosu = '1') ")
                            End If

                        Else
                            '動態＋単動代（日計集計コード＝”1:一括集計）
                            sbWhere_input.AppendLine(" and daibiki_shinadai_kingaku > 0 ")


                            ' Under matome "1" the bound comes from key "7" for kakitome "2" and
                            ' from key "6" otherwise. Rows must then have matome '1'.
                            Select Case workData.Head.kakitome_security_sbt
                                Case "2"
                                    SongaiYosyo_amn_std = 0
                                    stdData = Entity.T070SigStgMst.FindByPrimaryKey("56", "7")
                                    If Not stdData Is Nothing Then
                                        SongaiYosyo_amn_std = DBHelper.GetDecimal(stdData("CONSTANT01"))
                                    End If
                                Case Else
                                    SongaiYosyo_amn_std = 0
                                    stdData = Entity.T070SigStgMst.FindByPrimaryKey("56", "6")
                                    If Not stdData Is Nothing Then
                                        SongaiYosyo_amn_std = DBHelper.GetDecimal(stdData("CONSTANT01"))
                                    End If
                            End Select
                            sbWhere_input.AppendLine(" and daibiki_shinadai_kingaku <= " & SongaiYosyo_amn_std.ToString)
                            sbWhere_input.AppendLine(" and daibiki_matome_kbn = '1'")
                        End If

                    End If

                Else
                    ' Every non-manual type starts from yubin_sbt <> '0'. The clauses that follow
                    ' narrow the rows further by type.
                    sbWhere_input.AppendLine(" yubin_sbt <> '0' ")
                    '20150305
                    If workData.Head.yubin_sbt = "9" Then
                        '2015.03.18 ゆうパケット枠一般追加
                        Select Case m_YuPacketFlg
                            ' m_YuPacketFlg 1 keeps only type 9 rows whose haitatsushitei_sbt is
                            ' not '0'. 2 keeps non-9 rows plus type 9 rows with '0'. Any other
                            ' value adds nothing.
                            Case 1
                                sbWhere_input.AppendLine(" and yubin_sbt = '9' and haitatsushitei_sbt <> '0'  ")
                            Case 2
                                sbWhere_input.AppendLine(" and (yubin_sbt <> '9' or (yubin_sbt = '9' and haitatsushitei_sbt = '0'))  ")
                        End Select

                        Dim dt As DataTable = Nothing

                        ' When the print master's fuka_service_kbn is "0", rows with
                        ' haitatsushitei_sbt 6, 7 or 8 are left out.
                        dt = GetPrtLblCnfMst(workData.Head.print_no)
                        '送り状窓口コードに対応するＴ070を取得
                        If dt.Rows.Count > 0 AndAlso Core.ReplaceNullValueAsString(dt.Rows(0)("fuka_service_kbn"), String.Empty).Trim.Equals("0") Then
                            '配達指定種別でゆうパケット枠一般を設定している場合非対象
                            '(６：ゆうメール配達指定不可該当の場合＋郵便ふか付サービスを使用しない)
                            sbWhere_input.AppendLine(" and haitatsushitei_sbt not in ('6','7','8') ")
                        End If
                    End If
                    '20150305end

                    '配達指定ＹＭＤ2の選択が必須でない時そぐわないものははずす
                    If Not Me.Param.chkHaitatsuShiteiYMD2.Checked Then
                        '配達指定ＹＭＤにデータがあればそぐわない
                        If (workData.Head.yubin_sbt = "7" Or workData.Head.yubin_sbt = "8") Then
                            ' For types 7 and 8 with date 2 unchecked, a blank date-2 value
                            ' requires a stored date, and no chosen zone requires a stored zone.
                            If Me.Param.txtHaitatsuShiteiYMD2.Value.ToString.Equals(String.Empty) Then
                                sbWhere_input.AppendLine(" and not haitatsushitei_ymd is null")
                            End If
                            If Me.Param.cmbHaitatsuShiteiZonKbn2.SelectedIndex < 1 Then
                                sbWhere_input.AppendLine(" and not haitatsushitei_zon_kbn is null")
                            End If
                        End If
                    End If

                    ' Only kakitome "2" adds a condition here: songaiyosyo_amn must be null or at
                    ' most the key "2" bound.
                    Select Case workData.Head.kakitome_security_sbt
                        Case "1"
                        Case "2"
                            stdData = Entity.T070SigStgMst.FindByPrimaryKey("56", "2")
                            If Not stdData Is Nothing Then
                                SongaiYosyo_amn_std = DBHelper.GetDecimal(stdData("CONSTANT01"))
                            End If
                            sbWhere_input.AppendLine(" and (songaiyosyo_amn is null")
                            sbWhere_input.AppendLine(" or (not songaiyosyo_amn is null and songaiyosyo_amn <= " & SongaiYosyo_amn_std.ToString & "))")
                    End Select

                    '連動・旧動態＋大届（端末日計集計コード＝" 1")
                    If workData.Head.daibiki_sbt = "1" Then
                        sbWhere_input.AppendLine(" and daibiki_shinadai_kingaku > 0 ")

                        ' The keys are "9", "10" and "8" for kakitome 1, 2 and any other value. If
                        ' the master row is missing, the bound keeps its earlier value, which is 0
                        ' unless the kakitome "2" step above set it.
                        Select Case workData.Head.kakitome_security_sbt
                            Case "1"
                                stdData = Entity.T070SigStgMst.FindByPrimaryKey("56", "9")
                                If Not stdData Is Nothing Then
                                    SongaiYosyo_amn_std = DBHelper.GetDecimal(stdData("CONSTANT01"))
                                End If
                            Case "2"
                                stdData = Entity.T070SigStgMst.FindByPrimaryKey("56", "10")
                                If Not stdData Is Nothing Then
                                    SongaiYosyo_amn_std = DBHelper.GetDecimal(stdData("CONSTANT01"))
                                End If
                            Case Else
                                stdData = Entity.T070SigStgMst.FindByPrimaryKey("56", "8")
                                If Not stdData Is Nothing Then
                                    SongaiYosyo_amn_std = DBHelper.GetDecimal(stdData("CONSTANT01"))
                                End If
                        End Select

                        sbWhere_input.AppendLine(" and daibiki_shinadai_kingaku <= " & SongaiYosyo_amn_std.ToString)
                    End If
                    '20150305
                    'ゆうパケットの時厚さ区分に設定がある場合NG
                    If Me.Param.chkThickness.Checked = False AndAlso workData.Head.yubin_sbt = "9" Then
                        ' For type 9 with no thickness chosen, rows must already have a size_kbn.
                        sbWhere_input.AppendLine(" and not size_kbn is null ")
                    End If
                    '20150305 end

                    '重量が指定されていない場合
                    If Me.Param.chkJuryo.Checked = False Then
                        '重量の範囲外はスキップ
                        ' The clause limits the stored weight by type: type 1 allows null or up to
                        ' 3000, types 2 and 7 up to 50, types 3 and 8 up to 4000. Other types get
                        ' no clause.
                        sbWhere_input.AppendLine(GetIsAvailableJuryo(workData.Head.yubin_sbt))
                    End If
                End If

                '上の共通部分に対し連動等を追加
                'その他
                If Me.Param.chkEtc.Checked = True Then
                    ' These conditions apply only when one date of a pair is set. They exclude
                    ' type 0 rows whose stored partner date would end up on the wrong side of the
                    ' new date. The dates are eight-digit yyyyMMdd text, so string order is the
                    ' same as date order.
                    Select Case workData.Head.yubin_sbt
                        Case "0"
                            '配送予定日
                            If Me.Param.chkHassoYoteiYMD.Checked And Not Me.Param.chkHaitatsuShiteiYMD1.Checked Then
                                sbWhere_input.AppendLine(" and (haitatsushitei_ymd is null ")
                                sbWhere_input.AppendLine(" or (not haitatsushitei_ymd is null ")
                                sbWhere_input.AppendLine(" and haitatsushitei_ymd >= '" & Me.Param.txtHassoYoteiYMD.Text.Trim.Replace("/", String.Empty) & "')")
                                sbWhere_input.AppendLine(" ) ")
                            End If
                            '配達指定ＹＭＤ１
                            If Me.Param.chkHaitatsuShiteiYMD1.Checked And Not Me.Param.chkHassoYoteiYMD.Checked Then
                                sbWhere_input.AppendLine(" and (haisoyoteidd_ymd is null ")
                                sbWhere_input.AppendLine(" or (not haisoyoteidd_ymd is null ")
                                sbWhere_input.AppendLine(" and haisoyoteidd_ymd <= '" & Me.Param.txtHaitatsuShiteiYMD1.Text.Trim.Replace("/", String.Empty) & "')")
                                sbWhere_input.AppendLine(" ) ")
                            End If
                            '日付の逆転
                            '出荷期限日
                            If Me.Param.chkSyukkaKigenYMD.Checked And Not Me.Param.chkTochakuKigenYMD.Checked Then
                                sbWhere_input.AppendLine(" and (tochaku_kigen_ymd is null ")
                                sbWhere_input.AppendLine(" or (not tochaku_kigen_ymd is null ")
                                sbWhere_input.AppendLine(" and tochaku_kigen_ymd >= '" & Me.Param.txtSyukkaKigenYMD.Text.Trim.Replace("/", String.Empty) & "')")
                                sbWhere_input.AppendLine(" ) ")
                            End If
                            '期限内到着必着日
                            If Me.Param.chkTochakuKigenYMD.Checked And Not Me.Param.chkSyukkaKigenYMD.Checked Then
                                sbWhere_input.AppendLine(" and (syukka_kigen_ymd is null ")
                                sbWhere_input.AppendLine(" or (not syukka_kigen_ymd is null ")
                                sbWhere_input.AppendLine(" and syukka_kigen_ymd <= '" & Me.Param.txtTochakuKigenYMD.Text.Trim.Replace("/", String.Empty) & "')")
                                sbWhere_input.AppendLine(" ) ")
                            End If
                        ' For types 7 and 8, a new ship date also excludes every row that has no
                        ' delivery date at all.
                        Case "7", "8"
                            '配送予定日
                            If Me.Param.chkHassoYoteiYMD.Checked And Not Me.Param.chkHaitatsuShiteiYMD2.Checked Then
                                sbWhere_input.AppendLine(" and not haitatsushitei_ymd is null ")
                                sbWhere_input.AppendLine(" and haitatsushitei_ymd >= '" & Me.Param.txtHassoYoteiYMD.Text.Trim.Replace("/", String.Empty) & "'")
                            End If
                            '配達指定ＹＭＤ２
                            If Me.Param.chkHaitatsuShiteiYMD2.Checked And Not Me.Param.chkHassoYoteiYMD.Checked And Not Me.Param.txtHaitatsuShiteiYMD2.Text.Equals(String.Empty) Then
                                sbWhere_input.AppendLine(" and (haisoyoteidd_ymd is null ")
                                sbWhere_input.AppendLine(" or (not haisoyoteidd_ymd is null ")
                                sbWhere_input.AppendLine(" and haisoyoteidd_ymd <= '" & Me.Param.txtHaitatsuShiteiYMD2.Text.Trim.Replace("/", String.Empty) & "')")
                                sbWhere_input.AppendLine(" ) ")
                            End If
                        Case "9"
                            ' Type '6' rows must have a delivery date between the ship date plus 2
                            ' days and plus 11 days. With a ship date on day 10 of a month, that
                            ' is day 12 to day 21. Other types pass.
                            If Me.Param.chkHassoYoteiYMD.Checked = True AndAlso Not Me.Param.txtHassoYoteiYMD.Text.Trim = String.Empty Then
                                '配送予定年月日あり>=3日後あり<=12日後（入力された年月日が１２桁）
                                '2日後・・・３日後
                                '11日後・・・12日後
                                Dim YubinDate As DateTime
                                If Me.Param.txtHassoYoteiYMD.Text.Contains("/") Then
                                    YubinDate = DBHelper.GetDateTime(Me.Param.txtHassoYoteiYMD.Value)
                                Else
                                    Dim intYubinDate As Integer = 0
                                    intYubinDate = DBHelper.GetInt(Me.Param.txtHassoYoteiYMD.Value)
                                    ' An eight-digit integer is split into yyyy/MM/dd by the
                                    ' numeric custom format, where each # stands for one digit,
                                    ' before it is parsed as a date.
                                    YubinDate = DBHelper.GetDateTime(intYubinDate.ToString("####/##/##"))
                                End If

                                sbWhere_input.AppendLine(" and (haitatsushitei_sbt is null ")
                                sbWhere_input.AppendLine(" or (not haitatsushitei_sbt is null ")
                                sbWhere_input.AppendLine(" and (haitatsushitei_sbt <> '6' ")
                                sbWhere_input.AppendLine(" or (haitatsushitei_sbt = '6' ")
                                sbWhere_input.AppendLine(" and haitatsushitei_ymd >= '" & YubinDate.AddDays(2).ToString("yyyyMMdd") & "'")
                                sbWhere_input.AppendLine(" and haitatsushitei_ymd <= '" & YubinDate.AddDays(11).ToString("yyyyMMdd") & "'")
                                sbWhere_input.AppendLine(" )))) ")
                            End If
                    End Select
                End If

                ' The three print-number exclusions are added last, so every earlier clause is
                ' limited by them.
                sbWhere_input.AppendLine(sWhereNotPrintNo)
                sbWhere_input.AppendLine(sWhereNotIttaiPicking)
                sbWhere_input.AppendLine(sWhereNotIttaiPaid)

                WriteTraceLog.WriteTraceLog("Update Where", sbWhere_input.ToString)

                Dim drTarget As DataRow()
                ' drTarget holds the rows that get the new values.
                drTarget = Me.m_SelectData.Select(sbWhere_input.ToString)


                ' This extra filter picks the rows for the input_hojo_kbn change. Type "0" rows
                ' also need a sender name, zip and address, and no notice flag may be set without
                ' its mail address.
                sbWhere_input.AppendLine(" and (yubin_sbt <> '0' or (yubin_sbt = '0' ")
                sbWhere_input.AppendLine(" and not ((goirai_kokyaku1_nm is null or (not goirai_kokyaku1_nm is null and goirai_kokyaku1_nm = '')) ")
                sbWhere_input.AppendLine(" and (goirai_kokyaku2_nm is null or (not goirai_kokyaku2_nm is null and goirai_kokyaku2_nm = ''))) ")
                sbWhere_input.AppendLine(" and not (goirai_kokyaku_zip is null or (not goirai_kokyaku_zip is null and goirai_kokyaku_zip = '')) ")
                sbWhere_input.AppendLine(" and not ((goirai_kokyaku_adr1 is null or (not goirai_kokyaku_adr1 is null and goirai_kokyaku_adr1 = '')) ")
                sbWhere_input.AppendLine(" and (goirai_kokyaku_adr2 is null or (not goirai_kokyaku_adr2 is null and goirai_kokyaku_adr2 = '')) ")
                sbWhere_input.AppendLine(" and (goirai_kokyaku_adr3 is null or (not goirai_kokyaku_adr3 is null and goirai_kokyaku_adr3 = ''))) ")
                sbWhere_input.AppendLine(" and not ((todoke_mail1_adr is null or (not todoke_mail1_adr is null and todoke_mail1_adr = '')) ")
                sbWhere_input.AppendLine(" and (todoke_haitatsumail_kbn = '1' or todoke_saihaitatsumail_kbn = '1' or todoke_kyokudomemail_kbn = '1')) ")
                sbWhere_input.AppendLine(" and not ((goirai_mail1_adr is null or (not goirai_mail1_adr is null and goirai_mail1_adr = '')) ")
                sbWhere_input.AppendLine(" and goirai_todokemail_kbn = '1') ")
                sbWhere_input.AppendLine(" )) ")
                ' The recipient name, zip and address checks sit outside the yubin_sbt group, so
                ' they apply to rows of every type.
                sbWhere_input.AppendLine(" and not ((todoke_kokyaku1_nm is null or (not todoke_kokyaku1_nm is null and todoke_kokyaku1_nm = '')) ")
                sbWhere_input.AppendLine(" and (todoke_kokyaku2_nm is null or (not todoke_kokyaku2_nm is null and todoke_kokyaku2_nm = ''))) ")
                sbWhere_input.AppendLine(" and not (todoke_kokyaku_zip is null or (not todoke_kokyaku_zip is null and todoke_kokyaku_zip = '')) ")
                sbWhere_input.AppendLine(" and not ((todoke_kokyaku_adr1 is null or (not todoke_kokyaku_adr1 is null and todoke_kokyaku_adr1 = '')) ")
                sbWhere_input.AppendLine(" and (todoke_kokyaku_adr2 is null or (not todoke_kokyaku_adr2 is null and todoke_kokyaku_adr2 = '')) ")
                sbWhere_input.AppendLine(" and (todoke_kokyaku_adr3 is null or (not todoke_kokyaku_adr3 is null and todoke_kokyaku_adr3 = ''))) ")
                WriteTraceLog.WriteTraceLog("UpdateInput Where", sbWhere_input.ToString)
                ' drDeliveryAddress is drTarget's filter with more conditions, so it is a subset
                ' of drTarget.
                Dim drDeliveryAddress As DataRow() = Me.m_SelectData.Select(sbWhere_input.ToString)

                If drTarget.Length > 0 Then
                    '更新対象データが存在
                    UpdateDataCount = drTarget.Length

                    'B031524
                    Dim dtForSQL1 As New DataTable                          '比較用
                    Dim rowCount1 As Integer = 0

                    dtForSQL1.Columns.Add("sort_seq")
                    dtForSQL1.Columns.Add("value01")

                    Dim dtForSQL2 As New DataTable
                    dtForSQL2.Columns.Add("sort_seq")
                    dtForSQL2.Columns.Add("value01")

                    ' sort_seq simply counts from 0. value01 carries kanri_no, which is the column
                    ' SetWhere's EXISTS matches on.
                    For Each dr As DataRow In drTarget
                        dtForSQL1.Rows.Add(New Object() {rowCount1, Core.ReplaceNullValueAsString(dr("kanri_no"), String.Empty)})

                        ' drDeliveryAddress is never longer than drTarget, so this index check
                        ' lets every one of its rows through.
                        If rowCount1 < drDeliveryAddress.Length Then
                            dtForSQL2.Rows.Add(New Object() {rowCount1, Core.ReplaceNullValueAsString(drDeliveryAddress(rowCount1)("kanri_no"), String.Empty)})
                        End If

                        rowCount1 = rowCount1 + 1
                    Next
                    ' The work table is rewritten under "_U" for all targets and under "_UI" for
                    ' the address subset. The UPDATE statements then join through these entries.
                    If dtForSQL1.Rows.Count > 0 Then
                        'すでに登録されているデータをクリア後、登録する
                        UpdateT070WrkTblFwdDat(dtForSQL1, PrgId & "_U")
                    End If
                    ' An empty dtForSQL2 still deletes the old "_UI" entries, so the
                    ' input_hojo_kbn update below then matches no rows.
                    If dtForSQL1.Rows.Count > 0 Then
                        'すでに登録されているデータをクリア後、登録する
                        UpdateT070WrkTblFwdDat(dtForSQL2, PrgId & "_UI")
                    End If
                    ' SetWhere leaves "@" in the alias. Replacing it with "2" targets
                    ' T070DpcPlnTrxHer_2.
                    sWherePrint = SetWhere(PrgId & "_U")

                    ' Under SQL null logic, a row whose haitatsushitei_sbt is null fails "not ... in"
                    ' and "not ... =", so it is updated only when sWhereHaitatsuShitei is 1=1. For
                    ' types 7 and 8, rows already at '3' are left out.
                    UpdateTable(dAccess, 2, htImptSetting, sWherePrint.Replace("@", "2") & " and " & sWhereHaitatsuShitei)

                    ' Each table is updated only when it has at least one column. UpdateTable
                    ' relies on this, since an empty SET list is never built.
                    For jcount1 As Integer = 1 To 3
                        If htitemDetail(jcount1).Count > 0 Then
                            UpdateTable(dAccess, jcount1, htitemDetail(jcount1), sWherePrint.Replace("@", jcount1.ToString))
                        End If
                    Next

                    sWherePrint = SetWhere(PrgId & "_UI")
                    ' The "_UI" set moves input_hojo_kbn from 1 or 2 to 3 on table 3 only.
                    UpdateTable(dAccess, 3, htInputCharge, sWherePrint.Replace("@", "3") & " and " & sWhereInput)

                    'updateflgが立つようにする
                    For jcount1 As Integer = 0 To drTarget.Length - 1
                        Dim sColumnName As String

                        For i As Integer = 1 To 3
                            For jCount2 As Integer = 0 To htitemDetail(i).Count - 1
                                sColumnName = htitemDetail(i).Keys(jCount2).ToString
                                ' The values just written are copied into the in-memory rows as
                                ' well, so UpdateUnchin recomputes from the new values without
                                ' reading the database again. htImptSetting is not copied.
                                drTarget(jcount1)(sColumnName) = htitemDetail(i).Item(sColumnName)
                            Next
                        Next
                        ' This flag marks a row as changed in m_SelectData. The chkEtc-only path
                        ' later recomputes charges for every row that carries it.
                        drTarget(jcount1)("updateflg") = "1"
                    Next
                    ' Charges are recomputed only for drTarget, using the values just copied into
                    ' each row.
                    UpdateUnchin(dAccess, drTarget, argWaitingForm)
                End If

            Else
                'その他の時
                'updateflgがすでに立っているデータはスキップ
                If Param.chkEtc.Checked = True Then
                    'その他の数だけ繰り返し
                    For j As Integer = 0 To 7

                        'その都度初期化
                        For jcount1 As Integer = 1 To 3
                            ' New tables are created on each pass so that every pass writes only
                            ' its own field.
                            htitemDetail(jcount1) = New Hashtable
                        Next

                        ' A pass runs its queries only when its box is checked. Unchecked items
                        ' skip the database entirely.
                        Dim flg_exist_other As Boolean = False
                        Dim sbWhere_input_other As New System.Text.StringBuilder
                        ' The clause is seeded with " 1=1 " so that every condition after it can
                        ' start with " and ".
                        sbWhere_input_other.AppendLine(" 1=1 ")

                        Select Case j
                            Case 0
                                '配送予定年月日
                                If Me.Param.chkHassoYoteiYMD.Checked Then
                                    ' Unlike the combined pass, the ship date is written even when
                                    ' it is blank. This pass has no yubin_sbt filter, so rows of
                                    ' every type receive it.
                                    flg_exist_other = True
                                    '項目（０）
                                    htitemDetail(1).Add("haisoyoteidd_ymd", Me.Param.txtHassoYoteiYMD.Value.ToString.Trim.Replace("/", String.Empty))
                                    ' This is the same type '6' window as in the combined pass:
                                    ' the delivery date must fall between the ship date plus 2
                                    ' days and plus 11 days.
                                    If Not Me.Param.txtHassoYoteiYMD.Text.Trim = String.Empty Then
                                        Dim YubinDate As DateTime

                                        If Me.Param.txtHassoYoteiYMD.Text.Contains("/") Then
                                            YubinDate = DBHelper.GetDateTime(Me.Param.txtHassoYoteiYMD.Value)
                                        Else
                                            Dim intYubinDate As Integer = 0
                                            intYubinDate = DBHelper.GetInt(Me.Param.txtHassoYoteiYMD.Value)
                                            YubinDate = DBHelper.GetDateTime(intYubinDate.ToString("####/##/##"))
                                        End If

                                        sbWhere_input_other.AppendLine(" and (haitatsushitei_sbt is null ")
                                        sbWhere_input_other.AppendLine(" or (not haitatsushitei_sbt is null ")
                                        sbWhere_input_other.AppendLine(" and (haitatsushitei_sbt <> '6' ")
                                        sbWhere_input_other.AppendLine(" or (haitatsushitei_sbt = '6' ")
                                        sbWhere_input_other.AppendLine(" and haitatsushitei_ymd >= '" & YubinDate.AddDays(2).ToString("yyyyMMdd") & "'")
                                        sbWhere_input_other.AppendLine(" and haitatsushitei_ymd <= '" & YubinDate.AddDays(11).ToString("yyyyMMdd") & "'")
                                        sbWhere_input_other.AppendLine(" )))) ")
                                    End If
                                    ' When neither delivery-date box is checked, a row's stored
                                    ' delivery date must be null or not earlier than the new ship
                                    ' date.
                                    If Not Me.Param.chkHaitatsuShiteiYMD1.Checked And _
                                       Not Me.Param.chkHaitatsuShiteiYMD2.Checked Then
                                        sbWhere_input_other.AppendLine(" and (haitatsushitei_ymd is null ")
                                        sbWhere_input_other.AppendLine(" or (not haitatsushitei_ymd is null ")
                                        sbWhere_input_other.AppendLine(" and haitatsushitei_ymd >= '" & Me.Param.txtHassoYoteiYMD.Text.Trim.Replace("/", String.Empty) & "')")
                                        sbWhere_input_other.AppendLine(" ) ")
                                    End If
                                End If
                            Case 1
                                '出荷期限日
                                If Me.Param.chkSyukkaKigenYMD.Checked Then
                                    flg_exist_other = True
                                    '項目（0）
                                    htitemDetail(1).Add("syukka_kigen_ymd", Me.Param.txtSyukkaKigenYMD.Value.ToString.Trim.Replace("/", String.Empty))

                                    '郵便区分が「速達郵便物配達前」かつ期限内到着必着日が未選択の時
                                    '出荷期限日 が入力されていた場合にそれよりあとの物には出荷期限日を書かない
                                    sbWhere_input_other.AppendLine(" and yubin_sbt = '0' ")
                                    If Not Me.Param.chkTochakuKigenYMD.Checked Then
                                        sbWhere_input_other.AppendLine(" and (tochaku_kigen_ymd is null ")
                                        sbWhere_input_other.AppendLine(" or (not tochaku_kigen_ymd is null ")
                                        sbWhere_input_other.AppendLine(" and tochaku_kigen_ymd >= '" & Me.Param.txtSyukkaKigenYMD.Text.Trim.Replace("/", String.Empty) & "')")
                                        sbWhere_input_other.AppendLine(" ) ")
                                    End If
                                End If
                            Case 2
                                '期限内到着必着日
                                If Me.Param.chkTochakuKigenYMD.Checked Then
                                    flg_exist_other = True
                                    '項目（0）
                                    htitemDetail(1).Add("tochaku_kigen_ymd", Me.Param.txtTochakuKigenYMD.Value.ToString.Trim.Replace("/", String.Empty))
                                    '郵便区分が「速達郵便物配達前」かつ出荷期限日が未選択の時
                                    '期限内到着必着日 が入力されていた場合にそれよりあとの物には出荷期限日を書かない
                                    sbWhere_input_other.AppendLine(" and yubin_sbt = '0' ")
                                    If Not Me.Param.chkSyukkaKigenYMD.Checked Then
                                        sbWhere_input_other.AppendLine(" and (syukka_kigen_ymd is null ")
                                        sbWhere_input_other.AppendLine(" or (not syukka_kigen_ymd is null ")
                                        sbWhere_input_other.AppendLine(" and syukka_kigen_ymd <= '" & Me.Param.txtTochakuKigenYMD.Text.Trim.Replace("/", String.Empty) & "')")
                                        sbWhere_input_other.AppendLine(" ) ")
                                    End If
                                End If

                            Case 3
                                'サイズ区分
                                If Me.Param.chkSizeKbn.Checked Then
                                    flg_exist_other = True
                                    '項目（1）
                                    htitemDetail(2).Add("size_kbn", Core.ReplaceNullValueAsString(Me.Param.cmbSizeKbn.SelectedValue, String.Empty).Trim)
                                    'サイズは郵便区分が「手動」のものに反映されることが想定されるが
                                    '郵便区分が『手動』のものを１件でも含む送り状情報の場合、
                                    sbWhere_input_other.AppendLine(" and yubin_sbt = '0' ")
                                    '保険区分がサイズエリアに該当しない場合はスキップ
                                    If Not Core.ReplaceNullValueAsString(Me.Param.cmbSizeKbn.SelectedValue, String.Empty).Trim.Equals(String.Empty) Then
                                        Dim HoreiSbt As String = GetExistsHoreiSbt(Core.ReplaceNullValueAsString(Me.Param.cmbSizeKbn.SelectedValue, String.Empty).Trim)
                                        If HoreiSbt.Equals(String.Empty) Then
                                            ' No allowed horei means no row qualifies. A blank
                                            ' size skips the horei filter altogether.
                                            sbWhere_input_other.AppendLine(" and 1=2 ")
                                        Else
                                            sbWhere_input_other.AppendLine(" and horei_sbt in (" & HoreiSbt & ")")
                                        End If
                                    End If
                                End If
                            Case 4
                                '厚さ区分
                                If Me.Param.chkThickness.Checked Then
                                    flg_exist_other = True
                                    '項目（1）
                                    htitemDetail(2).Add("size_kbn", Core.ReplaceNullValueAsString(Me.Param.cmbThickness.SelectedValue, String.Empty).Trim)
                                    ' Thickness writes size_kbn on type 9 rows only.
                                    sbWhere_input_other.AppendLine(" and yubin_sbt = '9' ")
                                End If
                            Case 5
                                '重量
                                If Me.Param.chkJuryo.Checked Then
                                    flg_exist_other = True
                                    Dim JuryoValue As Object = DBNull.Value
                                    If Not Me.Param.txtJuryo.Value.ToString.Replace(",", String.Empty).Trim.Equals(String.Empty) Then
                                        JuryoValue = Decimal.Parse(Me.Param.txtJuryo.Value.ToString.Replace(",", String.Empty).Trim)
                                    End If
                                    htitemDetail(2).Add("shohin_jyuryo_amn", JuryoValue)


                                    '郵便区分がブランク"0"= 手動input_hojo_kbn) = 4

                                    '内容量超過等，当物が入っている時

                                    sbWhere_input_other.AppendLine(" and yubin_sbt <> '0' ")
                                    ' This lists the types whose limit allows the weight. A weight
                                    ' of 60 gives "'1','3','4','5','8','9'", because 2 and 7 stop
                                    ' at 50. Types 4 and 9 always pass, so the list is never
                                    ' empty.
                                    Dim JuryoYubinSbtList As String = Me.GetIsAvailableJuryo(Core.ReplaceNullValueAsLong(Me.Param.txtJuryo.Value.ToString.Replace(",", String.Empty), 0))
                                    If Not JuryoYubinSbtList.Equals(String.Empty) Then
                                        sbWhere_input_other.AppendLine(" and yubin_sbt in (" & JuryoYubinSbtList & ")")
                                    End If
                                End If
                            Case 6
                                '配達指定ＹＭＤ１
                                If Me.Param.chkHaitatsuShiteiYMD1.Checked Then
                                    flg_exist_other = True
                                    ' This follows the same date-1 rules as the combined pass,
                                    ' with blanks cleared only when m_hoji is False.
                                    If Not Me.Param.txtHaitatsuShiteiYMD1.Value.ToString.Trim.Replace("/", String.Empty).Equals(String.Empty) Then
                                        htitemDetail(2).Add("haitatsushitei_ymd", Me.Param.txtHaitatsuShiteiYMD1.Value.ToString.Trim.Replace("/", String.Empty))
                                    Else
                                        '保持する場合はそれ以外
                                        If Me.m_hoji = False Then
                                            htitemDetail(2).Add("haitatsushitei_ymd", String.Empty)
                                        End If
                                    End If
                                    If Me.Param.cmbHaitatsuShiteiZonKbn1.SelectedIndex > 0 Then
                                        htitemDetail(2).Add("haitatsushitei_zon_kbn", Core.ReplaceNullValueAsString(Me.Param.cmbHaitatsuShiteiZonKbn1.SelectedValue, String.Empty).Trim)
                                        ' Choosing a zone also resets the cvs fields on table 3,
                                        ' but only once per pass.
                                        If ((htitemDetail(3).Contains("cvs_hanbetsu_cd")) = False) Then
                                            htitemDetail(3).Add("cvs_hanbetsu_cd", "0")
                                            htitemDetail(3).Add("cvs_gyosya_cd", String.Empty)
                                            htitemDetail(3).Add("cvs_cvs_cd", String.Empty)
                                            htitemDetail(3).Add("cvs_tenpo_cd", String.Empty)
                                        End If
                                    Else
                                        If Me.m_hoji = False Then
                                            htitemDetail(2).Add("haitatsushitei_zon_kbn", String.Empty)
                                        End If
                                    End If

                                    '郵便区分が「速達郵便物配達前」かつ配送予定年月日が未選択の時
                                    '配達指定　ＹＭＤ１  が入力されていた場合にそれよりあとの物には配送予定日を書かない

                                    sbWhere_input_other.AppendLine(" and yubin_sbt = '0' ")
                                    ' Type "0" only. Without a new ship date, a row's stored ship
                                    ' date must be null or not later than the new delivery date 1.
                                    If Not Me.Param.chkHassoYoteiYMD.Checked And Not Me.Param.txtHaitatsuShiteiYMD1.Text.Equals(String.Empty) Then
                                        sbWhere_input_other.AppendLine(" and (haisoyoteidd_ymd is null ")
                                        sbWhere_input_other.AppendLine(" or (not haisoyoteidd_ymd is null ")
                                        sbWhere_input_other.AppendLine(" and haisoyoteidd_ymd <= '" & Me.Param.txtHaitatsuShiteiYMD1.Text.Trim.Replace("/", String.Empty) & "')")
                                        sbWhere_input_other.AppendLine(" ) ")
                                    End If


                                End If
                            Case 7
                                If Me.Param.chkHaitatsuShiteiYMD2.Checked Then
                                    flg_exist_other = True
                                    '配達指定ＹＭＤ２
                                    If Not Me.Param.txtHaitatsuShiteiYMD2.Value.ToString.Trim.Replace("/", String.Empty).Equals(String.Empty) Then
                                        htitemDetail(2).Add("haitatsushitei_ymd", Me.Param.txtHaitatsuShiteiYMD2.Value.ToString.Trim.Replace("/", String.Empty))
                                    Else
                                        ' A blank date 2 writes nothing. Instead it limits the
                                        ' pass to rows that already have a delivery date, and the
                                        ' zone is handled the same way.
                                        sbWhere_input_other.AppendLine(" and not haitatsushitei_ymd is null ")
                                    End If
                                    If Me.Param.cmbHaitatsuShiteiZonKbn2.SelectedIndex > 0 Then
                                        htitemDetail(2).Add("haitatsushitei_zon_kbn", Core.ReplaceNullValueAsString(Me.Param.cmbHaitatsuShiteiZonKbn2.SelectedValue, String.Empty).Trim)
                                    Else
                                        sbWhere_input_other.AppendLine(" and not haitatsushitei_zon_kbn is null ")
                                    End If

                                    ' Date 2 goes only to type 7 and 8 rows.
                                    sbWhere_input_other.AppendLine(" and yubin_sbt in ('7','8') ")

                                    '配送予定年月日の選択が必須でない場合
                                    '配達指定YMD2にデータが有ればそれよりあとの物には配送予定日を書かない
                                    If Not Me.Param.chkHassoYoteiYMD.Checked And Not Me.Param.txtHaitatsuShiteiYMD2.Text.Equals(String.Empty) Then
                                        sbWhere_input_other.AppendLine(" and (haisoyoteidd_ymd is null ")
                                        sbWhere_input_other.AppendLine(" or (not haisoyoteidd_ymd is null ")
                                        sbWhere_input_other.AppendLine(" and haisoyoteidd_ymd <= '" & Me.Param.txtHaitatsuShiteiYMD2.Text.Trim.Replace("/", String.Empty) & "')")
                                        sbWhere_input_other.AppendLine(" ) ")
                                    End If
                                End If
                        End Select

                        ' The pass uses the same steps as the combined path: the exclusion
                        ' clauses, the target and address filters, the work table and the UPDATE
                        ' statements.
                        If flg_exist_other = True Then
                            sbWhere_input_other.AppendLine(sWhereNotPrintNo)
                            sbWhere_input_other.AppendLine(sWhereNotIttaiPicking)
                            sbWhere_input_other.AppendLine(sWhereNotIttaiPaid)
                            WriteTraceLog.WriteTraceLog("Update Where", sbWhere_input_other.ToString)
                            Dim drTarget As DataRow()
                            ' The targets are computed again for each pass, so a row can be
                            ' matched, and have its updateflg set, by several passes.
                            drTarget = Me.m_SelectData.Select(sbWhere_input_other.ToString)

                            'でーた追加
                            sbWhere_input_other.AppendLine(" and (yubin_sbt <> '0' or (yubin_sbt = '0' ")
                            sbWhere_input_other.AppendLine(" and not ((goirai_kokyaku1_nm is null or (not goirai_kokyaku1_nm is null and goirai_kokyaku1_nm = '')) ")
                            sbWhere_input_other.AppendLine(" and (goirai_kokyaku2_nm is null or (not goirai_kokyaku2_nm is null and goirai_kokyaku2_nm = ''))) ")
                            sbWhere_input_other.AppendLine(" and not (goirai_kokyaku_zip is null or (not goirai_kokyaku_zip is null and goirai_kokyaku_zip = '')) ")
                            sbWhere_input_other.AppendLine(" and not ((goirai_kokyaku_adr1 is null or (not goirai_kokyaku_adr1 is null and goirai_kokyaku_adr1 = '')) ")
                            sbWhere_input_other.AppendLine(" and (goirai_kokyaku_adr2 is null or (not goirai_kokyaku_adr2 is null and goirai_kokyaku_adr2 = '')) ")
                            sbWhere_input_other.AppendLine(" and (goirai_kokyaku_adr3 is null or (not goirai_kokyaku_adr3 is null and goirai_kokyaku_adr3 = ''))) ")
                            sbWhere_input_other.AppendLine(" and not ((todoke_mail1_adr is null or (not todoke_mail1_adr is null and todoke_mail1_adr = '')) ")
                            sbWhere_input_other.AppendLine(" and (todoke_haitatsumail_kbn = '1' or todoke_saihaitatsumail_kbn = '1' or todoke_kyokudomemail_kbn = '1')) ")
                            sbWhere_input_other.AppendLine(" and not ((goirai_mail1_adr is null or (not goirai_mail1_adr is null and goirai_mail1_adr = '')) ")
                            sbWhere_input_other.AppendLine(" and goirai_todokemail_kbn = '1') ")
                            sbWhere_input_other.AppendLine(" )) ")
                            sbWhere_input_other.AppendLine(" and not ((todoke_kokyaku1_nm is null or (not todoke_kokyaku1_nm is null and todoke_kokyaku1_nm = '')) ")
                            sbWhere_input_other.AppendLine(" and (todoke_kokyaku2_nm is null or (not todoke_kokyaku2_nm is null and todoke_kokyaku2_nm = ''))) ")
                            sbWhere_input_other.AppendLine(" and not (todoke_kokyaku_zip is null or (not todoke_kokyaku_zip is null and todoke_kokyaku_zip = '')) ")
                            sbWhere_input_other.AppendLine(" and not ((todoke_kokyaku_adr1 is null or (not todoke_kokyaku_adr1 is null and todoke_kokyaku_adr1 = '')) ")
                            sbWhere_input_other.AppendLine(" and (todoke_kokyaku_adr2 is null or (not todoke_kokyaku_adr2 is null and todoke_kokyaku_adr2 = '')) ")
                            sbWhere_input_other.AppendLine(" and (todoke_kokyaku_adr3 is null or (not todoke_kokyaku_adr3 is null and todoke_kokyaku_adr3 = ''))) ")
                            WriteTraceLog.WriteTraceLog("UpdateInput Where", sbWhere_input_other.ToString)
                            Dim drDeliveryAddress As DataRow() = Me.m_SelectData.Select(sbWhere_input_other.ToString)

                            If drTarget.Length > 0 Then
                                'B031524
                                Dim dtForSQL1 As New DataTable
                                Dim rowCount1 As Integer = 0

                                dtForSQL1.Columns.Add("sort_seq")
                                dtForSQL1.Columns.Add("value01")

                                Dim dtForSQL2 As New DataTable
                                dtForSQL2.Columns.Add("sort_seq")
                                dtForSQL2.Columns.Add("value01")

                                For Each dr As DataRow In drTarget
                                    dtForSQL1.Rows.Add(New Object() {rowCount1, Core.ReplaceNullValueAsString(dr("kanri_no"), String.Empty)})

                                    If rowCount1 < drDeliveryAddress.Length Then
                                        dtForSQL2.Rows.Add(New Object() {rowCount1, Core.ReplaceNullValueAsString(drDeliveryAddress(rowCount1)("kanri_no"), String.Empty)})
                                    End If
                                    rowCount1 = rowCount1 + 1
                                Next
                                If dtForSQL1.Rows.Count > 0 Then
                                    'すでに登録されているデータをクリア後、登録する
                                    UpdateT070WrkTblFwdDat(dtForSQL1, PrgId & "_U")
                                End If

                                If dtForSQL1.Rows.Count > 0 Then
                                    'すでに登録されているデータをクリア後、登録する
                                    UpdateT070WrkTblFwdDat(dtForSQL2, PrgId & "_UI")
                                End If

                                sWherePrint = SetWhere(PrgId & "_U")

                                For jcount1 As Integer = 1 To 3
                                    If htitemDetail(jcount1).Count > 0 Then
                                        UpdateTable(dAccess, jcount1, htitemDetail(jcount1), sWherePrint.Replace("@", jcount1.ToString))
                                    End If
                                Next
                                sWherePrint = SetWhere(PrgId & "_UI")
                                UpdateTable(dAccess, 3, htInputCharge, sWherePrint.Replace("@", "3") & " and " & sWhereInput)

                                'updateflgが立つようにする
                                For jcount1 As Integer = 0 To drTarget.Length - 1
                                    Dim sColumnName As String
                                    For i As Integer = 1 To 3
                                        For jCount2 As Integer = 0 To htitemDetail(i).Count - 1
                                            sColumnName = htitemDetail(i).Keys(jCount2).ToString
                                            drTarget(jcount1)(sColumnName) = htitemDetail(i).Item(sColumnName)
                                        Next
                                    Next
                                    ' Rows touched by any pass are marked here. Charges are
                                    ' recomputed once for all of them after the loop.
                                    drTarget(jcount1)("updateflg") = "1"
                                Next
                            End If
                        End If
                    Next

                    'その他の更新
                    Dim updTarget As DataRow()
                    ' updateflg is never reset in this class, so rows flagged by an earlier
                    ' UpdateDB call on the same object are recomputed again here.
                    updTarget = Me.m_SelectData.Select("updateflg = '1'")
                    If updTarget.Length > 0 Then
                        '更新対象データが存在
                        UpdateDataCount = updTarget.Length

                        UpdateUnchin(dAccess, updTarget, argWaitingForm)

                    End If

                End If

            End If

            'コミット
            dAccess.Commit()
            ret = True

        Catch ex As Exception
            ' The error is logged and the transaction rolled back, and the method returns False.
            ' No exception reaches the caller.
            WriteErrLog.WriteErrLog(ex, False)
            'ロールバック
            dAccess.Rollback()
        Finally
            ' The DataAccess is disposed on success and on failure alike.
            dAccess.Dispose()

        End Try

        Return ret

    End Function

    ''' <summary>
    ''' 一括変更の種類に見合ったWhere区を作成
    ''' </summary>
    ''' <param name="argPrgId"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetWhere(ByVal argPrgId As String) As String

        ' Builds an EXISTS test that ties an alias to the work-table entries stored under argPrgId
        ' for this machine. Unlike the constructor's fragment, it has no leading AND.
        Dim sbWhere As New System.Text.StringBuilder
        sbWhere.AppendLine(" EXISTS( ")
        sbWhere.AppendLine(" SELECT 1 FROM T070WrkTblFwdDat ")
        sbWhere.AppendLine(" WHERE T070WrkTblFwdDat.process_id = " & SqlHelper.GetSqlCharForString(argPrgId))
        sbWhere.AppendLine(" AND T070WrkTblFwdDat.machine_id = " & SqlHelper.GetSqlCharForString(jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.MachineId))
        ' "@" is left as a placeholder. Callers replace it with 1, 2 or 3, which gives
        ' T070DpcPlnTrxHer_1 to _3.
        sbWhere.AppendLine(" AND T070WrkTblFwdDat.value01=" & " T070DpcPlnTrxHer_@.kanri_no ")
        sbWhere.AppendLine(" ) ")

        Return sbWhere.ToString

    End Function

    ''' <summary>
    ''' 引数で指定されたテーブルの指定された列を、選択されている行に限り更新する
    ''' </summary>
    ''' <param name="dAccess">データベースアクセス</param>
    ''' <param name="iTable">XX列</param>
    ''' <param name="UpdateColumn">XX列</param>
    ''' <param name="sWhere">XX列〜XX列</param>
    ''' <remarks></remarks>
    Private Sub UpdateTable(ByVal dAccess As DataAccess, ByVal iTable As Integer, ByVal UpdateColumn As Hashtable, ByVal sWhere As String)
        ' Builds and runs one UPDATE on DataAccess's transaction. iTable picks the alias and
        ' sWhere limits the rows. Exceptions are passed on, and the query is disposed only when no
        ' exception occurs.
        Dim sql As New StringBuilder

        Dim TableName As String
        Dim columnName As String
        Dim StrCamma As String

        ' Index 0 is empty, so table numbers 1 to 3 map directly to their names.
        Dim TableNameList As String() = {"", "T070DpcPlnTrxHer_1", "T070DpcPlnTrxHer_2", "T070DpcPlnTrxHer_3"}
        TableName = TableNameList(iTable)

        sql.AppendLine(" UPDATE " & TableName & " SET ")
        ' The first column is written after a space and each later one after a comma. For example,
        ' two columns give " a = x" and then ",b = y".
        StrCamma = " "

        ' Every caller in this class passes at least one column, so the SET list is never empty.
        For i As Integer = 0 To UpdateColumn.Count - 1
            columnName = UpdateColumn.Keys(i).ToString
            sql.AppendLine(" " & StrCamma & columnName & " = " & SqlHelper.GetSqlCharForString(UpdateColumn(columnName), False, True))
            StrCamma = ","
        Next

        '更新対象を取得するための条件(先に取得とする)
        If TableName = "T070DpcPlnTrxHer_3" Then
            sql.AppendLine(" ,koshin_ymd = " & SqlHelper.ConvertSqlDate())
        End If

        ' "1=1" lets sWhere be appended with AND. An empty sWhere would update every row of the
        ' table.
        sql.AppendLine(" WHERE 1=1 ")

        If sWhere.Equals(String.Empty) = False Then
            sql.AppendLine(" AND " & sWhere)
        End If
        Dim query As PreparedQuery = Nothing
            Try
                query = dAccess.CreatePreparedQuery(sql.ToString)
                query.ExecuteNoQuery()
            Catch ex As Exception
                Throw ex
            End Try
        If query IsNot Nothing Then query.Dispose()

    End Sub

    ''' <summary>
    ''' 選択されたゆうパック制約が、対象となるゆうパック制約か調べる
    ''' </summary>
    ''' <param name="yubinsbt"></param>
    ''' <param name="juryo"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsAvailableJuryo(ByVal yubinsbt As String, ByVal juryo As Long) As Boolean
        ' Weight limits by type are 3000 for 1, 50 for 2 and 7, 4000 for 3 and 8, and 1000 for 5.
        ' Any other type accepts any weight.
        Dim Res As Boolean = False

        Select Case yubinsbt
            Case "1"
                If juryo <= 3000 Then
                    Res = True
                End If
            Case "2", "7"
                If juryo <= 50 Then
                    Res = True
                End If
            Case "3", "8"
                If juryo <= 4000 Then
                    Res = True
                End If
            Case "5"
                If juryo <= 1000 Then
                    Res = True
                End If
            Case Else
                Res = True
        End Select

        Return Res
    End Function

    ''' <summary>
    ''' 重量の限界を超える郵便区分ではない場合柵に行し
    ''' 超えていればなにもかかない限界を超えればスキップが正しい意味だが
    ''' 超えていないデータを抽出して書き込んでいるため逆の表現をしている
    ''' </summary>
    ''' <param name="juryo">比較対象</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetIsAvailableJuryo(ByVal juryo As Long) As String
        ' Overloads are chosen by argument type: a Long weight lands here and returns an IN list,
        ' while a String type returns a clause.
        Dim Res As String = String.Empty
        ' Type 6 is not listed, so the weight pass never selects type 6 rows.
        Dim Yubinsbt() As String = {"1", "2", "3", "4", "5", "7", "8", "9"}
        Dim comma As String = String.Empty
        For i As Integer = 0 To Yubinsbt.Length - 1
            If IsAvailableJuryo(Yubinsbt(i), juryo) Then
                Res = Res & comma & "'" & Yubinsbt(i) & "'"
                comma = ","
            End If
        Next

        Return Res
    End Function

    ''' <summary>
    ''' 重量の限界を超えるかを調べるためのwhere文を返す
    ''' 直接の該当文字列ではなく枠スキップとするのか
    ''' 書き込み条件とするのかによって”IS NOT”
    ''' </summary>
    ''' <param name="yubinsbt">郵便区分</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetIsAvailableJuryo(ByVal yubinsbt As String) As String
        ' There is no type 5 clause here, even though IsAvailableJuryo limits type 5 to 1000.
        Dim sWhere As String = String.Empty
        Select Case yubinsbt
            Case "1"
                sWhere = " and (shohin_jyuryo_amn is null or (not shohin_jyuryo_amn is null and shohin_jyuryo_amn <= 3000)) "
            Case "2", "7"
                sWhere = " and (shohin_jyuryo_amn is null or (not shohin_jyuryo_amn is null and shohin_jyuryo_amn <= 50)) "
            Case "3", "8"
                sWhere = " and (shohin_jyuryo_amn is null or (not shohin_jyuryo_amn is null and shohin_jyuryo_amn <= 4000)) "

        End Select

        Return sWhere
    End Function

    ''' <summary>
    ''' 限界を超えて枠スキップする場合のwhere文
    ''' スキップする限界枠外の郵便区分＋枠内に重量がないか超えているもの
    ''' </summary>
    ''' <param name="yubinsbt"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetIsAvailableJuryoNG(ByVal yubinsbt As String) As String
        ' This is the complement of the clause overload, matching rows over the limit. It has no
        ' leading "and" and is empty for types without a limit.
        Dim sWhere As String = String.Empty
        Select Case yubinsbt
            Case "1"
                sWhere = " not shohin_jyuryo_amn is null and shohin_jyuryo_amn > 3000 "
            Case "2", "7"
                sWhere = " not shohin_jyuryo_amn is null and shohin_jyuryo_amn > 50 "
            Case "3", "8"
                sWhere = " not shohin_jyuryo_amn is null and shohin_jyuryo_amn > 4000 "
        End Select

        Return sWhere
    End Function

    ''' <summary>
    ''' 日計集計コードの取得
    ''' </summary>
    ''' <param name="argT070DpcPlnTrxHerData">引数を直接変えています</param>
    ''' <remarks></remarks>
    Public Function getDaibikiMatomeKbn(ByVal argT070DpcPlnTrxHerData As Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData) As String
        ' Returns "0" when there is no daibiki. Otherwise it returns the code chosen by the
        ' BizCommon lookup for input_kbn, with "1" on any failure or unknown case. Blank identity
        ' fields on the argument's Head are filled before the lookups run.
        Dim retDaibikiMatomeKbn As String

        If argT070DpcPlnTrxHerData.Head.daibiki_sbt = "0" Then
            '代引き区分が”なし”の時は””をセット
            retDaibikiMatomeKbn = "0"
        Else
            ' The BizCommon and member-link lookups need these three fields, so blanks are filled
            ' from SystemContext.
            If Core.ReplaceNullValueAsString(argT070DpcPlnTrxHerData.Head.com_member_id, "").Trim = "" Then
                argT070DpcPlnTrxHerData.Head.com_member_id = jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.ComMemberID
            End If

            If Core.ReplaceNullValueAsString(argT070DpcPlnTrxHerData.Head.com_pc_id, "").Trim = "" Then
                argT070DpcPlnTrxHerData.Head.com_pc_id = jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.ComPcID
            End If

            If Core.ReplaceNullValueAsString(argT070DpcPlnTrxHerData.Head.login_user_id, "").Trim = "" Then
                argT070DpcPlnTrxHerData.Head.login_user_id = jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.LoginUserID
            End If

            '支社連携拠点取得SQL（Select_Check共通）にて取得する（取得された文字列をそのままセット）
            Dim DaibikiKahi As Boolean
            Dim dtT021TransmitDataZen As New DataTable

            Dim drT021Office As DataRow = Nothing
            Dim return_Daibiki_Code As String = String.Empty
            Dim dtT021TransmitData As New DataTable
            Dim dtT021OfficeZen As New DataTable


            ' Within this class the argument comes from _GetDataForPrintNo, whose input_kbn is
            ' only "3", "4" or empty. So here only the first case and Case Else are reached.
            Select Case argT070DpcPlnTrxHerData.Head.input_kbn
                Case "1", "2", "3", "4" '・手動、その他（ゆうパケット以外）
                    '・手動 input_hojo_kbn) = 3
                    'input_kbn = 手動 & kanrl_no.Len = 12
                    'input_kbn を見ず、送り状種別「手動」取扱種別「訂正」で更新される項目と代引区分「代引」により
                    If Biz.BizCommon.GetDaibikiKbnStandard(argT070DpcPlnTrxHerData, drT021Office, dtT021TransmitData, return_Daibiki_Code, Biz.BizCommon.GETKIND.Daibiki) = False Then
                        ' A failed lookup falls back to "1", and a "1" never gets the yobi9_kbn
                        ' check.
                        retDaibikiMatomeKbn = "1"
                    Else
                        ' A "2" result with a print number becomes "1" when that print number's
                        ' master row has yobi9_kbn "1".
                        If return_Daibiki_Code.Equals("2") _
                            AndAlso String.IsNullOrEmpty(argT070DpcPlnTrxHerData.Head.print_no) = False Then

                            If m_PrtLblCnfMstData Is Nothing Then
                                m_PrtLblCnfMstData = Entity.T070PrtLblCnfMst.GetPrintNoData(argT070DpcPlnTrxHerData, String.Empty)
                            End If
                            ' The print number is quoted directly into a DataTable filter. Only
                            ' the first matching master row is read.
                            Dim drs_Prt_Lbl_Cnf_Mst() As DataRow = m_PrtLblCnfMstData.Select("comprint_no = '" & argT070DpcPlnTrxHerData.Head.print_no & "'")
                            If drs_Prt_Lbl_Cnf_Mst.Length > 0 Then
                                If Core.ReplaceNullValueAsString(drs_Prt_Lbl_Cnf_Mst(0)("yobi9_kbn"), String.Empty).Trim.Equals("1") Then
                                    return_Daibiki_Code = "1"
                                End If
                            End If

                        End If

                        retDaibikiMatomeKbn = return_Daibiki_Code
                    End If

                Case "5"
                    'input_kbn = 出荷
                    '出荷の場合　input_hojo_kbn) = 4
                    If Biz.BizCommon.GetDaibikiKbnSyukka(argT070DpcPlnTrxHerData, drT021Office, dtT021TransmitData, return_Daibiki_Code, Biz.BizCommon.GETKIND.Daibiki) = False Then
                        retDaibikiMatomeKbn = "1"
                    Else
                        If return_Daibiki_Code.Equals("2") _
                            AndAlso String.IsNullOrEmpty(argT070DpcPlnTrxHerData.Head.print_no) = False Then

                            If m_PrtLblCnfMstData Is Nothing Then
                                m_PrtLblCnfMstData = Entity.T070PrtLblCnfMst.GetPrintNoData(argT070DpcPlnTrxHerData, String.Empty)
                            End If
                            Dim drs_Prt_Lbl_Cnf_Mst() As DataRow = m_PrtLblCnfMstData.Select("comprint_no = '" & argT070DpcPlnTrxHerData.Head.print_no & "'")
                            If drs_Prt_Lbl_Cnf_Mst.Length > 0 Then
                                If Core.ReplaceNullValueAsString(drs_Prt_Lbl_Cnf_Mst(0)("yobi9_kbn"), String.Empty).Trim.Equals("1") Then
                                    return_Daibiki_Code = "1"
                                End If
                            End If

                        End If

                        retDaibikiMatomeKbn = return_Daibiki_Code
                    End If

                Case "7"
                    'input_kbn = 出荷

                    '連動、旧動態の更新データ
                    'ここでは、連動と動態の処理だけを行う
                    Dim drT070MemberLinDic As DataRow = Entity.T070MemberLinDic.GetMemberLinDic(argT070DpcPlnTrxHerData.Head.com_member_id, argT070DpcPlnTrxHerData.Head.com_pc_id, argT070DpcPlnTrxHerData.Head.login_user_id)

                    '行数が0件だった場合は処理しないように条件に加えるようにする
                    If Not drT070MemberLinDic Is Nothing Then

                        ' "1" uses the branch-link lookup and "2" uses the other lookup. Any other
                        ' value shows an error and returns "1".
                        If drT070MemberLinDic("siten_ren_kahi_kbn").ToString = "1" Then
                            '〇遷移先が連動処理の場合

                            '連動処理
                            '支店連携拠点取得SQL（Select_Check共通）にて取得する（取得された文字列をそのままセット）
                            DaibikiKahi = Biz.BizCommon.GetDaibikiKbnShitenCyokusetsu(argT070DpcPlnTrxHerData, drT021Office, dtT021TransmitData, dtT021OfficeZen, return_Daibiki_Code, Biz.BizCommon.GETKIND.Daibiki)

                            If DaibikiKahi = False Then
                                retDaibikiMatomeKbn = "1"
                            Else
                                If return_Daibiki_Code.Equals("2") _
                                  AndAlso String.IsNullOrEmpty(argT070DpcPlnTrxHerData.Head.print_no) = False Then

                                    If m_PrtLblCnfMstData Is Nothing Then
                                        m_PrtLblCnfMstData = Entity.T070PrtLblCnfMst.GetPrintNoData(argT070DpcPlnTrxHerData, String.Empty)
                                    End If
                                    Dim drs_Prt_Lbl_Cnf_Mst() As DataRow = m_PrtLblCnfMstData.Select("comprint_no = '" & argT070DpcPlnTrxHerData.Head.print_no & "'")
                                    If drs_Prt_Lbl_Cnf_Mst.Length > 0 Then
                                        If Core.ReplaceNullValueAsString(drs_Prt_Lbl_Cnf_Mst(0)("yobi9_kbn"), String.Empty).Trim.Equals("1") Then
                                            return_Daibiki_Code = "1"
                                        End If
                                    End If

                                End If
                                retDaibikiMatomeKbn = return_Daibiki_Code
                            End If

                        ElseIf drT070MemberLinDic("siten_ren_kahi_kbn").ToString = "2" Then
                            '〇遷移先が動態の場合
                            '旧動態処理
                            '動態取得SQL（Select_Check共通）にて取得する（取得された文字列をそのままセット）
                            DaibikiKahi = Biz.BizCommon.GetDaibikiKbnZenkoku(argT070DpcPlnTrxHerData, drT021Office, dtT021TransmitData, dtT021OfficeZen, dtT021TransmitDataZen, return_Daibiki_Code, Biz.BizCommon.GETKIND.Daibiki)

                            If DaibikiKahi = False Then
                                retDaibikiMatomeKbn = "1"
                            Else
                                If return_Daibiki_Code.Equals("2") _
                                    AndAlso String.IsNullOrEmpty(argT070DpcPlnTrxHerData.Head.print_no) = False Then

                                    If m_PrtLblCnfMstData Is Nothing Then
                                        m_PrtLblCnfMstData = Entity.T070PrtLblCnfMst.GetPrintNoData(argT070DpcPlnTrxHerData, String.Empty)
                                    End If
                                    Dim drs_Prt_Lbl_Cnf_Mst() As DataRow = m_PrtLblCnfMstData.Select("comprint_no = '" & argT070DpcPlnTrxHerData.Head.print_no & "'")
                                    If drs_Prt_Lbl_Cnf_Mst.Length > 0 Then
                                        If Core.ReplaceNullValueAsString(drs_Prt_Lbl_Cnf_Mst(0)("yobi9_kbn"), String.Empty).Trim.Equals("1") Then
                                            return_Daibiki_Code = "1"
                                        End If
                                    End If

                                End If

                                retDaibikiMatomeKbn = return_Daibiki_Code
                            End If

                        Else
                            MessageBox.Show(Utility.MessageManger.GetMessage("E0742019048"), _
                                "エラー", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)
                            retDaibikiMatomeKbn = "1"
                        End If

                    Else
                        ' When no member-link row is found, the method logs the problem and
                        ' returns "1" without showing a message.
                        WriteTraceLog.WriteTraceLog("論理矛盾", "支店連携可否区分が取得できませんでした。")
                        retDaibikiMatomeKbn = "1"
                    End If

                Case Else
                    WriteTraceLog.WriteTraceLog("論理矛盾", "argData.Head.input_kbn（画面の種別）が存在しません。")
                    retDaibikiMatomeKbn = "1"

            End Select

        End If

        Return retDaibikiMatomeKbn
    End Function

    ''' <summary>
    ''' 運賃再計算
    ''' </summary>
    ''' <param name="dAccess">Connection</param>
    ''' <param name="drs">再計算対象レコード配列</param>
    ''' <remarks></remarks>
    Private Sub UpdateUnchin(ByVal dAccess As DataAccess, ByVal drs As DataRow(), ByVal argWaitingForm As WaitingForm)

        ' Recomputes and stores the charges for each given row, and updates the waiting form in
        ' steps of ten percent.
        Dim DoneCount As Integer = 0
        Dim AllCount As Integer = drs.Length
        Dim DispKoushin As Integer = 0

        ' 0 is padded to "  0", which keeps the percentage three characters wide.
        argWaitingForm.SetMessage("一括変更処理中．．． " & DispKoushin.ToString.PadLeft(3, " "c) & "%")

        For Each dr As DataRow In drs

            Dim T070DpcPlnTrxHerData As Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData = Nothing
            ' The structure is built from the in-memory row, so it reflects the values UpdateDB
            ' has just written.
            T070DpcPlnTrxHerData = Entity.T070DpcPlnTrxHer.CreateTransactionStructure(dr)

            '運賃計算
            Dim ResultUnchin As Utility.IUnchinResult = CalculateUnchin(T070DpcPlnTrxHerData)

            Dim htUnchinResultH As New Hashtable
            Dim htShikiiJyuryo As New Hashtable

            ' Types other than 0 and 9 with no weight, or a weight of 0, get all amounts zeroed
            ' and shikii_jyuryo "0", without using the calculated result.
            If Utility.Core.ReplaceNullValueAsLong(T070DpcPlnTrxHerData.Head.shohin_jyuryo_amn, 0) = 0 And _
               T070DpcPlnTrxHerData.Head.yubin_sbt <> "0" And _
               T070DpcPlnTrxHerData.Head.yubin_sbt <> "9" Then
                '重量NGの時は金額をクリア(郵便区分がブランク"0"= 手動、「9」＝ゆうパケットの時かつ重量入力がされていない時)
                htUnchinResultH = SetUnchinResultNG()

                If T070DpcPlnTrxHerData.Head.yubin_sbt <> "0" Then
                    htShikiiJyuryo.Add("shikii_jyuryo", "0")
                End If

            ElseIf ResultUnchin.Result = True AndAlso TypeOf ResultUnchin Is Utility.YuPackUnchinResult Then
                Dim YuPackResult As Utility.YuPackUnchinResult = CType(ResultUnchin, Utility.YuPackUnchinResult)
                'ゆうパック運賃結果
                htUnchinResultH = SetUnchinResult(YuPackResult)

            ElseIf ResultUnchin.Result = True AndAlso TypeOf ResultUnchin Is Utility.YubinUnchinResult Then
                Dim YuubinResult As Utility.YubinUnchinResult = CType(ResultUnchin, Utility.YubinUnchinResult)
                'ゆうビン運賃結果
                htUnchinResultH = SetUnchinResult(YuubinResult)

                ' Only the yubin result supplies a threshold weight. The YuPack path leaves
                ' shikii_jyuryo unchanged.
                htShikiiJyuryo.Add("shikii_jyuryo", YuubinResult.sikichi_jyuryo_amn.ToString)

            Else
                ' A failed result zeroes the amounts, and it sets shikii_jyuryo "0" for any type
                ' other than "0".
                htUnchinResultH = SetUnchinResultNG()
                If T070DpcPlnTrxHerData.Head.yubin_sbt <> "0" Then
                    htShikiiJyuryo.Add("shikii_jyuryo", "0")
                End If

            End If
            'T070
            UpdateTable(dAccess, 3, htUnchinResultH, "kanri_no = " & SqlHelper.GetSqlCharForString(Core.ReplaceNullValueAsString(dr("kanri_no"), String.Empty)))
            If htShikiiJyuryo.Count > 0 Then
                UpdateTable(dAccess, 2, htShikiiJyuryo, "kanri_no = " & SqlHelper.GetSqlCharForString(Core.ReplaceNullValueAsString(dr("kanri_no"), String.Empty)))
            End If

            DoneCount = DoneCount + 1

            '進捗状況反映は10％刻みとする
            If DispKoushin <> ((DoneCount * 100) \ AllCount \ 10) * 10 Then
                DispKoushin = ((DoneCount * 100) \ AllCount \ 10) * 10
                argWaitingForm.SetMessage("一括変更処理中．．． " & DispKoushin.ToString.PadLeft(3, " "c) & "%")
            End If
        Next

    End Sub

    ''' <summary>
    ''' 運賃計算
    ''' </summary>
    ''' <param name="data">運賃を計算したいデータが詰まった、Structure</param>
    ''' <returns>IUnchinResult（Interface)</returns>
    ''' <remarks></remarks>
    Private Function CalculateUnchin(ByVal data As Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData) As Utility.IUnchinResult

        ' Blank identity fields are filled so that CreateUnchinParameter's lookups and the
        ' calculator receive them.
        If Utility.Core.ReplaceNullValueAsString(data.Head.com_member_id, "").Trim = "" Then
            data.Head.com_member_id = jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.ComMemberID
        End If

        If Utility.Core.ReplaceNullValueAsString(data.Head.com_pc_id, "").Trim = "" Then
            data.Head.com_pc_id = jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.ComPcID
        End If

        If Utility.Core.ReplaceNullValueAsString(data.Head.login_user_id, "").Trim = "" Then
            data.Head.login_user_id = jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.LoginUserID
        End If

        Dim unchinParam As Utility.IUnchinParameter
        Dim UnchinKahi As Boolean = False

        ' CreateUnchinParameter both builds the parameter and sets UnchinKahi. CalculateUnchinNG
        ' receives the same parameter when UnchinKahi is False.
        unchinParam = CreateUnchinParameter(data, UnchinKahi)
        If UnchinKahi = True Then
            Return Utility.UnchinCalculator.CalculateUnchin(unchinParam)

        End If
        Return Utility.UnchinCalculator.CalculateUnchinNG(unchinParam)

    End Function

    ''' <summary>
    ''' 運賃計算用のパラメータを作成
    ''' </summary>
    ''' <param name="data">運賃計算をもとに作りたいデータ</param>
    ''' <param name="UnchinKahi">運賃計算可否</param>
    ''' <returns>作成された運賃計算結果パラメータオブジェクト</returns>
    ''' <remarks></remarks>
    Private Function CreateUnchinParameter(ByVal data As Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData, ByRef UnchinKahi As Boolean) As Utility.IUnchinParameter
        ' Type "0" builds a YuPack parameter and every other type builds a yubin parameter.
        ' UnchinKahi turns True only when the needed lookups succeed and their flags allow it.
        UnchinKahi = False

        If data.Head.yubin_sbt = "0" Then
            'ゆうパックの時

            Dim paramYP As New Utility.YuPackUnchinParameter
            Dim dtT021TransmitData As New DataTable
            Dim drT021Office As DataRow = Nothing
            Dim return_Daibiki_Code As String = String.Empty
            Dim DaibikiKahi As Boolean = False

            ' The codes start empty, so the parameter is complete even when no lookup fills them.
            paramYP.kamotsushohin_cd = ""
            paramYP.EntCod = ""
            paramYP.BEsCod = ""
            paramYP.Dep001Cod = ""
            paramYP.Dep002Cod = ""
            paramYP.sashidashi_ken_jis = String.Empty
            paramYP.sashidashi_shiku_jis = String.Empty

            '20150612 ゆうパック追加
            If Utility.Core.ReplaceNullValueAsString(data.Head.field_yobi05, "").Trim = "1" Then
                ' field_yobi05 "1" sets over_25kg_kbn to "2" on the row data itself.
                data.Head.over_25kg_kbn = "2"
            End If

            ' Here input_kbn comes from the stored row, not from the dialog. Values other than 1,
            ' 3, 5 and 7 leave DaibikiKahi False, so pricing is not allowed.
            Select Case data.Head.input_kbn
                'ゆうパックの設定
                Case "1", "3" ' ・手動
                    '・手動 input_hojo_kbn) = 3
                    'input_kbn = 手動

                    DaibikiKahi = Biz.BizCommon.GetDaibikiKbnStandard(data, drT021Office, dtT021TransmitData, return_Daibiki_Code, Biz.BizCommon.GETKIND.Unchin)
                    If DaibikiKahi = True Then

                        paramYP.kamotsushohin_cd = drT021Office("kamotsu_shohin_cd").ToString
                        paramYP.EntCod = dtT021TransmitData.Rows(0)("fpd_ent_cod").ToString
                        paramYP.BEsCod = dtT021TransmitData.Rows(0)("fpd_bes_cod").ToString
                        paramYP.Dep001Cod = dtT021TransmitData.Rows(0)("fpd_dep001_cod").ToString
                        paramYP.Dep002Cod = dtT021TransmitData.Rows(0)("fpd_dep002_cod").ToString

                        '差出人→事業所請求先コード(複郵便事業所コード）
                        Dim dt As DataTable = GetT021OfficeData(dtT021TransmitData.Rows(0)("fd_LbrCorCod").ToString, dtT021TransmitData.Rows(0)("fd_LbrOBsCod").ToString)

                        If dt.Rows.Count > 0 Then
                            paramYP.sashidashi_ken_jis = dt.Rows(0)("AllPfcCod").ToString
                            paramYP.sashidashi_shiku_jis = dt.Rows(0)("CtyDivWadTwnVlgCod").ToString
                        End If
                    End If

                Case "5" ' 手動-＞出荷(ゆうパックの設定)
                    '出荷の場合　input_hojo_kbn) = 4
                    'input_kbn = 出荷

                    DaibikiKahi = Biz.BizCommon.GetDaibikiKbnSyukka(data, drT021Office, dtT021TransmitData, return_Daibiki_Code, Biz.BizCommon.GETKIND.Unchin)
                    If DaibikiKahi = True Then

                        paramYP.kamotsushohin_cd = drT021Office("kamotsu_shohin_cd").ToString
                        paramYP.EntCod = dtT021TransmitData.Rows(0)("fpd_ent_cod").ToString
                        paramYP.BEsCod = dtT021TransmitData.Rows(0)("fpd_bes_cod").ToString
                        paramYP.Dep001Cod = dtT021TransmitData.Rows(0)("fpd_dep001_cod").ToString
                        paramYP.Dep002Cod = dtT021TransmitData.Rows(0)("fpd_dep002_cod").ToString

                        '差出人→事業所請求先コード(複郵便事業所コード）
                        Dim dt As DataTable = GetT021OfficeData(dtT021TransmitData.Rows(0)("fd_LbrCorCod").ToString, dtT021TransmitData.Rows(0)("fd_LbrOBsCod").ToString)

                        If dt.Rows.Count > 0 Then
                            paramYP.sashidashi_ken_jis = dt.Rows(0)("AllPfcCod").ToString
                            paramYP.sashidashi_shiku_jis = dt.Rows(0)("CtyDivWadTwnVlgCod").ToString
                        End If
                    End If

                Case "7"
                    Dim dtT021TransmitDataZen As New DataTable
                    Dim dtT021OfficeZen As New DataTable

                    Dim drT070MemberLinDic As DataRow = Entity.T070MemberLinDic.GetMemberLinDic(data.Head.com_member_id, data.Head.com_pc_id, data.Head.login_user_id)
                    ' siten_ren_kahi_kbn "1" takes the codes from the branch office table, "2"
                    ' from the transmit data. Other values, or no link, disable pricing.
                    If drT070MemberLinDic IsNot Nothing AndAlso drT070MemberLinDic("siten_ren_kahi_kbn").ToString = "1" Then
                        '〇遷移先が連動処理の場合

                        '連動処理
                        '支店連携拠点取得SQL（Select_Check共通）にて取得する（取得された文字列をそのままセット）
                        DaibikiKahi = Biz.BizCommon.GetDaibikiKbnShitenCyokusetsu(data, drT021Office, dtT021TransmitData, dtT021OfficeZen, return_Daibiki_Code, Biz.BizCommon.GETKIND.Unchin)

                    ElseIf drT070MemberLinDic IsNot Nothing AndAlso drT070MemberLinDic("siten_ren_kahi_kbn").ToString = "2" Then
                        '〇遷移先が動態の場合

                        '旧動態処理
                        '動態取得SQL（Select_Check共通）にて取得する（取得された文字列をそのままセット）
                        DaibikiKahi = Biz.BizCommon.GetDaibikiKbnZenkoku(data, drT021Office, dtT021TransmitData, dtT021OfficeZen, dtT021TransmitDataZen, return_Daibiki_Code, Biz.BizCommon.GETKIND.Unchin)

                    Else
                        DaibikiKahi = False
                    End If

                    ' Branch-link rows take their codes from dtT021OfficeZen, while the other
                    ' lookup takes them from dtT021TransmitData and dtT021TransmitDataZen.
                    If DaibikiKahi = True Then
                        If drT070MemberLinDic("siten_ren_kahi_kbn").ToString = "1" Then
                            paramYP.kamotsushohin_cd = drT021Office("kamotsu_shohin_cd").ToString
                            paramYP.EntCod = dtT021OfficeZen.Rows(0)("ent_cod").ToString
                            paramYP.BEsCod = dtT021OfficeZen.Rows(0)("bes_cod").ToString
                            paramYP.Dep001Cod = dtT021OfficeZen.Rows(0)("dep001_cod").ToString
                            paramYP.Dep002Cod = dtT021OfficeZen.Rows(0)("dep002_cod").ToString

                            '差出人→事業所請求先コード(複郵便事業所コード）
                            If dtT021OfficeZen.Rows.Count > 0 Then
                                paramYP.sashidashi_ken_jis = dtT021OfficeZen.Rows(0)("shop_cop_cd").ToString
                                paramYP.sashidashi_shiku_jis = dtT021OfficeZen.Rows(0)("shop_cd").ToString
                            End If

                        Else
                            paramYP.kamotsushohin_cd = drT021Office("kamotsu_shohin_cd").ToString
                            paramYP.EntCod = dtT021TransmitData.Rows(0)("fpd_ent_cod").ToString
                            paramYP.BEsCod = dtT021TransmitData.Rows(0)("fpd_bes_cod").ToString
                            paramYP.Dep001Cod = dtT021TransmitData.Rows(0)("fpd_dep001_cod").ToString
                            paramYP.Dep002Cod = dtT021TransmitData.Rows(0)("fpd_dep002_cod").ToString
                            '差出人→事業所請求先コード(複郵便事業所コード）
                            If dtT021TransmitDataZen.Rows.Count > 0 Then
                                paramYP.sashidashi_ken_jis = dtT021TransmitDataZen.Rows(0)("InChrgCorCod").ToString
                                paramYP.sashidashi_shiku_jis = dtT021TransmitDataZen.Rows(0)("InChrgOBsCod").ToString
                            End If
                        End If
                    End If

            End Select

            '申請区分が立っている場合のみ運賃計算可とする
            If DaibikiKahi = True AndAlso dtT021TransmitData.Rows(0)("fpd_shinnsei098").ToString = "1" Then
                UnchinKahi = True
            End If

            paramYP.hassou_ymd = data.Head.haisoyoteidd_ymd.Trim.Replace("/", String.Empty)

            '配達先県ＪＩＳ・配達先住所ＪＩＳコードは取得済みチェック
            Dim todoke_jis As String = String.Empty

            SearchJisBridge.ShrJIS_GetJis(Utility.Core.ReplaceNullValueAsString(data.Head.todoke_kokyaku_tel, _
                                                            ""), _
                                                  Utility.Core.ReplaceNullValueAsString(data.Head.todoke_kokyaku_adr1, _
                                                            ""), _
                                                  Utility.Core.ReplaceNullValueAsString(data.Head.todoke_kokyaku_adr2, _
                                                            ""), _
                                                  Utility.Core.ReplaceNullValueAsString(data.Head.todoke_kokyaku_adr3, _
                                                            ""), todoke_jis)
            ' Only an 11-character code that is not all zeros is accepted, and its first 8
            ' characters are kept. For example, "12345678901" gives "12345678".
            If String.IsNullOrEmpty(todoke_jis) = False AndAlso todoke_jis <> "00000000000" AndAlso todoke_jis.Length = 11 Then
                paramYP.todoke_jis_cd = todoke_jis.Substring(0, 8)
            Else
                paramYP.todoke_jis_cd = String.Empty
            End If

            paramYP.motochaku_sbt = data.Head.motochaku_sbt
            paramYP.oufuku_sbt = "0"

            ' A fukurosyuka_ymd that parses as yyyyMMdd or yyyy/MM/dd sets oufuku_sbt to "1", and
            ' later sets yupack_oufukuwari_kbn to "1" as well.
            Dim OufukuYMD As String = data.Head.fukurosyuka_ymd.Trim
            Dim OufukuYMDResult As Date?
            Dim tmpOufukuYMD As DateTime = DateTime.Now
            If DateTime.TryParseExact(OufukuYMD, {"yyyyMMdd", "yyyy/MM/dd"}, _
                                      System.Globalization.CultureInfo.CurrentCulture, _
                                      System.Globalization.DateTimeStyles.AssumeLocal, _
                                  tmpOufukuYMD) Then
                paramYP.oufuku_sbt = "1"
                OufukuYMDResult = tmpOufukuYMD
            End If

            ' For daibiki with a successful lookup, code "2" gives daibiki 1 and tudodai 0, or 0
            ' and 1 when yobi9_kbn is "1". Other codes give 0 and 1. A failed lookup leaves both
            ' empty, and no daibiki gives 0 and 0.
            If data.Head.daibiki_sbt = "1" Then
                paramYP.daibiki_sbt = ""
                paramYP.tudodai_sbt = ""

                If DaibikiKahi = True Then
                    If return_Daibiki_Code = "2" Then
                        '日計短冊＝”1：発行する日計短冊集計コード＝”2：日付けを問わない)の場合
                        paramYP.daibiki_sbt = "1"
                        paramYP.tudodai_sbt = "0"

                        If m_PrtLblCnfMstData Is Nothing Then
                            m_PrtLblCnfMstData = Entity.T070PrtLblCnfMst.GetPrintNoData(data, String.Empty)
                        End If
                        Dim drs_Prt_Lbl_Cnf_Mst() As DataRow = m_PrtLblCnfMstData.Select("comprint_no = '" & data.Head.print_no & "'")
                        If drs_Prt_Lbl_Cnf_Mst.Length > 0 Then
                            If Core.ReplaceNullValueAsString(drs_Prt_Lbl_Cnf_Mst(0)("yobi9_kbn"), String.Empty).Trim.Equals("1") Then
                                paramYP.daibiki_sbt = "0"
                                paramYP.tudodai_sbt = "1"
                            End If
                        End If
                    Else
                        paramYP.daibiki_sbt = "0"
                        paramYP.tudodai_sbt = "1"
                    End If
                End If
            Else
                paramYP.daibiki_sbt = "0"
                paramYP.tudodai_sbt = "0"
            End If


            '保険種別
            paramYP.horei_sbt = data.Head.horei_sbt

            '空港利用区分・・・T061.空港（港）利用区分=データ．空港利用
            paramYP.kukoriyo_kbn = data.Head.kukoriyo_kbn

            'レジャー区分・・・T062.送り状1（ﾚｼﾞｬｰ）区分-＞データ．レジャー連携
            paramYP.leisure_kbn = data.Head.leisure_kbn

            '書留・セキュリティ種別
            paramYP.kakitome_security_sbt = data.Head.kakitome_security_sbt

            '本人種別 h_shubetsu
            paramYP.honnin_sbt = "0"

            '25ｋｇ以内？
            paramYP.over_25kg_kbn = "0"

            'サイズ区分
            If Not data.Head.size_kbn.Equals(String.Empty) Then
                ' Sizes are padded to three digits, for example "60" becomes "060".
                paramYP.size_kbn = data.Head.size_kbn.PadLeft(3, "0"c)
            Else
                paramYP.size_kbn = String.Empty
            End If

            '輸送個数
            Dim yuso_kosu As Integer = 0
            ' A count that cannot be parsed defaults to 1.
            If Integer.TryParse(data.Head.yuso_kosu, NumberStyles.Any, System.Globalization.CultureInfo.CurrentCulture, yuso_kosu) Then
                paramYP.yuso_kosu = yuso_kosu
            Else
                paramYP.yuso_kosu = 1
            End If

            '代引品代金額
            If paramYP.daibiki_sbt.Equals("0") AndAlso _
               paramYP.tudodai_sbt.Equals("0") Then
                ' The amounts are zero unless daibiki or tudodai is set, or when they cannot be
                ' parsed. The yuso_kosu local is reused as the parse target, which leaves
                ' paramYP.yuso_kosu unchanged.
                paramYP.daibiki_shinadai_kingaku = 0
            ElseIf Integer.TryParse(data.Head.daibiki_shinadai_kingaku, NumberStyles.Any, System.Globalization.CultureInfo.CurrentCulture, yuso_kosu) = False Then
                paramYP.daibiki_shinadai_kingaku = 0
            Else
                paramYP.daibiki_shinadai_kingaku = yuso_kosu
            End If

            '代引品消費税額
            If paramYP.daibiki_sbt.Equals("0") AndAlso _
               paramYP.tudodai_sbt.Equals("0") Then
                paramYP.daibiki_shinashohizei_kingaku = 0
            ElseIf Integer.TryParse(data.Head.daibiki_shinashohizei_kingaku, NumberStyles.Any, System.Globalization.CultureInfo.CurrentCulture, yuso_kosu) = False Then
                paramYP.daibiki_shinashohizei_kingaku = 0
            Else
                paramYP.daibiki_shinashohizei_kingaku = yuso_kosu
            End If

            '発送指定
            Dim dtT070PodStg As DataTable = Entity.T070PodStg.GetPodStgList(data.Head.com_member_id, _
                                                                            data.Head.com_pc_id, _
                                                                            data.Head.login_user_id)

            'B024772 2012/11/28 start
            If (Not dtT070PodStg Is Nothing) AndAlso (dtT070PodStg.Rows.Count > 0) Then
                ' Only hasso_kbn "2" gives sashidashi_kbn "1". Every other value, or no row at
                ' all, gives "0".
                If DBHelper.GetString(dtT070PodStg.Rows(0)("hasso_kbn")) = "0" Then
                    paramYP.sashidashi_kbn = "0"
                ElseIf DBHelper.GetString(dtT070PodStg.Rows(0)("hasso_kbn")) = "1" Then
                    paramYP.sashidashi_kbn = "0"
                ElseIf DBHelper.GetString(dtT070PodStg.Rows(0)("hasso_kbn")) = "2" Then
                    paramYP.sashidashi_kbn = "1"
                Else
                    paramYP.sashidashi_kbn = "0"
                End If
            Else
                paramYP.sashidashi_kbn = "0" 'デフォルト
            End If

            If OufukuYMDResult.HasValue Then
                paramYP.yupack_oufukuwari_kbn = "1"
            Else
                paramYP.yupack_oufukuwari_kbn = "0"
            End If

            paramYP.yupack_suryowari_kbn = "0"
            paramYP.yupack_fukusuwari_kbn = data.Head.yupack_fukusuwari_kbn
            paramYP.yupack_doitsuwari_kbn = data.Head.yupack_doitsuwari_kbn
            paramYP.yupack_seisakuwari_kbn = data.Head.yupack_seisakuwari_kbn

            Return paramYP

        Else
            ' The yubin parameter always goes through GetDaibikiKbnStandard, whatever the
            ' input_kbn.
            Dim paramYubin As New Utility.YubinUnchinParameter

            Dim drT021Office As DataRow = Nothing
            Dim dtT021TransmitData As New DataTable
            Dim return_Daibiki_Code As String = String.Empty
            Dim DaibikiKahi As Boolean = False

            DaibikiKahi = Biz.BizCommon.GetDaibikiKbnStandard(data, drT021Office, dtT021TransmitData, return_Daibiki_Code, Biz.BizCommon.GETKIND.Unchin)

            If DaibikiKahi = True Then

                ' Pricing is allowed only for input_kbn "2" or "4" after a successful lookup.
                If data.Head.input_kbn = "2" OrElse data.Head.input_kbn = "4" Then
                    'ゆうビンの代引き可否
                    '旧動態処理
                    '動態取得SQL（Select_Check共通）にて取得する（取得された文字列をそのままセット）
                    UnchinKahi = True
                End If
            End If


            paramYubin.hassou_ymd = data.Head.haisoyoteidd_ymd.Trim.Replace("/", String.Empty)
            paramYubin.com_member_id = data.Head.com_member_id
            paramYubin.com_pc_id = data.Head.com_pc_id
            paramYubin.login_group_id = data.Head.login_group_id
            paramYubin.login_user_id = data.Head.login_user_id
            paramYubin.yubin_sbt = data.Head.yubin_sbt
            'Bug-090_1
            paramYubin.yumail_spsiyo_kbn = "0"   'ゆうメール連携可否=缶0
            'Bug-090_1 end
            paramYubin.kakitome_security_sbt = data.Head.kakitome_security_sbt
            paramYubin.haitatsushitei_sbt = data.Head.haitatsushitei_sbt
            paramYubin.daibiki_sbt = data.Head.daibiki_sbt
            paramYubin.haiten_area = "0"
            paramYubin.haitatsushitei_yobi_sbt = "0"

            ' The hyphen is removed before the lookup. When no postal-code row is found,
            ' jigyoshoshishobako_kbn is not set.
            Dim todoke_yubin_no As String = data.Head.todoke_kokyaku_zip.Trim.Replace("-", String.Empty)
            Dim dtPostalCode As DataTable = Entity.T021PostalCodeList.SelectDataFromPostalCode(todoke_yubin_no)
            If dtPostalCode.Rows.Count > 0 Then
                paramYubin.jigyoshoshishobako_kbn = Utility.Core.ReplaceNullValueAsString(dtPostalCode.Rows(0)("BEsPrvMilBoxDiv"), String.Empty).Trim
            End If

            Dim SongaiYosyo_amn_STR As String = data.Head.songaiyosyo_amn.Trim
            Dim SongaiYosyo_amn As Integer = 0
            ' A songaiyosyo_amn that cannot be parsed becomes 0.
            If Integer.TryParse(SongaiYosyo_amn_STR, NumberStyles.Any, System.Globalization.CultureInfo.CurrentCulture, SongaiYosyo_amn) Then
                paramYubin.songaiyosyo_amn = SongaiYosyo_amn
            Else
                paramYubin.songaiyosyo_amn = 0
            End If

            Dim juryo_amn_STR As String = data.Head.shohin_jyuryo_amn.Trim
            Dim shohin_jyuryo_amn As Integer = 0
            ' TryParse only checks the text. The value used comes from Parse with commas removed,
            ' and text that cannot be parsed gives a weight of 0.
            If Integer.TryParse(juryo_amn_STR, NumberStyles.Any Or NumberStyles.AllowThousands, System.Globalization.CultureInfo.CurrentCulture, shohin_jyuryo_amn) Then
                shohin_jyuryo_amn = Integer.Parse(juryo_amn_STR.Replace(",", ""), NumberStyles.Any, System.Globalization.CultureInfo.CurrentCulture)

                If data.Head.field_yobi03.Trim = "1" Then
                    'Bug2300-29
                    If data.Head.yubin_sbt.Trim = "1" Then
                        '手動スマートレター
                        paramYubin.shohin_jyuryo_amn = 0
                    Else
                        paramYubin.shohin_jyuryo_amn = shohin_jyuryo_amn
                    End If
                Else
                    ' Types 1, 3 and 8 send 0 instead of any weight above 1000. For example, 1200
                    ' becomes 0 while 800 stays 800.
                    If data.Head.yubin_sbt = "1" OrElse _
                       data.Head.yubin_sbt = "3" OrElse _
                       data.Head.yubin_sbt = "8" Then
                        'スマートレターのとき
                        If shohin_jyuryo_amn > 1000 Then
                            paramYubin.shohin_jyuryo_amn = 0
                        Else
                            paramYubin.shohin_jyuryo_amn = shohin_jyuryo_amn
                        End If
                    Else
                        paramYubin.shohin_jyuryo_amn = shohin_jyuryo_amn
                    End If
                End If
            Else
                paramYubin.shohin_jyuryo_amn = 0
            End If

            Dim daibiki_shinadai_kingaku_STR As String = data.Head.daibiki_shinadai_kingaku.Trim
            Dim daibiki_shinadai_kingaku As Integer = 0
            If Integer.TryParse(daibiki_shinadai_kingaku_STR, NumberStyles.Any, System.Globalization.CultureInfo.CurrentCulture, daibiki_shinadai_kingaku) Then
                paramYubin.daibiki_shinadai_kingaku = daibiki_shinadai_kingaku
            Else
                paramYubin.daibiki_shinadai_kingaku = 0
            End If

            If data.Head.yubin_sbt = "9" Then
                'B025391-ゆうビン運賃計算-dEnd
                '厚さ区分設定時、T070SigStgMstより取得した値を渡すように修正
                Dim sKey As String = data.Head.size_kbn.Trim
                Dim sAtsusaSbt As String = String.Empty

                ' For type 9, the thickness value is CONSTANT01 of code group "65", keyed by
                ' size_kbn. A missing row sends an empty value.
                Dim drT070SigStgMst As DataRow = Entity.T070SigStgMst.FindByPrimaryKey("65", sKey)

                If Not drT070SigStgMst Is Nothing Then
                    sAtsusaSbt = DBHelper.GetString(drT070SigStgMst("CONSTANT01")).Trim
                End If
                paramYubin.atsusa_sbt = sAtsusaSbt
            Else
                paramYubin.atsusa_sbt = "" '2014/12/16 ゆうパケットの場合は空文字を設定　追加
            End If
            ' field_yobi03 is passed through as is, the same flag that decides the weight handling
            ' above.
            paramYubin.teikeigaikikakugai_flg = data.Head.field_yobi03.Trim

            Return paramYubin

        End If

    End Function

    ''' <summary>
    ''' 運賃計算結果→幾つかの値をハッシュテーブルに
    ''' </summary>
    ''' <param name="result">運賃計算結果</param>
    ''' <returns>DBに反映させたい値が設定されたハッシュテーブル</returns>
    ''' <remarks></remarks>
    Private Function SetUnchinResult(ByVal result As Utility.YuPackUnchinResult) As Hashtable
        ' These keys become table 3 column names in UpdateTable. The YuPack result also fills
        ' fukurounchin_amn, horei_amn, chosei_amn and unchinshohizei_amn, while the yubin result
        ' leaves those columns unchanged.
        Dim UnchinResult As New Hashtable

        UnchinResult.Add("unchin_amn", result.Unchin_amn.ToString)
        UnchinResult.Add("fukurounchin_amn", result.fukurounchin_amn.ToString)
        UnchinResult.Add("kihonryokin_amn", result.Kihonryokin_amn.ToString)
        UnchinResult.Add("warimashi_amn", result.Warimashi_amn.ToString)
        UnchinResult.Add("horei_amn", result.horei_amn.ToString)
        UnchinResult.Add("waribiki_amn", result.Waribiki_amn.ToString)
        UnchinResult.Add("yuubinsyokei_amn", result.Yuubinsyokei_amn.ToString)
        UnchinResult.Add("daibiki_hikikae_amn", result.Daibiki_hikikae_amn.ToString)
        UnchinResult.Add("chosei_amn", result.chosei_amn.ToString)
        UnchinResult.Add("sonota_amn", result.Sonota_amn.ToString)
        UnchinResult.Add("unchinshohizei_amn", result.unchinshohizei_amn.ToString)
        UnchinResult.Add("ryosyu_amn", result.Ryosyu_amn.ToString)

        Return UnchinResult
    End Function

    ''' <summary>
    ''' 運賃計算結果→幾つかの値をハッシュテーブルに
    ''' </summary>
    ''' <param name="result">運賃計算結果</param>
    ''' <returns>DBに反映させたい値が設定されたハッシュテーブル</returns>
    ''' <remarks></remarks>
    Private Function SetUnchinResult(ByVal result As Utility.YubinUnchinResult) As Hashtable
        ' The yubin result adds sokutatsushitei_amn and kakitome_amn. The YuPack-only columns keep
        ' their stored values.
        Dim UnchinResult As New Hashtable

        UnchinResult.Add("unchin_amn", result.unchin_amn.ToString)
        UnchinResult.Add("kihonryokin_amn", result.kihonryokin_amn.ToString)
        UnchinResult.Add("warimashi_amn", result.warimashi_amn.ToString)
        UnchinResult.Add("sokutatsushitei_amn", result.sokutatsushitei_amn.ToString)
        UnchinResult.Add("waribiki_amn", result.waribiki_amn.ToString)
        UnchinResult.Add("yuubinsyokei_amn", result.yuubinsyokei_amn.ToString)
        UnchinResult.Add("kakitome_amn", result.kakitome_amn.ToString)
        UnchinResult.Add("daibiki_hikikae_amn", result.daibiki_hikikae_amn.ToString)
        UnchinResult.Add("sonota_amn", result.sonota_amn.ToString)
        UnchinResult.Add("ryosyu_amn", result.ryosyu_amn.ToString)

        Return UnchinResult
    End Function

    ''' <summary>
    ''' 未済時の運賃計算結果
    ''' </summary>
    ''' <returns>false時に反映されるハッシュテーブル</returns>
    ''' <remarks></remarks>
    Private Function SetUnchinResultNG() As Hashtable
        ' Zeroes the columns of both result kinds except horei_amn and chosei_amn, which keep
        ' their stored values.
        Dim UnchinResultNG As New Hashtable

        UnchinResultNG.Add("unchin_amn", "0")
        UnchinResultNG.Add("fukurounchin_amn", "0")
        UnchinResultNG.Add("kihonryokin_amn", "0")
        UnchinResultNG.Add("warimashi_amn", "0")
        UnchinResultNG.Add("sokutatsushitei_amn", "0")
        UnchinResultNG.Add("waribiki_amn", "0")
        UnchinResultNG.Add("yuubinsyokei_amn", "0")
        UnchinResultNG.Add("kakitome_amn", "0")
        UnchinResultNG.Add("daibiki_hikikae_amn", "0")
        UnchinResultNG.Add("sonota_amn", "0")
        UnchinResultNG.Add("unchinshohizei_amn", "0")
        UnchinResultNG.Add("ryosyu_amn", "0")

        Return UnchinResultNG
    End Function

    ''' <summary>
    ''' ワークテーブルから指定されたプロセスIDのものをクリアする
    ''' </summary>
    ''' <param name="dAccess">DB接続'</param>
    ''' <param name="argPROCESS_ID">処理ID'</param>
    ''' <remarks></remarks>
    Private Sub DeleteT070WrkTblFwdDat(ByVal dAccess As DataAccess, ByVal argPROCESS_ID As String)

        ' Removes only this machine's entries for the given process id. Other machines and
        ' processes keep theirs.
        Dim sql As New StringBuilder
        Dim query As PreparedQuery = Nothing
            sql.AppendLine("DELETE FROM T070WrkTblFwdDat")
            sql.AppendLine("WHERE machine_id = " & SqlHelper.GetSqlCharForString(jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.MachineId))
            sql.AppendLine("AND process_id = " & SqlHelper.GetSqlCharForString(argPROCESS_ID))

            Try
                query = dAccess.CreatePreparedQuery(sql.ToString)
                query.ExecuteNoQuery()

            Catch ex As Exception
                Throw ex
            End Try
        If query IsNot Nothing Then query.Dispose()

    End Sub

    ''' <summary>
    '''  ワークテーブルに指定されたプロセスIDで登録
    ''' </summary>
    ''' <param name="dAccess">DBアクセス</param>
    ''' <param name="argData">追加内容</param>
    ''' <param name="argPROCESS_ID">処理ID</param>
    ''' <remarks></remarks>
    Private Sub InsertT070WrkTblFwdDat(ByVal dAccess As DataAccess, ByVal argData As DataTable, ByVal argPROCESS_ID As String)

        Dim sql As New StringBuilder
        Dim query As PreparedQuery = Nothing
            ' Work is done on a copy, so the caller's table does not get the two added columns.
            Dim dataForSQL As DataTable = argData.Copy

            'データ設定
            dataForSQL.Columns.Add("machine_id")
            dataForSQL.Columns.Add("process_id")
            For Each dr As DataRow In dataForSQL.Rows
                dr("machine_id") = jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.MachineId
                dr("process_id") = argPROCESS_ID
            Next

            ' Each named placeholder matches a column of dataForSQL, from which query.Insert takes
            ' the values.
            sql.AppendLine("INSERT INTO T070WrkTblFwdDat(")
            sql.AppendLine("    machine_id")
            sql.AppendLine("    ,process_id")
            sql.AppendLine("    ,sort_seq")
            sql.AppendLine("    ,value01")
            sql.AppendLine(") VALUES (")
            sql.AppendLine("    :machine_id")
            sql.AppendLine("    ,:process_id")
            sql.AppendLine("    ,:sort_seq")
            sql.AppendLine("    ,:value01")
            sql.AppendLine(")")

            Try
                query = dAccess.CreatePreparedQuery(sql.ToString)
                query.SetString("machine_id")
                query.SetString("process_id")

                'Sort_Seqを追加
                query.SetInt("sort_seq")

                query.SetString("value01")
                query.Insert(dataForSQL)

            Catch ex As Exception
                Throw ex
            End Try
        If query IsNot Nothing Then query.Dispose()

    End Sub

    ''' <summary>
    ''' ワークテーブルに指定されたプロセスIDで登録
    ''' </summary>
    ''' <param name="argData">追加内容</param>
    ''' <param name="argPROCESS_ID">処理ID</param>
    ''' <remarks></remarks>
    Public Function UpdateT070WrkTblFwdDat(ByVal argData As DataTable, ByVal argPROCESS_ID As String) As Boolean
        ' GetInstance hands back this thread's DataAccess, the one whose transaction UpdateDB
        ' holds, so this Commit also commits what UpdateDB has written so far.
        Dim dAccess As DataAccess = DataAccess.GetInstance()

        ' Deleting before inserting leaves exactly argData's rows under this process id and
        ' machine, even when argData is empty.
        Try
            '前行削除
            DeleteT070WrkTblFwdDat(dAccess, argPROCESS_ID)
            'データセット
            InsertT070WrkTblFwdDat(dAccess, argData, argPROCESS_ID)
            dAccess.Commit()

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' 差出人に対応した、最新できごとを取得する
    ''' </summary>
    ''' <param name="lin_shop_cop_cd">連動店会社コード'</param>
    ''' <param name="lin_shop_cd">連動店コード'</param>
    ''' <returns>差出人情報</returns>
    ''' <remarks></remarks>
    Private Function GetT021OfficeData(ByVal lin_shop_cop_cd As String, ByVal lin_shop_cd As String) As DataTable
        ' One-entry cache keyed on both codes. The first call always looks up, whatever its codes.
        If m_OfficeData IsNot Nothing AndAlso lin_shop_cop_cd.Equals(m_lin_shop_cop_cd) = True AndAlso lin_shop_cd.Equals(m_lin_shop_cd) = True Then
            Return m_OfficeData
        End If

        '事業所を取得
        Dim office As New Entity.T021Office
        ' The keys are stored only after the read succeeds. A failed read leaves the previous
        ' table and keys in place.
        m_OfficeData = office.GetT021OfficeData(lin_shop_cop_cd, lin_shop_cd)
        m_lin_shop_cop_cd = lin_shop_cop_cd
        m_lin_shop_cd = lin_shop_cd
        Return m_OfficeData
    End Function

    ''' <summary>
    ''' 送り状テーブルデータ取得
    ''' </summary>
    ''' <param name="comprintno">送り状ID</param>
    ''' <returns>送りリテーブルデータ</returns>
    ''' <remarks></remarks>
    Public Function GetPrtLblCnfMst(ByVal comprintno As String) As DataTable
        ' Returns the print master rows for the given print number under the current member, PC,
        ' group and user. The table is empty when there is no match.
        Dim dt As New DataTable
        Dim sql As New StringBuilder
        Dim query As PreparedQuery = Nothing
            sql.AppendLine(" SELECT              ")
            sql.AppendLine(" *           ")
            sql.AppendLine(" FROM  T070PrtLblCnfMst    ")
            sql.AppendLine(" WHERE 1=1           ")
            sql.AppendLine(" AND com_member_id = " & SqlHelper.GetSqlCharForString(jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.ComMemberID))
            sql.AppendLine(" AND com_pc_id = " & SqlHelper.GetSqlCharForString(jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.ComPcID))
            sql.AppendLine(" AND login_group_id = " & SqlHelper.GetSqlCharForString(jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.LoginGroupID))
            sql.AppendLine(" AND login_user_id = " & SqlHelper.GetSqlCharForString(jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.LoginUserID))
            sql.AppendLine(" AND comprint_no = " & SqlHelper.GetSqlCharForString(comprintno))
            ' Sorting descending puts the highest comprint_eda_no first. UpdateDB reads only
            ' Rows(0).
            sql.AppendLine(" ORDER BY comprint_eda_no desc ")
            Try

                query = DataAccess.GetInstance().CreatePreparedQuery(sql.ToString())
                query.Fill(dt)
            Catch ex As Exception
                Throw ex
            End Try
        If query IsNot Nothing Then query.Dispose()

        Return dt

    End Function

#End Region

End Class
