' CheckItem validates one edited control of the delivery-options form at a time, choosing a branch
' by argControl.Id, and does nothing unless m_UpdateMode is set. Each branch usually acts only
' when its companion check box (chkPrintNo, chkHassoYoteiYMD and so on) is ticked. It checks the
' control's own value, then probes the selected records through service.CheckExists with
' hand-built WHERE fragments. A problem in the control's own value shows a message box and returns
' False. A problem in the stored records is appended to m_ErrorMsg, sets m_ErrorCheck to True, and
' the method still returns True. Limits come from master rows of T070SigStgMst and T050YpkSiz, and
' a missing T070SigStgMst row leaves an amount limit at 0.
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Forms
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports Byd.Connection
Imports System.Text

Partial Public Class DeliveryOptionsForm
    Inherits BaseSubForm

#Region "入力チェック処理"
    ''' <summary>
    ''' 入力チェック
    ''' </summary>
    ''' <param name="argControl">引数:コントロール</param>
    ''' <returns>Boolean</returns>
    ''' <remarks>true:チェックOK,false:チェックNG</remarks>
    Protected Overrides Function CheckItem(ByVal argControl As IControlEx) As Boolean

        ' With m_UpdateMode False every control passes without any check, so none of the message
        ' boxes or m_ErrorMsg lines below are produced.
        If m_UpdateMode = False Then
            Return True
        End If
        ' -------------------------------------------------------------------
        ' NullOrEmpty、空白チェック
        ' -------------------------------------------------------------------

        Select Case argControl.Id
            ' Only the branch whose control Id equals argControl.Id runs, and a control not listed
            ' falls through to the final Return True. In the cmbYubinSbt branch, an empty
            ' selection and a value refused by service.CheckYubinSbt both stop validation before
            ' any record query is made.
            Case cmbYubinSbt.Id
