Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity

Namespace Biz

    ''' <summary>
    ''' Finds the member's contract (T021TransmitData) that a shipment is sent under, and the post
    ''' office (T021Office) the contract is made with.
    ''' </summary>
    Public NotInheritable Class BizCommon

        ''' <summary>What the contract is looked up for.</summary>
        Public Enum GETKIND
            ''' <summary>A contract for the mail type and delivery kind, with cash on delivery when the data asks for it.</summary>
            CHECK
            ''' <summary>A contract that allows cash on delivery.</summary>
            Daibiki
            ''' <summary>Any contract of the mail type, for postage.</summary>
            Unchin
        End Enum

        ''' <summary>
        ''' The first contract of the member for the data's mail type that fits argKind: argTransmit
        ''' a table holding the contract, argOffice its office row, argDaibikiCode the office's
        ''' daily summary code ("1" or "2"). False when no contract fits.
        ''' </summary>
        Public Shared Function GetDaibikiKbnStandard(ByVal argData As T070DpcPlnTrxHer.T070DpcPlnTrxData, ByRef argOffice As DataRow, ByRef argTransmit As DataTable, ByRef argDaibikiCode As String, ByVal argKind As GETKIND) As Boolean
            Return FindContract(argData, argKind, False, argOffice, argTransmit, argDaibikiCode)
        End Function

        ''' <summary>As GetDaibikiKbnStandard, among the contracts that allow shipping (syukka_kahi_kbn "1").</summary>
        Public Shared Function GetDaibikiKbnSyukka(ByVal argData As T070DpcPlnTrxHer.T070DpcPlnTrxData, ByRef argOffice As DataRow, ByRef argTransmit As DataTable, ByRef argDaibikiCode As String, ByVal argKind As GETKIND) As Boolean
            Return FindContract(argData, argKind, True, argOffice, argTransmit, argDaibikiCode)
        End Function

        ''' <summary>
        ''' As GetDaibikiKbnStandard, then argOfficeZen is one row for the branch linked to the
        ''' member's PC and user: its contract codes (ent_cod, bes_cod, dep001_cod, dep002_cod) and
        ''' office codes (shop_cop_cd, shop_cd). False when there is no branch link or branch contract.
        ''' </summary>
        Public Shared Function GetDaibikiKbnShitenCyokusetsu(ByVal argData As T070DpcPlnTrxHer.T070DpcPlnTrxData, ByRef argOffice As DataRow, ByRef argTransmit As DataTable, ByRef argOfficeZen As DataTable, ByRef argDaibikiCode As String, ByVal argKind As GETKIND) As Boolean
            argOfficeZen = New DataTable
            If Not FindContract(argData, argKind, False, argOffice, argTransmit, argDaibikiCode) Then
                Return False
            End If

            Dim sql As New Text.StringBuilder
            sql.AppendLine(" SELECT T.fpd_ent_cod AS ent_cod, T.fpd_bes_cod AS bes_cod ")
            sql.AppendLine(" , T.fpd_dep001_cod AS dep001_cod, T.fpd_dep002_cod AS dep002_cod ")
            sql.AppendLine(" , O.LbrCorCod AS shop_cop_cd, O.LbrOBsCod AS shop_cd ")
            sql.AppendLine(" FROM T070MemberLinDic AS L ")
            sql.AppendLine(" INNER JOIN T021Office AS O ON O.LbrCorCod = L.lin_shop_cop_cd AND O.LbrOBsCod = L.lin_shop_cd ")
            sql.AppendLine(" INNER JOIN T021TransmitData AS T ON T.com_member_id = L.com_member_id ")
            sql.AppendLine("   AND T.fd_LbrCorCod = O.LbrCorCod AND T.fd_LbrOBsCod = O.LbrOBsCod ")
            sql.AppendLine(" WHERE L.com_member_id = :com_member_id ")
            sql.AppendLine(" AND L.com_pc_id = :com_pc_id ")
            sql.AppendLine(" AND L.login_user_id = :login_user_id ")
            sql.AppendLine(" AND T.yubin_sbt = :yubin_sbt ")
            sql.AppendLine(" LIMIT 1 ")
            Using q As PreparedQuery = DataAccess.GetInstance().CreatePreparedQuery(sql.ToString())
                q.SetString("com_member_id", T070PrtLblCnfMst.IdOrDefault(argData.Head.com_member_id, SystemContext.ComMemberID))
                q.SetString("com_pc_id", T070PrtLblCnfMst.IdOrDefault(argData.Head.com_pc_id, SystemContext.ComPcID))
                q.SetString("login_user_id", T070PrtLblCnfMst.IdOrDefault(argData.Head.login_user_id, SystemContext.LoginUserID))
                q.SetString("yubin_sbt", argData.Head.yubin_sbt)
                q.Fill(argOfficeZen)
            End Using
            Return argOfficeZen.Rows.Count > 0
        End Function

        ''' <summary>
        ''' As GetDaibikiKbnStandard, then argTransmitZen is one row with the office in charge
        ''' nationwide of the contract's office (InChrgCorCod, InChrgOBsCod) and argOfficeZen that
        ''' office's row. False when the contract's office has no office in charge.
        ''' </summary>
        Public Shared Function GetDaibikiKbnZenkoku(ByVal argData As T070DpcPlnTrxHer.T070DpcPlnTrxData, ByRef argOffice As DataRow, ByRef argTransmit As DataTable, ByRef argOfficeZen As DataTable, ByRef argTransmitZen As DataTable, ByRef argDaibikiCode As String, ByVal argKind As GETKIND) As Boolean
            argOfficeZen = New DataTable
            argTransmitZen = New DataTable
            If Not FindContract(argData, argKind, False, argOffice, argTransmit, argDaibikiCode) Then
                Return False
            End If

            Dim corCod As String = Utility.DBHelper.GetString(argOffice("InChrgCorCod")).Trim()
            Dim obsCod As String = Utility.DBHelper.GetString(argOffice("InChrgOBsCod")).Trim()
            If corCod.Length = 0 OrElse obsCod.Length = 0 Then
                Return False
            End If
            argTransmitZen.Columns.Add("InChrgCorCod", GetType(String))
            argTransmitZen.Columns.Add("InChrgOBsCod", GetType(String))
            argTransmitZen.Rows.Add(corCod, obsCod)
            argOfficeZen = New T021Office().GetT021OfficeData(corCod, obsCod)
            Return argOfficeZen.Rows.Count > 0
        End Function

        ''' <summary>
        ''' The lookup the four share: the first fitting contract, ordered by its office codes,
        ''' whose office exists. The outputs are emptied first.
        ''' </summary>
        Private Shared Function FindContract(ByVal argData As T070DpcPlnTrxHer.T070DpcPlnTrxData, ByVal argKind As GETKIND, ByVal argSyukka As Boolean, ByRef argOffice As DataRow, ByRef argTransmit As DataTable, ByRef argDaibikiCode As String) As Boolean
            argOffice = Nothing
            argTransmit = New DataTable
            argDaibikiCode = String.Empty

            Dim sql As New Text.StringBuilder
            sql.AppendLine(" SELECT T.* FROM T021TransmitData AS T ")
            sql.AppendLine(" INNER JOIN T021Office AS O ON O.LbrCorCod = T.fd_LbrCorCod AND O.LbrOBsCod = T.fd_LbrOBsCod ")
            sql.AppendLine(" WHERE T.com_member_id = :com_member_id ")
            sql.AppendLine(" AND T.yubin_sbt = :yubin_sbt ")
            Dim haitatsushiteiSbt As String = String.Empty
            Select Case argKind
                Case GETKIND.CHECK
                    haitatsushiteiSbt = Utility.Core.ReplaceNullValueAsString(argData.Head.haitatsushitei_sbt, String.Empty).Trim()
                    If haitatsushiteiSbt.Length > 0 Then
                        sql.AppendLine(" AND (IFNULL(T.haitatsushitei_sbt, '') = '' OR T.haitatsushitei_sbt = :haitatsushitei_sbt) ")
                    End If
                    If argData.Head.daibiki_sbt = "1" Then
                        sql.AppendLine(" AND T.daibiki_kahi_kbn = '1' ")
                    End If
                Case GETKIND.Daibiki
                    sql.AppendLine(" AND T.daibiki_kahi_kbn = '1' ")
            End Select
            If argSyukka Then
                sql.AppendLine(" AND T.syukka_kahi_kbn = '1' ")
            End If
            sql.AppendLine(" ORDER BY T.fd_LbrCorCod, T.fd_LbrOBsCod ")
            sql.AppendLine(" LIMIT 1 ")

            Dim transmit As New DataTable
            Using q As PreparedQuery = DataAccess.GetInstance().CreatePreparedQuery(sql.ToString())
                q.SetString("com_member_id", T070PrtLblCnfMst.IdOrDefault(argData.Head.com_member_id, SystemContext.ComMemberID))
                q.SetString("yubin_sbt", argData.Head.yubin_sbt)
                If haitatsushiteiSbt.Length > 0 Then
                    q.SetString("haitatsushitei_sbt", haitatsushiteiSbt)
                End If
                q.Fill(transmit)
            End Using
            If transmit.Rows.Count = 0 Then
                Return False
            End If

            Dim office As DataTable = New T021Office().GetT021OfficeData(Utility.DBHelper.GetString(transmit.Rows(0)("fd_LbrCorCod")), Utility.DBHelper.GetString(transmit.Rows(0)("fd_LbrOBsCod")))
            argTransmit = transmit
            argOffice = office.Rows(0)
            argDaibikiCode = Utility.DBHelper.GetString(argOffice("nikkei_syukei_cd")).Trim()
            Return True
        End Function

    End Class

End Namespace
