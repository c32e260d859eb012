Imports System.Reflection
Imports Byd.Connection

Namespace Entity

    ''' <summary>
    ''' Shipments, one record split over tables T070DpcPlnTrxHer_1 to _3 keyed by kanri_no.
    ''' </summary>
    Public NotInheritable Class T070DpcPlnTrxHer

        ''' <summary>One shipment as the screens pass it around; Head holds its values as text.</summary>
        Public Class T070DpcPlnTrxData
            Public ReadOnly Head As New HeadData
        End Class

        ''' <summary>The shipment's values, each "" when not set.</summary>
        Public Class HeadData
            Public com_member_id As String = String.Empty
            Public com_pc_id As String = String.Empty
            Public login_group_id As String = String.Empty
            Public login_user_id As String = String.Empty
            Public input_kbn As String = String.Empty
            Public yubin_sbt As String = String.Empty
            Public motochaku_sbt As String = String.Empty
            Public daibiki_sbt As String = String.Empty
            Public kakitome_security_sbt As String = String.Empty
            Public horei_sbt As String = String.Empty
            Public print_no As String = String.Empty
            Public haitatsu_zon_shiteiyubin_sbt As String = String.Empty
            Public haisoyoteidd_ymd As String = String.Empty
            Public fukurosyuka_ymd As String = String.Empty
            Public kukoriyo_kbn As String = String.Empty
            Public leisure_kbn As String = String.Empty
            Public todoke_kokyaku_zip As String = String.Empty
            Public todoke_kokyaku_adr1 As String = String.Empty
            Public todoke_kokyaku_adr2 As String = String.Empty
            Public todoke_kokyaku_adr3 As String = String.Empty
            Public todoke_kokyaku_tel As String = String.Empty
            Public field_yobi03 As String = String.Empty
            Public field_yobi05 As String = String.Empty
            Public haitatsushitei_sbt As String = String.Empty
            Public size_kbn As String = String.Empty
            Public shohin_jyuryo_amn As String = String.Empty
            Public songaiyosyo_amn As String = String.Empty
            Public yuso_kosu As String = String.Empty
            Public over_25kg_kbn As String = String.Empty
            Public yupack_fukusuwari_kbn As String = String.Empty
            Public yupack_doitsuwari_kbn As String = String.Empty
            Public yupack_seisakuwari_kbn As String = String.Empty
            Public daibiki_matome_kbn As String = String.Empty
            Public daibiki_shinadai_kingaku As String = String.Empty
            Public daibiki_shinashohizei_kingaku As String = String.Empty
        End Class

        ''' <summary>Rows of T070DpcPlnTrxHer_1 with primary_key (= kanri_no).</summary>
        ''' <param name="argWhere">SQL text appended after WHERE 1=1 (starts with " AND"; the table is aliased T070DpcPlnTrxHer_1)</param>
        ''' <param name="argOrder">ORDER BY list, or empty</param>
        Public Shared Function GetT070DpcPlnTrxHerData1(ByVal da As DataAccess, ByVal argWhere As String, ByVal argOrder As String) As DataTable
            Return GetData(da, "T070DpcPlnTrxHer_1", argWhere, argOrder)
        End Function

        ''' <summary>Rows of T070DpcPlnTrxHer_2 with primary_key; argWhere refers to the alias T070DpcPlnTrxHer_1.</summary>
        Public Shared Function GetT070DpcPlnTrxHerData2(ByVal da As DataAccess, ByVal argWhere As String, ByVal argOrder As String) As DataTable
            Return GetData(da, "T070DpcPlnTrxHer_2", argWhere, argOrder)
        End Function

        ''' <summary>Rows of T070DpcPlnTrxHer_3 with primary_key; argWhere refers to the alias T070DpcPlnTrxHer_1.</summary>
        Public Shared Function GetT070DpcPlnTrxHerData3(ByVal da As DataAccess, ByVal argWhere As String, ByVal argOrder As String) As DataTable
            Return GetData(da, "T070DpcPlnTrxHer_3", argWhere, argOrder)
        End Function

        Private Shared Function GetData(ByVal da As DataAccess, ByVal argTable As String, ByVal argWhere As String, ByVal argOrder As String) As DataTable
            Dim sql As New Text.StringBuilder
            sql.AppendLine(" SELECT T070DpcPlnTrxHer_1.*, T070DpcPlnTrxHer_1.kanri_no AS primary_key ")
            sql.AppendLine(" FROM " & argTable & " AS T070DpcPlnTrxHer_1 ")
            sql.AppendLine(" WHERE 1=1 " & argWhere)
            If Not String.IsNullOrEmpty(argOrder) Then
                sql.AppendLine(" ORDER BY " & argOrder)
            End If
            Dim dt As New DataTable
            Using q As PreparedQuery = da.CreatePreparedQuery(sql.ToString())
                q.Fill(dt)
            End Using
            Return dt
        End Function

        ''' <summary>
        ''' A shipment from a row: each Head field takes the row's column of the same name when the
        ''' row has it (DBNull gives "", numbers their plain text).
        ''' </summary>
        Public Shared Function CreateTransactionStructure(ByVal argRow As DataRow) As T070DpcPlnTrxData
            Dim data As New T070DpcPlnTrxData
            For Each field As FieldInfo In GetType(HeadData).GetFields()
                If argRow.Table.Columns.Contains(field.Name) Then
                    Dim value As Object = argRow(field.Name)
                    Dim text As String
                    If TypeOf value Is Decimal Then
                        text = CDec(value).ToString("0.############################", Globalization.CultureInfo.InvariantCulture)
                    Else
                        text = Convert.ToString(If(IsDBNull(value), String.Empty, value), Globalization.CultureInfo.InvariantCulture)
                    End If
                    field.SetValue(data.Head, text)
                End If
            Next
            Return data
        End Function

    End Class

End Namespace