#Region "郵便種別"
                If chkPrintNo.Checked Then
                    ' The trimmed selection is compared with String.Empty, so a blank selection
                    ' stops with the required-field message.
                    Dim yubin_sbt As String = Core.ReplaceNullValueAsString(cmbYubinSbt.SelectedValue, String.Empty).Trim()

                    If yubin_sbt.Equals(String.Empty) Then
                        ' Message E0742019009 is used throughout for an empty required value, with
                        ' the field's label passed as the message argument.
                        MessageBox.Show(MessageManger.GetMessage("E0742019009", "郵便種別"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                    If service.CheckYubinSbt(yubin_sbt) = False Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019090"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                    Dim sb As New StringBuilder
                    ' Any record that already has tsuiseki_no set blocks a change of yubin_sbt
                    ' outright. This is the only record-level query in this branch that returns
                    ' False instead of appending to m_ErrorMsg.
                    sb.AppendLine(" not tsuiseki_no is null ")
                    If service.CheckExists(sb.ToString) Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019089"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                    '郵便種別がすべて同一の時
                    If yubin_sbt = "7" Or yubin_sbt = "8" Then
                        ' For types 7 and 8 each record needs both haitatsushitei_ymd and
                        ' haitatsushitei_zon_kbn. Ticking chkHaitatsuShiteiYMD2 skips both
                        ' queries. The two queries run independently, so records missing both
                        ' values add two lines to m_ErrorMsg.
                        If chkHaitatsuShiteiYMD2.Checked = False Then
                            ' Each query starts from a new StringBuilder because AppendLine only
                            ' concatenates. Keeping the earlier text would join two conditions
                            ' with no operator between them.
                            sb = New StringBuilder
                            sb.AppendLine(" haitatsushitei_ymd is null ")
                            If service.CheckExists(sb.ToString) Then
                                m_ErrorMsg.AppendLine("配達指定日が設定されていないデータが存在します。" & vbNewLine)
                                m_ErrorCheck = True
                            End If

                            sb = New StringBuilder
                            sb.AppendLine(" haitatsushitei_zon_kbn is null ")
                            If service.CheckExists(sb.ToString) Then
                                m_ErrorMsg.AppendLine("配達指定時間帯が設定されていないデータが存在します。" & vbNewLine)
                                m_ErrorCheck = True
                            End If
                        End If
                    ElseIf yubin_sbt = "9" Then

                    ElseIf yubin_sbt = "1" Or yubin_sbt = "2" Or yubin_sbt = "3" Then

                    End If

                    ' Because of the yubin_sbt = "9" term, this condition holds only for type 9,
                    ' and only when chkThickness is not ticked. The <> "0" term then changes
                    ' nothing. A type-9 record with no size_kbn is reported.
                    If chkThickness.Checked = False And yubin_sbt <> "0" AndAlso yubin_sbt = "9" Then
                        sb = New StringBuilder
                        sb.AppendLine(" size_kbn is null ")
                        If service.CheckExists(sb.ToString) Then
                            m_ErrorMsg.AppendLine("厚さが設定されていないデータが存在します。" & vbNewLine)
                            m_ErrorCheck = True
                        End If
                    End If

                    ' The record weight check covers every type except 0 and 5 and is skipped when
                    ' chkJuryo is ticked. In that case the entered weight is checked in the
                    ' txtJuryo branch instead.
                    If chkJuryo.Checked = False And yubin_sbt <> "0" And yubin_sbt <> "5" Then
                        sb = New StringBuilder
                        ' service.GetIsAvailableJuryoNG returns a WHERE fragment for this
                        ' yubin_sbt, and a match is reported as over the weight limit. An empty
                        ' result is replaced by 1=2, a condition no row satisfies, so CheckExists
                        ' finds nothing and no line is added.
                        Dim strWhere As String = service.GetIsAvailableJuryoNG(yubin_sbt)
                        If strWhere.Equals(String.Empty) Then
                            strWhere = "1=2"
                        End If
                        sb.AppendLine(strWhere)
                        If service.CheckExists(sb.ToString) Then
                            m_ErrorMsg.AppendLine("重量の上限を超えるデータが存在します。" & vbNewLine)
                            m_ErrorCheck = True
                        End If
                    End If

                End If
#End Region

            ' In the cmbMotoChakuSbt branch, only the value "2" leads to record queries. Which
            ' queries run depends on the yubin_sbt of the head returned by
            ' service.GetDataForPrintNo, not on cmbYubinSbt.
            Case cmbMotoChakuSbt.Id
#Region "元／着／代"
                If chkPrintNo.Checked Then
                    Dim moto_chaku_dai_sbt As String = Core.ReplaceNullValueAsString(cmbMotoChakuSbt.SelectedValue, String.Empty).Trim()

                    If moto_chaku_dai_sbt.Equals(String.Empty) Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019009", "元／着／代"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If

                    If moto_chaku_dai_sbt = "2" Then
                        Dim data As T070DpcPlnTrxHer.T070DpcPlnTrxData = service.GetDataForPrintNo()
                        ' A head yubin_sbt of "0" limits the queries to type-0 records. Any other
                        ' head type checks the records of all other types instead.
                        If data.Head.yubin_sbt = "0" Then
                            ' The value from getDaibikiMatomeKbn decides grouping. With "2", only
                            ' one row per yuso_kosu_syuyaku_no group is tested for a non-positive
                            ' daibiki_shinadai_kingaku: either a row with no group number or the
                            ' row whose yuso_kosu_eda_no is 1. Example: a group of three rows with
                            ' eda numbers 1, 2 and 3 and amounts 500, 0 and 0 passes, since only
                            ' the eda-1 row is tested.
                            Dim strDaibikiMatomeKbn As String = service.getDaibikiMatomeKbn(data)
                            Dim sb As New StringBuilder
                            sb.AppendLine(" yubin_sbt = '0' ")
                            If strDaibikiMatomeKbn = "2" Then
                                sb.AppendLine(" and daibiki_shinadai_kingaku <= 0 ")
                                sb.AppendLine(" and (yuso_kosu_syuyaku_no is null ")
                                sb.AppendLine(" or (not yuso_kosu_syuyaku_no is null and yuso_kosu_eda_no = 1)) ")
                            Else
                                sb.AppendLine(" and daibiki_shinadai_kingaku <= 0 ")
                            End If
                            ' The daibiki_matome_kbn consistency query runs only when no
                            ' non-positive amount was found, so at most one of the two messages is
                            ' added per pass.
                            If service.CheckExists(sb.ToString) Then
                                m_ErrorMsg.AppendLine("代引金額が0円以下のデータが存在します。" & vbNewLine)
                                m_ErrorCheck = True
                            Else
                                sb = New StringBuilder
                                sb.AppendLine(" yubin_sbt = '0' ")
                                ' Any type-0 record whose stored daibiki_matome_kbn differs from
                                ' the head's value is reported. The message names the expected
                                ' kind: まとめ代引 for "2" and 都度代 for any other value.
                                sb.AppendLine(" and daibiki_matome_kbn <> '" & strDaibikiMatomeKbn & "'")
                                If service.CheckExists(sb.ToString) Then
                                    If strDaibikiMatomeKbn = "2" Then
                                        m_ErrorMsg.AppendLine("まとめ代引以外のデータが存在します。" & vbNewLine)
                                    Else
                                        m_ErrorMsg.AppendLine("都度代以外のデータが存在します。" & vbNewLine)
                                    End If

                                    m_ErrorCheck = True
                                End If
                            End If
                        Else
                            ' For a non-zero head type, every record of another type than 0 is
                            ' tested for a non-positive amount, with no grouping rule.
                            Dim sb As New StringBuilder
                            sb.AppendLine(" yubin_sbt <> '0' ")
                            sb.AppendLine(" and daibiki_shinadai_kingaku <= 0 ")
                            If service.CheckExists(sb.ToString) Then
                                m_ErrorMsg.AppendLine("代引金額が0円以下のデータが存在します。" & vbNewLine)
                                m_ErrorCheck = True
                            End If
                        End If
                    End If
                End If
#End Region

            ' In the cmbKakitomeSec branch, after the empty check, the head from GetDataForPrintNo
            ' drives two independent groups of queries. One group sets limits on songaiyosyo_amn
            ' by kakitome_security_sbt. The other sets limits on daibiki_shinadai_kingaku and runs
            ' only when daibiki_sbt is "1". Both groups can add messages in one pass.
            Case cmbKakitomeSec.Id
#Region "書留／セキュリティ"
                If chkPrintNo.Checked Then
                    Dim kakitome_security_sbt As String = Core.ReplaceNullValueAsString(cmbKakitomeSec.SelectedValue, String.Empty).Trim()
                    If kakitome_security_sbt.Equals(String.Empty) Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019009", "書留／セキュリティ"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If

                    Dim data As T070DpcPlnTrxHer.T070DpcPlnTrxData = service.GetDataForPrintNo()
                    If data.Head.yubin_sbt = "0" Then
                        ' For type-0 records only kakitome_security_sbt "2" is checked, and other
                        ' values add nothing. Two queries run: one for a missing or non-positive
                        ' songaiyosyo_amn, and one for an amount above CONSTANT01 of master row
                        ' ("56","1").
                        Select Case data.Head.kakitome_security_sbt
                            Case "2"
                                Dim sb As New StringBuilder
                                sb.AppendLine(" yubin_sbt = '0' ")
                                sb.AppendLine(" and (songaiyosyo_amn is null or (not songaiyosyo_amn is null and songaiyosyo_amn <= 0)) ")
                                If service.CheckExists(sb.ToString) Then
                                    m_ErrorMsg.AppendLine("損害要償額が0円以下のデータが存在します。" & vbNewLine)
                                    m_ErrorCheck = True
                                End If

                                sb = New StringBuilder
                                sb.AppendLine(" yubin_sbt = '0' ")
                                ' The limit starts at 0 and stays 0 if the master row is absent,
                                ' in which case every positive songaiyosyo_amn exceeds it.
                                ' Example: CONSTANT01 = 100 gives the fragment songaiyosyo_amn >
                                ' 100, so a record holding 150 is reported and one holding exactly
                                ' 100 passes.
                                Dim songaiyosyo_amn As Decimal = 0
                                Dim drMst1 As DataRow = T070SigStgMst.FindByPrimaryKey("56", "1")
                                If drMst1 IsNot Nothing Then
                                    songaiyosyo_amn = DBHelper.GetDecimal(drMst1("CONSTANT01"))
                                End If

                                sb.AppendLine(" and songaiyosyo_amn > " & songaiyosyo_amn.ToString)
                                If service.CheckExists(sb.ToString) Then
                                    m_ErrorMsg.AppendLine("損害要償額が上限金額以上のデータが存在します。" & vbNewLine)
                                    m_ErrorCheck = True
                                End If
                        End Select
                    Else
                        ' For other types the limit is read from row ("56","2"), and a query runs
                        ' only for kakitome_security_sbt "2". Value "1" and any other value run no
                        ' query. Unlike the type-0 path, a null songaiyosyo_amn is excluded here
                        ' rather than reported.
                        Dim sb As New StringBuilder
                        sb.AppendLine(" yubin_sbt <> '0' ")
                        Dim songaiyosyo_amn As Decimal = 0
                        Select Case data.Head.kakitome_security_sbt
                            Case "1"
                            Case "2"
                                Dim drMst2 As DataRow = T070SigStgMst.FindByPrimaryKey("56", "2")
                                If drMst2 IsNot Nothing Then
                                    songaiyosyo_amn = DBHelper.GetDecimal(drMst2("CONSTANT01"))
                                End If
                        End Select
                        If data.Head.kakitome_security_sbt = "2" Then
                            sb.AppendLine(" and not songaiyosyo_amn is null and songaiyosyo_amn > " & songaiyosyo_amn.ToString)
                            If service.CheckExists(sb.ToString) Then
                                m_ErrorMsg.AppendLine("損害要償額が上限金額以上のデータが存在します。" & vbNewLine)
                                m_ErrorCheck = True
                            End If
                        End If

                    End If

                    ' This check is independent of the songaiyosyo_amn queries above and reads its
                    ' limits from other T070SigStgMst rows keyed under "56".
                    If data.Head.daibiki_sbt = "1" Then
                        If data.Head.yubin_sbt = "0" Then
                            ' For type 0 the limit row depends on two keys. With matome kbn "2",
                            ' kakitome "2" uses ("56","4") and any other kakitome uses ("56","3").
                            ' With any other matome kbn, kakitome "2" uses ("56","7") and any
                            ' other kakitome uses ("56","6").
                            Dim strDaibikiMatomeKbn As String = service.getDaibikiMatomeKbn(data)
                            Dim sb As New StringBuilder
                            sb.AppendLine(" yubin_sbt = '0' ")
                            If strDaibikiMatomeKbn = "2" Then
                                Dim daibiki_shinadai_kingaku As Decimal = 0
                                ' Builds ((ungrouped and amount > limit) or (grouped and
                                ' yuso_kosu_eda_no = 1 and amount > limit)).
                                sb.AppendLine(" and ((")
                                ' The opening ' and ((' must stay paired with the ' ) or (' line
                                ' and the closing ' )) '. The same limit value is written into
                                ' both halves, so ungrouped rows and eda-1 rows of a group are
                                ' held to one limit.
                                sb.AppendLine(" yuso_kosu_syuyaku_no is null ")
                                Select Case data.Head.kakitome_security_sbt
                                    Case "2"
                                        Dim drMst3 As DataRow = T070SigStgMst.FindByPrimaryKey("56", "4")
                                        If drMst3 IsNot Nothing Then
                                            daibiki_shinadai_kingaku = DBHelper.GetDecimal(drMst3("CONSTANT01"))
                                        End If
                                    Case Else
                                        Dim drMst4 As DataRow = T070SigStgMst.FindByPrimaryKey("56", "3")
                                        If drMst4 IsNot Nothing Then
                                            daibiki_shinadai_kingaku = DBHelper.GetDecimal(drMst4("CONSTANT01"))
                                        End If
                                End Select
                                sb.AppendLine(" and daibiki_shinadai_kingaku > " & daibiki_shinadai_kingaku.ToString)
                                sb.AppendLine(" ) or (")
                                sb.AppendLine(" not yuso_kosu_syuyaku_no is null ")
                                sb.AppendLine(" and yuso_kosu_eda_no = 1")
                                sb.AppendLine(" and daibiki_shinadai_kingaku > " & daibiki_shinadai_kingaku.ToString)
                                sb.AppendLine(" )) ")
                            Else
                                ' Without grouping, every type-0 record is compared with the
                                ' limit, including rows that share a yuso_kosu_syuyaku_no.
                                Dim daibiki_shinadai_kingaku As Decimal = 0
                                Select Case data.Head.kakitome_security_sbt
                                    Case "2"
                                        Dim drMst5 As DataRow = T070SigStgMst.FindByPrimaryKey("56", "7")
                                        If drMst5 IsNot Nothing Then
                                            daibiki_shinadai_kingaku = DBHelper.GetDecimal(drMst5("CONSTANT01"))
                                        End If
                                    Case Else
                                        Dim drMst6 As DataRow = T070SigStgMst.FindByPrimaryKey("56", "6")
                                        If drMst6 IsNot Nothing Then
                                            daibiki_shinadai_kingaku = DBHelper.GetDecimal(drMst6("CONSTANT01"))
                                        End If
                                End Select
                                sb.AppendLine(" and daibiki_shinadai_kingaku > " & daibiki_shinadai_kingaku.ToString)
                            End If
                            If service.CheckExists(sb.ToString) Then
                                m_ErrorMsg.AppendLine("代金金額が上限金額以上のデータが存在します。" & vbNewLine)
                                m_ErrorCheck = True
                            End If
                        Else
                            ' For other types the limit row follows kakitome_security_sbt alone:
                            ' "1" uses ("56","9"), "2" uses ("56","10"), and anything else,
                            ' including empty, uses ("56","8").
                            Dim sb As New StringBuilder
                            sb.AppendLine(" yubin_sbt <> '0' ")
                            Dim daibiki_shinadai_kingaku As Decimal = 0
                            Select Case data.Head.kakitome_security_sbt
                                Case "1"
                                    Dim drMst7 As DataRow = T070SigStgMst.FindByPrimaryKey("56", "9")
                                    If drMst7 IsNot Nothing Then
                                        daibiki_shinadai_kingaku = DBHelper.GetDecimal(drMst7("CONSTANT01"))
                                    End If
                                Case "2"
                                    Dim drMst8 As DataRow = T070SigStgMst.FindByPrimaryKey("56", "10")
                                    If drMst8 IsNot Nothing Then
                                        daibiki_shinadai_kingaku = DBHelper.GetDecimal(drMst8("CONSTANT01"))
                                    End If
                                Case Else
                                    Dim drMst9 As DataRow = T070SigStgMst.FindByPrimaryKey("56", "8")
                                    If drMst9 IsNot Nothing Then
                                        daibiki_shinadai_kingaku = DBHelper.GetDecimal(drMst9("CONSTANT01"))
                                    End If
                            End Select
                            sb.AppendLine(" and daibiki_shinadai_kingaku > " & daibiki_shinadai_kingaku.ToString)
                            If service.CheckExists(sb.ToString) Then
                                m_ErrorMsg.AppendLine("代金金額が上限金額以上のデータが存在します。" & vbNewLine)
                                m_ErrorCheck = True
                            End If
                        End If
                    End If


                End If
#End Region

            Case cmbHoreiSbt.Id
#Region "保冷種別"
                ' The checks run only when chkPrintNo is ticked and cmbHoreiSbt is enabled. A
                ' disabled combo skips every check in this branch even if chkPrintNo is ticked.
                If chkPrintNo.Checked And cmbHoreiSbt.Enabled Then
                    Dim horei_sbt As String = Core.ReplaceNullValueAsString(cmbHoreiSbt.SelectedValue, String.Empty).Trim()
                    If horei_sbt.Equals(String.Empty) Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019009", "保冷種別"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If

                    ' horei_sbt "2" reports any record with over_25kg_kbn '1'. This query has no
                    ' yubin_sbt filter, so it covers all records.
                    If horei_sbt = "2" Then
                        Dim sb As New StringBuilder
                        sb.AppendLine(" over_25kg_kbn = '1'")
                        If service.CheckExists(sb.ToString) Then
                            m_ErrorMsg.AppendLine("25kg超重量物のデータが存在します。" & vbNewLine)
                            m_ErrorCheck = True
                        End If
                    End If

                    ' Unless chkSizeKbn is ticked, the stored size_kbn of type-0 records must be
                    ' among the VALUE entries of T050YpkSiz for a code mapped from horei_sbt: "0"
                    ' maps to "01", "1" to "02" and "2" to "03". Any other horei_sbt leaves the
                    ' code empty.
                    If chkSizeKbn.Checked = False Then
                        Dim dtYpkSiz As DataTable
                        Dim YpkSizeCode As String = String.Empty
                        Select Case horei_sbt
                            Case "0"
                                YpkSizeCode = "01"
                            Case "1"
                                YpkSizeCode = "02"
                            Case "2"
                                YpkSizeCode = "03"
                        End Select

                        dtYpkSiz = T050YpkSiz.FindByPrimaryKey(YpkSizeCode)
                        Dim strinWhere As String = String.Empty
                        Dim strComma As String = String.Empty
                        ' This loop builds a quoted, comma-separated IN list, and strComma is
                        ' empty only before the first row. Example: rows with VALUE 060 and 080
                        ' give '060','080'. Each VALUE is trimmed, so padding stored in the table
                        ' does not affect the match.
                        For Each dr As DataRow In dtYpkSiz.Rows
                            strinWhere = strinWhere & strComma & "'" & Core.ReplaceNullValueAsString(dr("VALUE"), String.Empty).Trim() & "'"
                            strComma = ","
                        Next

                        Dim sb As New StringBuilder
                        sb.AppendLine(" yubin_sbt = '0' ")
                        ' Records with no size_kbn are excluded, so only a stored size outside the
                        ' list is reported.
                        sb.AppendLine(" and not size_kbn is null ")
                        sb.AppendLine(" and size_kbn  not in (" & strinWhere & ")")
                        If service.CheckExists(sb.ToString) Then
                            m_ErrorMsg.AppendLine("設定できないサイズのデータが存在します。" & vbNewLine)
                            m_ErrorCheck = True
                        End If
                    End If
                End If
#End Region

            Case cmbPrintNo.Id
#Region "送り状種別"

                If chkPrintNo.Checked = True Then
                    ' In the cmbPrintNo branch, an empty selection stops with the required-field
                    ' message. Otherwise the label configuration for the selected value drives the
                    ' record checks that follow.
                    Dim strPrintNo As String = Core.ReplaceNullValueAsString(cmbPrintNo.SelectedValue, String.Empty).Trim()
                    If strPrintNo.Equals(String.Empty) Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019009", "送り状種別"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If

                    Dim dtPrtLblCnf As DataTable
                    dtPrtLblCnf = service.GetPrtLblCnfMst(strPrintNo)

                    ' Only the first configuration row is read. With no rows, or with strPrintNo
                    ' equal to SHITENRENKEI, none of the label-based record checks run.
                    If dtPrtLblCnf.Rows.Count > 0 Then
                        If strPrintNo <> "SHITENRENKEI" Then

                            Dim sb As New StringBuilder
                            ' sb starts with 1=1 so each enabled option can be appended as ' and
                            ' ...'. For every option flagged "1", it collects a condition meaning
                            ' the record lacks that option, and it is queried only when
                            ' blnRequireKuko is set. Example: if only yupac_golf_shitei_kbn is
                            ' "1", sb reads 1=1 and (leisure_kbn is null or ... <> '1'), so every
                            ' record without leisure_kbn '1' is reported.
                            sb.AppendLine(" 1=1 ")

                            '空港・レジャー必須の場合
                            Dim blnRequireKuko As Boolean = False
                            ' blnBlank is set when a record carries an option that the
                            ' configuration does not flag. When it is set, the general
                            ' fukurosyuka_ymd check near the end is skipped.
                            Dim blnBlank As Boolean = False

                            ' A kukoriyo_kbn flag of "1" adds that option to the required set.
                            ' yupac_ofuku_shitei_kbn then decides fukurosyuka_ymd. Any value other
                            ' than "0", including a null column read as empty, requires the date
                            ' on records with kukoriyo_kbn '1'. A value of "0" forbids the date on
                            ' those records.
                            If Core.ReplaceNullValueAsString(dtPrtLblCnf.Rows(0).Item("yupac_kuko_shitei_kbn"), String.Empty).Equals("1") Then
                                sb.AppendLine(" and (kukoriyo_kbn is null or (not kukoriyo_kbn is null and kukoriyo_kbn <> '1')) ")
                                blnRequireKuko = True
                                If Not (Core.ReplaceNullValueAsString(dtPrtLblCnf.Rows(0).Item("yupac_ofuku_shitei_kbn"), String.Empty).Equals("0")) Then

                                    Dim sbFukuro As New StringBuilder
                                    sbFukuro.AppendLine(" kukoriyo_kbn = '1' and fukurosyuka_ymd is null ")
                                    If service.CheckExists(sbFukuro.ToString) Then
                                        m_ErrorMsg.AppendLine("復路集荷日が設定されていないデータが存在します。" & vbNewLine)
                                        m_ErrorCheck = True
                                    End If

                                Else

                                    Dim sbFukuro As New StringBuilder
                                    sbFukuro.AppendLine(" kukoriyo_kbn = '1' and not fukurosyuka_ymd is null ")
                                    If service.CheckExists(sbFukuro.ToString) Then
                                        m_ErrorMsg.AppendLine("復路集荷日が設定されているデータが存在します。" & vbNewLine)
                                        m_ErrorCheck = True
                                    End If

                                End If
                            Else

                                ' If the flag is not "1", any record with kukoriyo_kbn '1' is
                                ' reported and blnBlank is set.
                                Dim sbKara As New StringBuilder
                                sbKara.AppendLine(" kukoriyo_kbn = '1' ")
                                If service.CheckExists(sbKara.ToString) Then
                                    blnBlank = True
                                    m_ErrorMsg.AppendLine("空港利用設定されているデータが存在します。" & vbNewLine)
                                    m_ErrorCheck = True
                                End If

                            End If

                            ' The golf and ski blocks repeat the same pattern for leisure_kbn '1'
                            ' and '2'. Because a record holds one leisure_kbn, a configuration
                            ' that enables both accepts either value in the required-option query.
                            If Core.ReplaceNullValueAsString(dtPrtLblCnf.Rows(0).Item("yupac_golf_shitei_kbn"), String.Empty).Equals("1") Then
                                sb.AppendLine(" and (leisure_kbn is null or (not leisure_kbn is null and leisure_kbn <> '1')) ")
                                blnRequireKuko = True
                                If Not (Core.ReplaceNullValueAsString(dtPrtLblCnf.Rows(0).Item("yupac_ofuku_shitei_kbn"), String.Empty).Equals("0")) Then

                                    Dim sbFukuro As New StringBuilder
                                    sbFukuro.AppendLine(" leisure_kbn = '1' and fukurosyuka_ymd is null ")
                                    If service.CheckExists(sbFukuro.ToString) Then
                                        m_ErrorMsg.AppendLine("復路集荷日が設定されていないデータが存在します。" & vbNewLine)
                                        m_ErrorCheck = True
                                    End If

                                Else

                                    Dim sbFukuro As New StringBuilder
                                    sbFukuro.AppendLine(" leisure_kbn = '1' and not fukurosyuka_ymd is null ")
                                    If service.CheckExists(sbFukuro.ToString) Then
                                        m_ErrorMsg.AppendLine("復路集荷日が設定されているデータが存在します。" & vbNewLine)
                                        m_ErrorCheck = True
                                    End If

                                End If
                            Else

                                Dim sbKara As New StringBuilder
                                sbKara.AppendLine(" leisure_kbn = '1' ")
                                If service.CheckExists(sbKara.ToString) Then
                                    blnBlank = True
                                    m_ErrorMsg.AppendLine("レジャー(ゴルフ)が設定されているデータが存在します。" & vbNewLine)
                                    m_ErrorCheck = True
                                End If

                            End If

                            ' The ski block tests leisure_kbn '2' and reads the same
                            ' yupac_ofuku_shitei_kbn column as the two blocks above, so one
                            ' setting governs fukurosyuka_ymd for all three options.
                            If Core.ReplaceNullValueAsString(dtPrtLblCnf.Rows(0).Item("yupac_ski_shitei_kbn"), String.Empty).Equals("1") Then
                                sb.AppendLine(" and (leisure_kbn is null or (not leisure_kbn is null and leisure_kbn <> '2')) ")
                                blnRequireKuko = True
                                If Not (Core.ReplaceNullValueAsString(dtPrtLblCnf.Rows(0).Item("yupac_ofuku_shitei_kbn"), String.Empty).Equals("0")) Then

                                    Dim sbFukuro As New StringBuilder
                                    sbFukuro.AppendLine(" leisure_kbn = '2' and fukurosyuka_ymd is null ")
                                    If service.CheckExists(sbFukuro.ToString) Then
                                        m_ErrorMsg.AppendLine("復路集荷日が設定されていないデータが存在します。" & vbNewLine)
                                        m_ErrorCheck = True
                                    End If

                                Else

                                    Dim sbFukuro As New StringBuilder
                                    sbFukuro.AppendLine(" leisure_kbn = '2' and not fukurosyuka_ymd is null ")
                                    If service.CheckExists(sbFukuro.ToString) Then
                                        m_ErrorMsg.AppendLine("復路集荷日が設定されているデータが存在します。" & vbNewLine)
                                        m_ErrorCheck = True
                                    End If

                                End If
                            Else

                                Dim sbKara As New StringBuilder
                                sbKara.AppendLine(" leisure_kbn = '2' ")
                                If service.CheckExists(sbKara.ToString) Then
                                    blnBlank = True
                                    m_ErrorMsg.AppendLine("レジャー(スキー)が設定されているデータが存在します。" & vbNewLine)
                                    m_ErrorCheck = True
                                End If

                            End If

                            ' blnRequireKuko is true when any of the three flags is "1". The
                            ' combined sb query then reports records that carry none of the
                            ' enabled options. A record with any one enabled option passes it.
                            If blnRequireKuko Then
                                '空港・レジャー必須の場合

                                If service.CheckExists(sb.ToString) Then
                                    m_ErrorMsg.AppendLine("空港、レジャーが設定されていないデータが存在します。" & vbNewLine)
                                    m_ErrorCheck = True
                                End If

                            Else
                                '空港・レジャー任意の場合

                                If Not blnBlank Then
                                    ' With no option flagged and no unflagged option found on a
                                    ' record, any record with fukurosyuka_ymd is reported. When
                                    ' blnBlank is set this query does not run.
                                    Dim sbFukuro As New StringBuilder
                                    sbFukuro.AppendLine(" not fukurosyuka_ymd is null ")
                                    If service.CheckExists(sbFukuro.ToString) Then
                                        m_ErrorMsg.AppendLine("復路集荷日が設定されているデータが存在します。" & vbNewLine)
                                        m_ErrorCheck = True
                                    End If
                                End If

                            End If

                            ' A yupac_hagaki_shitei_kbn of "2" requires every record to have
                            ' goirai_todokehagaki_kbn set and not '0'. A value of "0" forbids '1'.
                            ' Any other value, including empty, adds no check.
                            If Core.ReplaceNullValueAsString(dtPrtLblCnf.Rows(0).Item("yupac_hagaki_shitei_kbn"), String.Empty).Equals("2") Then
                                Dim sb2 As New StringBuilder
                                sb2.AppendLine(" goirai_todokehagaki_kbn is null or (not goirai_todokehagaki_kbn is null and goirai_todokehagaki_kbn = '0') ")
                                If service.CheckExists(sb2.ToString) Then
                                    m_ErrorMsg.AppendLine("お届け通知はがき利用設定されていないデータが存在します。" & vbNewLine)
                                    m_ErrorCheck = True
                                End If
                            ElseIf Core.ReplaceNullValueAsString(dtPrtLblCnf.Rows(0).Item("yupac_hagaki_shitei_kbn"), String.Empty).Equals("0") Then
                                Dim sb2 As New StringBuilder
                                sb2.AppendLine(" goirai_todokehagaki_kbn = '1' ")
                                If service.CheckExists(sb2.ToString) Then
                                    m_ErrorMsg.AppendLine("お届け通知はがき利用設定されているデータが存在します。" & vbNewLine)
                                    m_ErrorCheck = True
                                End If
                            End If

                            '送り状種別より、複数個口利用の判定
                            Dim dt As DataTable = T070SigStgMst.GetCodeList("68")

                            ' The check below reads code list "68" in memory with
                            ' DataTable.Select, and strPrintNo is placed inside quotes in that
                            ' filter expression.
                            If dt.Rows.Count > 0 Then
                                ' Only the part of strPrintNo before the first '#' is compared
                                ' with CONSTANT01. A string with no '#' is used whole. Example:
                                ' ABC#2 is looked up as ABC. A match forbids any record whose
                                ' yuso_kosu is set and differs from '1'.
                                If dt.Select("CONSTANT01 = '" & strPrintNo.Trim.Split("#"c)(0) & "'").Length > 0 Then
                                    Dim sb2 As New StringBuilder
                                    sb2.AppendLine(" yuso_kosu is not null and yuso_kosu <> '1' ")
                                    If service.CheckExists(sb2.ToString) Then
                                        m_ErrorMsg.AppendLine("複数個口データが存在します。" & vbNewLine)
                                        m_ErrorCheck = True
                                    End If
                                End If
                            End If

                            ' After Trim, a fuka_service_kbn of "0" forbids records whose
                            ' haitatsushitei_sbt is 6, 7 or 8. Any other value adds no check.
                            If Core.ReplaceNullValueAsString(dtPrtLblCnf.Rows(0).Item("fuka_service_kbn"), String.Empty).Trim.Equals("0") Then
                                Dim sb2 As New StringBuilder
                                sb2.AppendLine(" haitatsushitei_sbt in ('6','7','8') ")
                                If service.CheckExists(sb2.ToString) Then
                                    m_ErrorMsg.AppendLine("付加サービスが利用設定されているデータが存在します。" & vbNewLine)
                                    m_ErrorCheck = True
                                End If
                            End If

                        End If
                    End If
                End If
#End Region

            Case txtHassoYoteiYMD.Id
#Region "発送予定日"
                ' Empty text returns True at once, so a ticked but blank shipping date skips the
                ' format check, the range check and every record query.
                If chkHassoYoteiYMD.Checked Then
                    If txtHassoYoteiYMD.Text.Trim().Equals(String.Empty) Then
                        Return True
                    End If

                    Try
                        If argControl.Id = txtHassoYoteiYMD.Id Then
                            ' The text is reduced to digits and reformatted with ####/##/## so
                            ' that Date.Parse sees yyyy/MM/dd. Custom # placeholders fill from the
                            ' right, so an eight-digit yyyyMMdd number gives yyyy/MM/dd. A
                            ' seven-digit number such as 1234567 gives 123/45/67, which fails to
                            ' parse and lands in the Catch. The If is always true inside this
                            ' Case.
                            Date.Parse(DBHelper.GetInt(txtHassoYoteiYMD.Text.Replace("/", "")).ToString("####/##/##"))
                        End If

                    Catch ex As Exception
                        MessageBox.Show("正しい日付を入力して下さい。", "警告", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        txtHassoYoteiYMD.SetFocus()
                        Return False
                    End Try

                    Dim yubin_sbt As String = "0"

                    If chkPrintNo.Checked Then
                        yubin_sbt = Core.ReplaceNullValueAsString(cmbYubinSbt.SelectedValue, String.Empty).Trim()
                    Else
                        ' Without chkPrintNo, the type comes from the first row of
                        ' service.m_SelectData, which must then hold at least one row.
                        yubin_sbt = Core.ReplaceNullValueAsString(service.m_SelectData.Rows(0).Item("yubin_sbt"), String.Empty).Trim()
                    End If

                    '２-②．配達希望日が設定されている時は、在庫日数チェック
                    Dim drSigStgMst As DataRow = T070SigStgMst.FindByPrimaryKey("59", "1")

                    ' lDate and hDate are CONSTANT01 and CONSTANT02 of master row ("59", "1").
                    ' The allowed range is from Now minus lDate days to Now plus hDate days.
                    ' If the row is missing, the range check is skipped, but the date is still
                    ' read for the delivery window checks below.
                    Dim lDate As Integer = 0
                    Dim hDate As Integer = 0
                    Dim dtHaisoYoteiDd As Date
                    ' Empty text has already returned above, so this always assigns
                    ' dtHaisoYoteiDd. Text containing slashes is read as a date directly, and
                    ' other text has its digits reformatted as in the Try.
                    If Not txtHassoYoteiYMD.Text.Trim() = String.Empty Then
                        If txtHassoYoteiYMD.Text.Contains("/") Then
                            dtHaisoYoteiDd = DBHelper.GetDateTime(txtHassoYoteiYMD.Value)
                        Else
                            dtHaisoYoteiDd = DBHelper.GetDateTime(DBHelper.GetInt(txtHassoYoteiYMD.Value).ToString("####/##/##"))
                        End If
                    End If
                    If Not drSigStgMst Is Nothing Then
                        lDate = DBHelper.GetInt(drSigStgMst.Item("CONSTANT01"))
                        hDate = DBHelper.GetInt(drSigStgMst.Item("CONSTANT02"))

                        ' Example: lDate = 3 and hDate = 30 accept dates from three days back to
                        ' thirty days ahead. dtHaisoYoteiDd is at midnight while Date.Now carries
                        ' the clock time. So the date exactly three days back is already before
                        ' the lower bound and is rejected, while the date exactly thirty days
                        ' ahead still passes. Both directions show the same message, with lDate
                        ' and hDate as its arguments.
                        If dtHaisoYoteiDd < Date.Now.AddDays(-lDate) Then
                            MessageBox.Show(MessageManger.GetMessage("E0742019046", lDate.ToString, hDate.ToString), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            txtHassoYoteiYMD.SetFocus()
                            Return False
                        ElseIf dtHaisoYoteiDd > Date.Now.AddDays(hDate) Then
                            MessageBox.Show(MessageManger.GetMessage("E0742019046", lDate.ToString, hDate.ToString), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            txtHassoYoteiYMD.SetFocus()
                            Return False
                        End If
                    End If

                    If chkPrintNo.Checked Then
                        Select Case yubin_sbt
                            Case "0"
                                If chkHaitatsuShiteiYMD1.Checked = False Then
                                    Dim sbYubinSBt As New StringBuilder
                                    sbYubinSBt.AppendLine(" not haitatsushitei_ymd is null ")
                                    ' The typed text, with slashes removed and single quotes
                                    ' doubled, is compared as a string with haitatsushitei_ymd.
                                    ' String order matches date order only between eight-digit
                                    ' yyyyMMdd values. A stored date strictly before the shipping
                                    ' date is reported, and an equal date passes.
                                    sbYubinSBt.AppendLine(" and haitatsushitei_ymd < '" & txtHassoYoteiYMD.Text.Trim().Replace("/", String.Empty).Replace("'", "''") & "'")
                                    If service.CheckExists(sbYubinSBt.ToString) Then
                                        m_ErrorMsg.AppendLine("ゆうパック 配達希望日が発送予定日以前のデータが存在します。" & vbNewLine)
                                        m_ErrorCheck = True
                                    End If
                                End If
                            ' Types 7 and 8 get the same comparison as type 0, gated by
                            ' chkHaitatsuShiteiYMD2 instead of chkHaitatsuShiteiYMD1.
                            Case "7", "8"
                                If chkHaitatsuShiteiYMD2.Checked = False Then
                                    Dim sbYuchoJikanSitei As New StringBuilder
                                    sbYuchoJikanSitei.AppendLine(" not haitatsushitei_ymd is null ")
                                    sbYuchoJikanSitei.AppendLine(" and haitatsushitei_ymd < '" & txtHassoYoteiYMD.Text.Trim().Replace("/", String.Empty).Replace("'", "''") & "'")
                                    If service.CheckExists(sbYuchoJikanSitei.ToString) Then
                                        m_ErrorMsg.AppendLine("配達時間指定郵便 配達指定日が発送予定日以前のデータが存在します。" & vbNewLine)
                                        m_ErrorCheck = True
                                    End If
                                End If
                            ' Type 9 has no check box. Records with haitatsushitei_sbt '6' must
                            ' have haitatsushitei_ymd from the shipping date plus 2 days through
                            ' plus 11 days. Example: with the shipping date as day D, records
                            ' dated D+1 or D+12 are reported, and D+2 through D+11 pass. The
                            ' bounds come from the parsed dtHaisoYoteiDd formatted yyyyMMdd, not
                            ' from the typed text.
                            Case "9"
                                Dim sbPacket As New StringBuilder
                                sbPacket.AppendLine(" haitatsushitei_sbt = '6' ")
                                sbPacket.AppendLine(" and not haitatsushitei_ymd is null ")
                                sbPacket.AppendLine(" and (haitatsushitei_ymd < '" & dtHaisoYoteiDd.AddDays(2).ToString("yyyyMMdd") & "'")
                                sbPacket.AppendLine("  or haitatsushitei_ymd > '" & dtHaisoYoteiDd.AddDays(11).ToString("yyyyMMdd") & "')")
                                If service.CheckExists(sbPacket.ToString) Then
                                    m_ErrorMsg.AppendLine("ゆうパケット配達日指定サービスで発送予定日が翌々日から10日以内でないデータが存在します。" & vbNewLine)
                                    m_ErrorCheck = True
                                End If
                        End Select
                    Else
                        ' Without chkPrintNo, each record keeps its own mail type, so the first
                        ' two checks here filter by the stored yubin_sbt.
                        If chkHaitatsuShiteiYMD1.Checked = False Then
                            Dim sbYubinSBt As New StringBuilder

                            sbYubinSBt.AppendLine(" yubin_sbt = '0' ")
                            sbYubinSBt.AppendLine(" and not haitatsushitei_ymd is null ")
                            sbYubinSBt.AppendLine(" and haitatsushitei_ymd < '" & txtHassoYoteiYMD.Text.Trim().Replace("/", String.Empty).Replace("'", "''") & "'")
                            If service.CheckExists(sbYubinSBt.ToString) Then
                                m_ErrorMsg.AppendLine("ゆうパック 配達希望日が発送予定日以前のデータが存在します。" & vbNewLine)
                                m_ErrorCheck = True
                            End If
                        End If

                        If chkHaitatsuShiteiYMD2.Checked = False Then
                            Dim sbYuchoJikanSitei As New StringBuilder
                            sbYuchoJikanSitei.AppendLine(" yubin_sbt in ('7','8') ")
                            sbYuchoJikanSitei.AppendLine(" and not haitatsushitei_ymd is null ")
                            sbYuchoJikanSitei.AppendLine(" and haitatsushitei_ymd < '" & txtHassoYoteiYMD.Text.Trim().Replace("/", String.Empty).Replace("'", "''") & "'")
                            If service.CheckExists(sbYuchoJikanSitei.ToString) Then
                                m_ErrorMsg.AppendLine("配達時間指定郵便 配達指定日が発送予定日以前のデータが存在します。" & vbNewLine)
                                m_ErrorCheck = True
                            End If
                        End If

                        ' Here the window query has no yubin_sbt filter and selects by
                        ' haitatsushitei_sbt '6' alone, with the same D+2 to D+11 bounds as the
                        ' type-9 case.
                        Dim sbPacket As New StringBuilder
                        sbPacket.AppendLine(" haitatsushitei_sbt = '6' ")
                        sbPacket.AppendLine(" and not haitatsushitei_ymd is null ")
                        sbPacket.AppendLine(" and (haitatsushitei_ymd < '" & dtHaisoYoteiDd.AddDays(2).ToString("yyyyMMdd") & "'")
                        sbPacket.AppendLine("  or haitatsushitei_ymd > '" & dtHaisoYoteiDd.AddDays(11).ToString("yyyyMMdd") & "')")
                        If service.CheckExists(sbPacket.ToString) Then
                            m_ErrorMsg.AppendLine("ゆうパケット配達日指定サービスで発送予定日が翌々日から10日以内でないデータが存在します。" & vbNewLine)
                            m_ErrorCheck = True
                        End If
                    End If
                End If
#End Region

            Case txtSyukkaKigenYMD.Id
#Region "出荷期限日"
                ' Empty text returns True, and other text gets the same digits-and-reformat parse
                ' as the shipping date.
                If chkSyukkaKigenYMD.Checked Then
                    If txtSyukkaKigenYMD.Text.Trim().Equals(String.Empty) Then
                        Return True
                    End If

                    Try
                        Date.Parse(DBHelper.GetInt(txtSyukkaKigenYMD.Text.Replace("/", "")).ToString("####/##/##"))
                    Catch ex As Exception
                        MessageBox.Show("正しい日付を入力して下さい。", "警告", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        txtSyukkaKigenYMD.SetFocus()
                        Return False
                    End Try


                    ' With chkTochakuKigenYMD ticked no record query runs; the two entered
                    ' deadlines are then compared in the txtTochakuKigenYMD branch.
                    If chkPrintNo.Checked Then
                        If chkTochakuKigenYMD.Checked = False Then
                            Dim sbYubinSBt As New StringBuilder
                            sbYubinSBt.AppendLine(" not tochaku_kigen_ymd is null ")
                            ' A stored tochaku_kigen_ymd strictly before the entered shipping
                            ' deadline is reported, and an equal date passes. The comparison is on
                            ' yyyyMMdd strings, as in the shipping-date branch.
                            sbYubinSBt.AppendLine(" and tochaku_kigen_ymd < '" & txtSyukkaKigenYMD.Text.Trim().Replace("/", String.Empty).Replace("'", "''") & "'")
                            If service.CheckExists(sbYubinSBt.ToString) Then
                                m_ErrorMsg.AppendLine("到着期限日が出荷期限日以前のデータが存在します。" & vbNewLine)
                                m_ErrorCheck = True
                            End If

                        End If
                    Else
                        ' Without chkPrintNo the same comparison is limited to type-0 records.
                        Dim sbYubinSBt As New StringBuilder

                        If chkTochakuKigenYMD.Checked = False Then
                            sbYubinSBt.AppendLine(" yubin_sbt = '0' ")
                            sbYubinSBt.AppendLine(" and not tochaku_kigen_ymd is null ")
                            sbYubinSBt.AppendLine(" and tochaku_kigen_ymd < '" & txtSyukkaKigenYMD.Text.Trim().Replace("/", String.Empty).Replace("'", "''") & "'")
                            If service.CheckExists(sbYubinSBt.ToString) Then
                                m_ErrorMsg.AppendLine("到着期限日が出荷期限日以前のデータが存在します。" & vbNewLine)
                                m_ErrorCheck = True
                            End If

                        End If
                    End If

                End If
#End Region

            Case txtTochakuKigenYMD.Id
#Region "到着期限日"
                ' Empty text returns True, and a value that does not parse stops with focus on
                ' txtTochakuKigenYMD.
                If chkTochakuKigenYMD.Checked Then
                    If txtTochakuKigenYMD.Text.Trim().Equals(String.Empty) Then
                        Return True
                    End If

                    Try
                        Date.Parse(DBHelper.GetInt(txtTochakuKigenYMD.Text.Replace("/", "")).ToString("####/##/##"))
                    Catch ex As Exception
                        MessageBox.Show("正しい日付を入力して下さい。", "警告", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        txtTochakuKigenYMD.SetFocus()
                        Return False
                    End Try


                    ' With both deadlines ticked, the two entered dates are compared. A shipping
                    ' deadline later than the arrival deadline stops with focus on
                    ' txtTochakuKigenYMD, and equal dates pass.
                    If chkSyukkaKigenYMD.Checked Then
                        Dim dtSyukkaKigen As Date
                        Dim dtTochakuKigen As Date
                        If txtSyukkaKigenYMD.Text.Contains("/") Then
                            dtSyukkaKigen = DBHelper.GetDateTime(txtSyukkaKigenYMD.Value)
                        Else
                            dtSyukkaKigen = DBHelper.GetDateTime(DBHelper.GetInt(txtSyukkaKigenYMD.Value).ToString("####/##/##"))
                        End If

                        If txtTochakuKigenYMD.Text.Contains("/") Then
                            dtTochakuKigen = DBHelper.GetDateTime(txtTochakuKigenYMD.Value)
                        Else
                            dtTochakuKigen = DBHelper.GetDateTime(DBHelper.GetInt(txtTochakuKigenYMD.Value).ToString("####/##/##"))
                        End If

                        If dtSyukkaKigen.CompareTo(dtTochakuKigen) > 0 Then
                            MessageBox.Show(MessageManger.GetMessage("E0742019205", "到着期限日", "出荷期限日"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            txtTochakuKigenYMD.SetFocus()
                            Return False
                        End If

                    Else
                        ' With no shipping deadline on the form, stored syukka_kigen_ymd values
                        ' later than the entered arrival deadline are reported. When chkPrintNo is
                        ' not ticked, only type-0 records are checked.
                        If chkPrintNo.Checked Then
                            Dim sbYubinSBt As New StringBuilder
                            sbYubinSBt.AppendLine(" not syukka_kigen_ymd is null ")
                            sbYubinSBt.AppendLine(" and syukka_kigen_ymd > '" & txtTochakuKigenYMD.Text.Trim().Replace("/", String.Empty).Replace("'", "''") & "'")
                            If service.CheckExists(sbYubinSBt.ToString) Then
                                m_ErrorMsg.AppendLine("出荷期限日が到着期限日以降のデータが存在します。" & vbNewLine)
                                m_ErrorCheck = True
                            End If

                        Else
                            Dim sbYubinSBt As New StringBuilder

                            sbYubinSBt.AppendLine(" yubin_sbt = '0' ")
                            sbYubinSBt.AppendLine(" and not syukka_kigen_ymd is null ")
                            sbYubinSBt.AppendLine(" and syukka_kigen_ymd > '" & txtTochakuKigenYMD.Text.Trim().Replace("/", String.Empty).Replace("'", "''") & "'")
                            If service.CheckExists(sbYubinSBt.ToString) Then
                                m_ErrorMsg.AppendLine("出荷期限日が到着期限日以降のデータが存在します。" & vbNewLine)
                                m_ErrorCheck = True
                            End If
                        End If
                    End If
                End If
#End Region

            Case cmbSizeKbn.Id
#Region "サイズ"
                If chkSizeKbn.Checked Then

                    ' SelectedValue may be Nothing, which leaves strSizeKbn empty. An empty value
                    ' is then rejected by the fixed-size list when that list applies; otherwise it
                    ' skips the horei_sbt query.
                    Dim strSizeKbn As String = String.Empty
                    If cmbSizeKbn.SelectedValue IsNot Nothing Then
                        strSizeKbn = cmbSizeKbn.SelectedValue.ToString.Trim
                    End If

                    Dim dtReturn As DataTable = T070MemberFarDic.SelectMemberFarDicData()
                    ' When the first row of T070MemberFarDic has opt_fix_dat_kbn "1", only the
                    ' seven listed codes 060 through 170 are accepted. Any other value, including
                    ' an empty selection, stops with focus on cmbSizeKbn. With no rows, or with
                    ' another flag value, any size passes this step.
                    If dtReturn.Rows.Count > 0 AndAlso DBHelper.GetString(dtReturn.Rows(0).Item("opt_fix_dat_kbn")) = "1" Then
                        Select Case strSizeKbn
                            Case "060"
                            Case "080"
                            Case "100"
                            Case "120"
                            Case "140"
                            Case "160"
                            Case "170"
                            Case Else
                                MessageBox.Show(MessageManger.GetMessage("E0742019216", "サイズ"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                cmbSizeKbn.SetFocus()
                                Return False
                        End Select
                    End If

                    If chkPrintNo.Checked Then

                    Else
                        Dim sbHoreiSbt As New StringBuilder
                        If Not strSizeKbn.Equals(String.Empty) Then
                            ' GetExistsHoreiSbt returns text placed directly inside an IN clause,
                            ' and an empty result stops validation with the size error. Otherwise
                            ' records whose horei_sbt is outside that list are reported.
                            Dim strhorei_sbt As String = service.GetExistsHoreiSbt(strSizeKbn)
                            If strhorei_sbt.Equals(String.Empty) Then
                                MessageBox.Show(MessageManger.GetMessage("E0742019216", "サイズ"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                cmbSizeKbn.SetFocus()
                                Return False

                            End If

                            sbHoreiSbt.AppendLine(" not horei_sbt in (" & strhorei_sbt & ")")
                            If service.CheckExists(sbHoreiSbt.ToString) Then
                                m_ErrorMsg.AppendLine("選択したサイズを設定できない保冷種別のデータが存在します。" & vbNewLine)
                                m_ErrorCheck = True
                            End If
                        End If
                    End If
                End If
#End Region

            Case cmbThickness.Id
#Region "ゆうパケットの厚さ区分"
                If chkThickness.Checked Then
                    ' Only a missing selection is refused here. Record-level checks of size_kbn
                    ' for type 9 are made in the cmbYubinSbt branch.
                    Dim size_kbn As String = Core.ReplaceNullValueAsString(cmbThickness.SelectedValue, String.Empty).Trim()

                    If size_kbn.Equals(String.Empty) Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019009", "ゆうパケットの厚さ区分"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        cmbThickness.SetFocus()
                        Return False
                    End If
                End If
#End Region

            Case txtJuryo.Id
#Region "重量"
                '重量が入力されていない場合は、チェックを行わない
                If chkJuryo.Checked Then
                    ' Commas are stripped before the value is read as a Long, so 1,250 is read as
                    ' 1250.
                    Dim intJuryo As Long = Core.ReplaceNullValueAsLong(txtJuryo.Value.ToString.Replace(",", String.Empty), 0)


                    If chkPrintNo.Checked Then
                        Dim strYubinSbt As String = Core.ReplaceNullValueAsString(cmbYubinSbt.SelectedValue, String.Empty).Trim()

                        ' With chkPrintNo ticked, the weight is checked against the type selected
                        ' in cmbYubinSbt, and a refusal stops with focus on txtJuryo.
                        If service.IsAvailableJuryo(strYubinSbt, intJuryo) = False Then
                            MessageBox.Show(MessageManger.GetMessage("E0742019054", "重量"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            txtJuryo.SetFocus()
                            Return False
                        End If

                    Else
                        ' Without chkPrintNo, each record of another type than 0 is checked in
                        ' memory over service.m_SelectData, using its own yubin_sbt against the
                        ' one entered weight. The message is appended once per failing record, so
                        ' three failing records add three identical lines.
                        Dim drs() As DataRow = service.m_SelectData.Select("yubin_sbt <> '0'")

                        For Each dr As DataRow In drs
                            Dim strYubinSbt As String = Core.ReplaceNullValueAsString(dr("yubin_sbt"), String.Empty)
                            If service.IsAvailableJuryo(strYubinSbt, intJuryo) = False Then
                                m_ErrorMsg.AppendLine("重量の上限を超えるデータが存在します。" & vbNewLine)
                                m_ErrorCheck = True
                            End If
                        Next
                    End If
                End If
#End Region

            Case txtHaitatsuShiteiYMD1.Id
#Region "ゆうパックの配達希望日"

                ' The branch runs only when the box is ticked and the text is non-empty. A blank
                ' delivery date passes without any check.
                If chkHaitatsuShiteiYMD1.Checked = True And txtHaitatsuShiteiYMD1.Text.Equals(String.Empty) = False Then
                    'ゆうパックの配達希望日>=発送予定日チェック
                    If chkHassoYoteiYMD.Checked = True And txtHassoYoteiYMD.Text.Equals(String.Empty) = False Then

                        Dim dtHaisoYotei As Date
                        Dim dtHaitatsuShitei As Date
                        If txtHaitatsuShiteiYMD1.Text.Contains("/") Then
                            dtHaitatsuShitei = DBHelper.GetDateTime(txtHaitatsuShiteiYMD1.Value)
                        Else
                            dtHaitatsuShitei = DBHelper.GetDateTime(DBHelper.GetInt(txtHaitatsuShiteiYMD1.Value).ToString("####/##/##"))
                        End If

                        If txtHassoYoteiYMD.Text.Contains("/") Then
                            dtHaisoYotei = DBHelper.GetDateTime(txtHassoYoteiYMD.Value)
                        Else
                            dtHaisoYotei = DBHelper.GetDateTime(DBHelper.GetInt(txtHassoYoteiYMD.Value).ToString("####/##/##"))
                        End If

                        ' CompareTo > 0 means the shipping date is later, and the same day passes.
                        ' Example: a shipping date of D+1 against a delivery date of D stops with
                        ' the delivery-date field focused.
                        If dtHaisoYotei.CompareTo(dtHaitatsuShitei) > 0 Then
                            MessageBox.Show(MessageManger.GetMessage("E0742019205", "ゆうパックの配達希望日", "発送予定日"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            txtHaitatsuShiteiYMD1.SetFocus()
                            Return False
                        End If

                    Else
                        'ゆうパックの配達希望日<発送予定日（発送予定日が入っていない）
                        If chkPrintNo.Checked Then
                            ' Text made only of slashes becomes empty here and skips the query.
                            If txtHaitatsuShiteiYMD1.Text.Trim().Replace("/", String.Empty).Equals(String.Empty) = False Then
                                Dim sbYubinSBt As New StringBuilder
                                ' With no shipping date on the form, each stored haisoyoteidd_ymd
                                ' is compared as text with the entered delivery date. A later
                                ' shipping date is reported.
                                sbYubinSBt.AppendLine(" not haisoyoteidd_ymd is null ")
                                sbYubinSBt.AppendLine(" and haisoyoteidd_ymd > '" & txtHaitatsuShiteiYMD1.Text.Trim().Replace("/", String.Empty).Replace("'", "''") & "'")
                                If service.CheckExists(sbYubinSBt.ToString) Then
                                    m_ErrorMsg.AppendLine("発送予定日がゆうパック 配達希望日以降のデータが存在します。" & vbNewLine)
                                    m_ErrorCheck = True
                                End If
                            End If
                        Else
                            Dim sbYubinSBt As New StringBuilder

                            sbYubinSBt.AppendLine(" yubin_sbt = '0' ")
                            sbYubinSBt.AppendLine(" and not haisoyoteidd_ymd is null ")
                            sbYubinSBt.AppendLine(" and haisoyoteidd_ymd > '" & txtHaitatsuShiteiYMD1.Text.Trim().Replace("/", String.Empty).Replace("'", "''") & "'")
                            If service.CheckExists(sbYubinSBt.ToString) Then
                                m_ErrorMsg.AppendLine("発送予定日がゆうパック 配達希望日以降のデータが存在します。" & vbNewLine)
                                m_ErrorCheck = True
                            End If
                        End If


                    End If
                End If
#End Region

            Case txtHaitatsuShiteiYMD2.Id
#Region "配達時間帯指定郵便の配達指定日"
                If chkHaitatsuShiteiYMD2.Checked Then
                    ' SelectedIndex < 1 covers both no selection (-1) and index 0. Validation
                    ' stops only when the date and the time band are both missing, so either one
                    ' alone passes this step.
                    If txtHaitatsuShiteiYMD2.Text.Equals(String.Empty) And cmbHaitatsuShiteiZonKbn2.SelectedIndex < 1 Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019001", "配達指定日・配達指定時間帯"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        txtHaitatsuShiteiYMD2.SetFocus()
                        Return False
                    End If

                    '配達時間帯指定郵便の配達指定日>=発送予定日チェック
                    If chkHassoYoteiYMD.Checked = True And txtHassoYoteiYMD.Text.Equals(String.Empty) = False Then

                        Dim dtHaisoYotei As Date
                        Dim dtHaitatsuShitei As Date
                        If txtHaitatsuShiteiYMD2.Text.Contains("/") Then
                            dtHaitatsuShitei = DBHelper.GetDateTime(txtHaitatsuShiteiYMD2.Value)
                        Else
                            dtHaitatsuShitei = DBHelper.GetDateTime(DBHelper.GetInt(txtHaitatsuShiteiYMD2.Value).ToString("####/##/##"))
                        End If

                        If txtHassoYoteiYMD.Text.Contains("/") Then
                            dtHaisoYotei = DBHelper.GetDateTime(txtHassoYoteiYMD.Value)
                        Else
                            dtHaisoYotei = DBHelper.GetDateTime(DBHelper.GetInt(txtHassoYoteiYMD.Value).ToString("####/##/##"))
                        End If

                        ' As with the other delivery date, an equal shipping date passes, and only
                        ' a strictly later shipping date stops with focus on
                        ' txtHaitatsuShiteiYMD2.
                        If dtHaisoYotei.CompareTo(dtHaitatsuShitei) > 0 Then
                            MessageBox.Show(MessageManger.GetMessage("E0742019205", "配達時間帯指定郵便の配達指定日", "発送予定日"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            txtHaitatsuShiteiYMD2.SetFocus()
                            Return False
                        End If
                    Else
                        '配達時間帯指定郵便の配達指定日<発送予定日（発送予定日が入っていない）
                        If chkPrintNo.Checked Then
                            Dim sbYubinSBt As New StringBuilder
                            ' With no shipping date on the form and an empty delivery date,
                            ' records with no stored haitatsushitei_ymd are reported. A typed date
                            ' instead compares each stored haisoyoteidd_ymd with it.
                            If txtHaitatsuShiteiYMD2.Text.Equals(String.Empty) Then
                                sbYubinSBt.AppendLine(" haitatsushitei_ymd is null ")
                                If service.CheckExists(sbYubinSBt.ToString) Then
                                    m_ErrorMsg.AppendLine("配達指定日が設定されていないデータが存在します。" & vbNewLine)
                                    m_ErrorCheck = True
                                End If
                            Else
                                sbYubinSBt.AppendLine(" not haisoyoteidd_ymd is null ")
                                sbYubinSBt.AppendLine(" and haisoyoteidd_ymd > '" & txtHaitatsuShiteiYMD2.Text.Trim().Replace("/", String.Empty).Replace("'", "''") & "'")
                                If service.CheckExists(sbYubinSBt.ToString) Then
                                    m_ErrorMsg.AppendLine("発送予定日が配達時間帯指定郵便 配達指定日以降のデータが存在します。" & vbNewLine)
                                    m_ErrorCheck = True
                                End If
                            End If
                        Else
                            Dim sbYubinSBt As New StringBuilder

                            ' Without chkPrintNo, both queries are limited to records of types 7
                            ' and 8.
                            If txtHaitatsuShiteiYMD2.Text.Equals(String.Empty) Then
                                sbYubinSBt.AppendLine(" yubin_sbt in ('7','8') ")
                                sbYubinSBt.AppendLine(" and haitatsushitei_ymd is null ")
                                If service.CheckExists(sbYubinSBt.ToString) Then
                                    m_ErrorMsg.AppendLine("配達指定日が設定されていないデータが存在します。" & vbNewLine)
                                    m_ErrorCheck = True
                                End If
                            Else
                                sbYubinSBt.AppendLine(" yubin_sbt in ('7','8') ")
                                sbYubinSBt.AppendLine(" and not haisoyoteidd_ymd is null ")
                                sbYubinSBt.AppendLine(" and haisoyoteidd_ymd > '" & txtHaitatsuShiteiYMD2.Text.Trim().Replace("/", String.Empty).Replace("'", "''") & "'")
                                If service.CheckExists(sbYubinSBt.ToString) Then
                                    m_ErrorMsg.AppendLine("発送予定日が配達時間帯指定郵便 配達指定日以降のデータが存在します。" & vbNewLine)
                                    m_ErrorCheck = True
                                End If
                            End If

                        End If


                    End If
                End If
#End Region

            Case cmbHaitatsuShiteiZonKbn2.Id
#Region "配達時間帯指定郵便の配達指定時間帯"
                If chkHaitatsuShiteiYMD2.Checked Then

                    ' The time band counts as missing at SelectedIndex -1 or 0. Records without
                    ' haitatsushitei_zon_kbn are then reported, limited to types 7 and 8 when
                    ' chkPrintNo is not ticked. A chosen band adds no check.
                    If cmbHaitatsuShiteiZonKbn2.SelectedIndex < 1 Then
                        If chkPrintNo.Checked Then
                            Dim sbYubinSBt As New StringBuilder

                            sbYubinSBt.AppendLine(" haitatsushitei_zon_kbn is null ")
                            If service.CheckExists(sbYubinSBt.ToString) Then
                                m_ErrorMsg.AppendLine("配達指定時間帯が設定されていないデータが存在します。" & vbNewLine)
                                m_ErrorCheck = True
                            End If

                        Else
                            Dim sbYubinSBt As New StringBuilder

                            sbYubinSBt.AppendLine(" yubin_sbt in ('7','8') ")
                            sbYubinSBt.AppendLine(" and haitatsushitei_zon_kbn is null ")
                            If service.CheckExists(sbYubinSBt.ToString) Then
                                m_ErrorMsg.AppendLine("配達指定時間帯が設定されていないデータが存在します。" & vbNewLine)
                                m_ErrorCheck = True
                            End If
                        End If
                    End If
                End If
#End Region

        End Select

        ' This line returns True even when m_ErrorCheck was set above. Record-level problems are
        ' reported only through m_ErrorMsg and m_ErrorCheck.
        Return True
    End Function

#End Region

End Class
