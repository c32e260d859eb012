' Stand-in for the parameter types of the postage engine (jp.pelrora.LabelPrintClient.Z01I01V01.
' Utility), which can't be had here. Only the members the bulk-change screen sets are kept; the
' stand-in calculator in UnchinCalculator.vb reads the ones its rate table needs. Codes are kept as
' the strings the program passes; strings start as String.Empty and numbers as 0.

Namespace jp.pelrora.LabelPrintClient.Z01I01V01.Utility

    ''' <summary>
    ''' What UnchinCalculator accepts: a YuPackUnchinParameter (parcel) or a YubinUnchinParameter
    ''' (every other mail type).
    ''' </summary>
    Public Interface IUnchinParameter
    End Interface

    ''' <summary>
    ''' Parcel (ゆうパック) postage request.
    ''' </summary>
    Public Class YuPackUnchinParameter
        Implements IUnchinParameter

        Public Property kamotsushohin_cd As String = String.Empty
        Public Property EntCod As String = String.Empty
        Public Property BEsCod As String = String.Empty
        Public Property Dep001Cod As String = String.Empty
        Public Property Dep002Cod As String = String.Empty
        ''' <summary>Sender prefecture, 2 digits ("13").</summary>
        Public Property sashidashi_ken_jis As String = String.Empty
        Public Property sashidashi_shiku_jis As String = String.Empty
        ''' <summary>Dispatch date, yyyyMMdd.</summary>
        Public Property hassou_ymd As String = String.Empty
        ''' <summary>Destination JIS code, 8 characters; the first 2 are the prefecture.</summary>
        Public Property todoke_jis_cd As String = String.Empty
        Public Property motochaku_sbt As String = String.Empty
        ''' <summary>"1" round trip.</summary>
        Public Property oufuku_sbt As String = String.Empty
        ''' <summary>"1" cash on delivery.</summary>
        Public Property daibiki_sbt As String = String.Empty
        ''' <summary>"1" cash on delivery collected through the office (通代).</summary>
        Public Property tudodai_sbt As String = String.Empty
        ''' <summary>"1" chilled, "2" frozen, anything else normal.</summary>
        Public Property horei_sbt As String = String.Empty
        Public Property kukoriyo_kbn As String = String.Empty
        Public Property leisure_kbn As String = String.Empty
        ''' <summary>"1" registered, "2" security service.</summary>
        Public Property kakitome_security_sbt As String = String.Empty
        Public Property honnin_sbt As String = String.Empty
        Public Property over_25kg_kbn As String = String.Empty
        ''' <summary>Size, 3 digits ("060" to "170").</summary>
        Public Property size_kbn As String = String.Empty
        ''' <summary>Number of pieces.</summary>
        Public Property yuso_kosu As Integer
        Public Property daibiki_shinadai_kingaku As Integer
        Public Property daibiki_shinashohizei_kingaku As Integer
        Public Property sashidashi_kbn As String = String.Empty
        Public Property yupack_oufukuwari_kbn As String = String.Empty
        Public Property yupack_suryowari_kbn As String = String.Empty
        Public Property yupack_fukusuwari_kbn As String = String.Empty
        Public Property yupack_doitsuwari_kbn As String = String.Empty
        Public Property yupack_seisakuwari_kbn As String = String.Empty
    End Class

    ''' <summary>
    ''' Mail (ゆうビン) postage request for every type other than the parcel.
    ''' </summary>
    Public Class YubinUnchinParameter
        Implements IUnchinParameter

        ''' <summary>Dispatch date, yyyyMMdd.</summary>
        Public Property hassou_ymd As String = String.Empty
        Public Property com_member_id As String = String.Empty
        Public Property com_pc_id As String = String.Empty
        Public Property login_group_id As String = String.Empty
        Public Property login_user_id As String = String.Empty
        ''' <summary>Mail type: "1", "2", "3", "5", "6", "7", "8" or "9".</summary>
        Public Property yubin_sbt As String = String.Empty
        Public Property yumail_spsiyo_kbn As String = String.Empty
        ''' <summary>"1" registered, "2" simple registered, "3" special record.</summary>
        Public Property kakitome_security_sbt As String = String.Empty
        Public Property haitatsushitei_sbt As String = String.Empty
        ''' <summary>"1" cash on delivery.</summary>
        Public Property daibiki_sbt As String = String.Empty
        Public Property haiten_area As String = String.Empty
        Public Property haitatsushitei_yobi_sbt As String = String.Empty
        Public Property jigyoshoshishobako_kbn As String = String.Empty
        ''' <summary>Declared value for registered mail, yen.</summary>
        Public Property songaiyosyo_amn As Integer
        ''' <summary>Weight, grams.</summary>
        Public Property shohin_jyuryo_amn As Integer
        Public Property daibiki_shinadai_kingaku As Integer
        ''' <summary>Thickness for type 9: "1", "2" or "3" (cm).</summary>
        Public Property atsusa_sbt As String = String.Empty
        ''' <summary>"1" out of the standard size (定形外規格外).</summary>
        Public Property teikeigaikikakugai_flg As String = String.Empty
    End Class

End Namespace
