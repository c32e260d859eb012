' Stand-in for the postage engine (jp.pelrora.LabelPrintClient.Z01I01V01.Utility.UnchinCalculator),
' which can't be had here. It prices a request from the small rate table below instead of the
' post office's tariff data; the yen amounts are plausible, not the official tariff. The dispatch
' date, office codes and discount flags in the parameters are not used by the stand-in.
'
' Parcel (YuPackUnchinParameter), per piece:
'   size_kbn   zone 1   zone 2   zone 3     chilled ("1")   frozen ("2")   (horei_sbt)
'   060          810      870     1300          230             330
'   080         1100     1150     1560          250             350
'   100         1390     1460     1830          350             450
'   120         1610     1700     2070          450             550
'   140         1830     1920     2290           -               -
'   160         2060     2160     2520           -               -
'   170         2410     2600     2990           -               -
'   Zone: sender prefecture (sashidashi_ken_jis) and destination prefecture (todoke_jis_cd first 2
'   characters) equal → 1, |difference| <= 5 → 2, else 3. No rate fits (Result False) for an
'   unknown size, a missing or non-numeric prefecture, or a cold parcel larger than 120.
'   Registered / security (kakitome_security_sbt "1" / "2"): 435 / 380 → Warimashi_amn.
'   Cash on delivery (daibiki_sbt or tudodai_sbt "1"), by goods amount + its tax:
'   up to 10000 → 260, 30000 → 400, 100000 → 600, above → 770 → Daibiki_hikikae_amn.
'   Kihonryokin = base × pieces (at least 1), horei (cold) = cold × pieces, round trip (oufuku_sbt "1")
'   fukurounchin = Kihonryokin. Unchin = Kihonryokin + horei; Yuubinsyokei = Unchin +
'   fukurounchin + Warimashi + Daibiki_hikikae = Ryosyu; unchinshohizei = Ryosyu * 10 \ 110.
'
' Mail (YubinUnchinParameter), by yubin_sbt; the tier is the first whose limit >= the weight
' (shohin_jyuryo_amn, g) and sikichi_jyuryo_amn is that limit:
'   "1" smart letter        1000:180
'   "2", "7" standard       25:84  50:94
'   "3", "8" non-standard   within standard size: 50:120 100:140 150:210 250:250 500:390 1000:580
'                           out of standard (teikeigaikikakugai_flg "1"): 50:200 100:220 150:300
'                           250:350 500:510 1000:710 2000:1040 4000:1350
'   "5" flat-rate pack      1000:370
'   "6" international       50:190 100:300 250:600 500:1100 1000:2000 2000:3500
'   "9" packet, by thickness atsusa_sbt (weight not used, sikichi 0): "1":250 "2":310 "3":360
'   No tier fits (Result False): weight over the last limit, weight 0 for a weight-priced type,
'   unknown type, unknown thickness.
'   Express ("7", "8") sokutatsushitei_amn by weight: up to 250 → 260, 1000 → 350, above → 600.
'   kakitome_amn: "1" registered 435 (+21 per started 50000 yen of songaiyosyo_amn above 100000),
'   "2" simple registered 320, "3" special record 160. Cash on delivery (daibiki_sbt "1") as for
'   parcels by daibiki_shinadai_kingaku. unchin = kihonryokin; yuubinsyokei = unchin +
'   sokutatsushitei + kakitome + daibiki_hikikae = ryosyu.

Namespace jp.pelrora.LabelPrintClient.Z01I01V01.Utility

    ''' <summary>
    ''' Postage calculation. CalculateUnchin prices a request; CalculateUnchinNG answers the failed
    ''' result of the type that matches the request.
    ''' </summary>
    Public NotInheritable Class UnchinCalculator

        Private Sub New()
        End Sub

#Region "Rate table"

        ''' <summary>Parcel base rate per piece: size → {zone 1, zone 2, zone 3}.</summary>
        Private Shared ReadOnly YuPackBase As New Dictionary(Of String, Integer()) From {
            {"060", {810, 870, 1300}},
            {"080", {1100, 1150, 1560}},
            {"100", {1390, 1460, 1830}},
            {"120", {1610, 1700, 2070}},
            {"140", {1830, 1920, 2290}},
            {"160", {2060, 2160, 2520}},
            {"170", {2410, 2600, 2990}}}

        ''' <summary>Cold surcharge per piece: size → {chilled, frozen}. Larger sizes can't be cold.</summary>
        Private Shared ReadOnly YuPackCold As New Dictionary(Of String, Integer()) From {
            {"060", {230, 330}},
            {"080", {250, 350}},
            {"100", {350, 450}},
            {"120", {450, 550}}}

        ''' <summary>Parcel registered / security fee by kakitome_security_sbt.</summary>
        Private Shared ReadOnly YuPackSecurity As New Dictionary(Of String, Integer) From {
            {"1", 435},
            {"2", 380}}

        ''' <summary>Cash-on-delivery fee: {goods amount up to, fee}; above the last limit the last fee.</summary>
        Private Shared ReadOnly DaibikiFee As Integer()() = {
            New Integer() {10000, 260},
            New Integer() {30000, 400},
            New Integer() {100000, 600},
            New Integer() {Integer.MaxValue, 770}}

        ''' <summary>Mail weight tiers: {limit g, rate}, ascending.</summary>
        Private Shared ReadOnly SmartLetter As Integer()() = {New Integer() {1000, 180}}
        Private Shared ReadOnly Standard As Integer()() = {New Integer() {25, 84}, New Integer() {50, 94}}
        Private Shared ReadOnly NonStandard As Integer()() = {
            New Integer() {50, 120}, New Integer() {100, 140}, New Integer() {150, 210},
            New Integer() {250, 250}, New Integer() {500, 390}, New Integer() {1000, 580}}
        Private Shared ReadOnly NonStandardOutOfSize As Integer()() = {
            New Integer() {50, 200}, New Integer() {100, 220}, New Integer() {150, 300},
            New Integer() {250, 350}, New Integer() {500, 510}, New Integer() {1000, 710},
            New Integer() {2000, 1040}, New Integer() {4000, 1350}}
        Private Shared ReadOnly FlatPack As Integer()() = {New Integer() {1000, 370}}
        Private Shared ReadOnly International As Integer()() = {
            New Integer() {50, 190}, New Integer() {100, 300}, New Integer() {250, 600},
            New Integer() {500, 1100}, New Integer() {1000, 2000}, New Integer() {2000, 3500}}

        ''' <summary>Packet (type 9) rate by thickness atsusa_sbt.</summary>
        Private Shared ReadOnly PacketByThickness As New Dictionary(Of String, Integer) From {
            {"1", 250},
            {"2", 310},
            {"3", 360}}

        ''' <summary>Express fee: {weight up to g, fee}; above the last limit the last fee.</summary>
        Private Shared ReadOnly ExpressFee As Integer()() = {
            New Integer() {250, 260},
            New Integer() {1000, 350},
            New Integer() {Integer.MaxValue, 600}}

        ''' <summary>Mail registration fees by kakitome_security_sbt.</summary>
        Private Shared ReadOnly KakitomeFee As New Dictionary(Of String, Integer) From {
            {"1", 435},
            {"2", 320},
            {"3", 160}}

        ''' <summary>Registered mail: declared value covered by the base fee, step and fee per step.</summary>
        Private Const KakitomeBaseCover As Integer = 100000
        Private Const KakitomeStep As Integer = 50000
        Private Const KakitomeStepFee As Integer = 21

#End Region

        ''' <summary>
        ''' Prices the request. The result is a YuPackUnchinResult for a YuPackUnchinParameter and a
        ''' YubinUnchinResult otherwise; Result is False (amounts 0) when no rate fits.
        ''' </summary>
        Public Shared Function CalculateUnchin(ByVal param As IUnchinParameter) As IUnchinResult
            If param Is Nothing Then
                Throw New ArgumentNullException("param")
            End If
            If TypeOf param Is YuPackUnchinParameter Then
                Return CalculateYuPack(DirectCast(param, YuPackUnchinParameter))
            End If
            If TypeOf param Is YubinUnchinParameter Then
                Return CalculateYubin(DirectCast(param, YubinUnchinParameter))
            End If
            Throw New ArgumentException("Unknown postage parameter type: " & param.GetType.FullName, "param")
        End Function

        ''' <summary>
        ''' The failed result (Result False, amounts 0) for the request: a YuPackUnchinResult for a
        ''' YuPackUnchinParameter, otherwise a YubinUnchinResult.
        ''' </summary>
        Public Shared Function CalculateUnchinNG(ByVal param As IUnchinParameter) As IUnchinResult
            If TypeOf param Is YuPackUnchinParameter Then
                Return New YuPackUnchinResult
            End If
            Return New YubinUnchinResult
        End Function

#Region "Parcel"

        Private Shared Function CalculateYuPack(ByVal p As YuPackUnchinParameter) As YuPackUnchinResult
            Dim ng As New YuPackUnchinResult
            Dim size As String = Trimmed(p.size_kbn)

            Dim baseRates As Integer() = Nothing
            If Not YuPackBase.TryGetValue(size, baseRates) Then
                Return ng
            End If

            Dim fromPref As Integer = Prefecture(p.sashidashi_ken_jis)
            Dim toPref As Integer = Prefecture(p.todoke_jis_cd)
            If fromPref = 0 OrElse toPref = 0 Then
                Return ng
            End If

            Dim zone As Integer
            If fromPref = toPref Then
                zone = 1
            ElseIf Math.Abs(fromPref - toPref) <= 5 Then
                zone = 2
            Else
                zone = 3
            End If

            Dim cold As Integer = 0
            Dim horei As String = Trimmed(p.horei_sbt)
            If horei = "1" OrElse horei = "2" Then
                Dim coldRates As Integer() = Nothing
                If Not YuPackCold.TryGetValue(size, coldRates) Then
                    Return ng
                End If
                cold = coldRates(If(horei = "1", 0, 1))
            End If

            Dim pieces As Integer = Math.Max(1, p.yuso_kosu)

            Dim r As New YuPackUnchinResult
            r.Kihonryokin_amn = baseRates(zone - 1) * pieces
            r.horei_amn = cold * pieces
            r.Unchin_amn = r.Kihonryokin_amn + r.horei_amn
            If Trimmed(p.oufuku_sbt) = "1" Then
                r.fukurounchin_amn = r.Kihonryokin_amn
            End If

            Dim security As Integer = 0
            If YuPackSecurity.TryGetValue(Trimmed(p.kakitome_security_sbt), security) Then
                r.Warimashi_amn = security
            End If

            If Trimmed(p.daibiki_sbt) = "1" OrElse Trimmed(p.tudodai_sbt) = "1" Then
                r.Daibiki_hikikae_amn = CashOnDeliveryFee(CLng(p.daibiki_shinadai_kingaku) + p.daibiki_shinashohizei_kingaku)
            End If

            r.Yuubinsyokei_amn = r.Unchin_amn + r.fukurounchin_amn + r.Warimashi_amn + r.Daibiki_hikikae_amn
            r.Ryosyu_amn = r.Yuubinsyokei_amn
            r.unchinshohizei_amn = r.Ryosyu_amn * 10 \ 110
            r.Result = True
            Return r
        End Function

        ''' <summary>
        ''' Prefecture number 1 to 47 from the first 2 characters of a JIS code, or 0 when missing or
        ''' not a prefecture.
        ''' </summary>
        Private Shared Function Prefecture(ByVal jis As String) As Integer
            Dim s As String = Trimmed(jis)
            If s.Length < 2 Then
                Return 0
            End If
            Dim n As Integer
            If Not Integer.TryParse(s.Substring(0, 2), System.Globalization.NumberStyles.None, System.Globalization.CultureInfo.InvariantCulture, n) Then
                Return 0
            End If
            If n < 1 OrElse n > 47 Then
                Return 0
            End If
            Return n
        End Function

#End Region

#Region "Mail"

        Private Shared Function CalculateYubin(ByVal p As YubinUnchinParameter) As YubinUnchinResult
            Dim ng As New YubinUnchinResult
            Dim sbt As String = Trimmed(p.yubin_sbt)
            Dim weight As Integer = p.shohin_jyuryo_amn

            Dim rate As Integer
            Dim limit As Integer
            If sbt = "9" Then
                ' Priced by thickness; the weight is not used and there is no threshold weight.
                If Not PacketByThickness.TryGetValue(Trimmed(p.atsusa_sbt), rate) Then
                    Return ng
                End If
                limit = 0
            Else
                Dim tiers As Integer()()
                Select Case sbt
                    Case "1"
                        tiers = SmartLetter
                    Case "2", "7"
                        tiers = Standard
                    Case "3", "8"
                        tiers = If(Trimmed(p.teikeigaikikakugai_flg) = "1", NonStandardOutOfSize, NonStandard)
                    Case "5"
                        tiers = FlatPack
                    Case "6"
                        tiers = International
                    Case Else
                        Return ng
                End Select
                If weight <= 0 OrElse Not FindTier(tiers, weight, limit, rate) Then
                    Return ng
                End If
            End If

            Dim r As New YubinUnchinResult
            r.kihonryokin_amn = rate
            r.warimashi_amn = 0
            r.unchin_amn = r.kihonryokin_amn + r.warimashi_amn
            r.sikichi_jyuryo_amn = limit

            If sbt = "7" OrElse sbt = "8" Then
                Dim upTo As Integer
                Dim express As Integer
                FindTier(ExpressFee, weight, upTo, express)
                r.sokutatsushitei_amn = express
            End If

            Dim kakitomeSbt As String = Trimmed(p.kakitome_security_sbt)
            Dim kakitome As Integer = 0
            If KakitomeFee.TryGetValue(kakitomeSbt, kakitome) Then
                If kakitomeSbt = "1" AndAlso p.songaiyosyo_amn > KakitomeBaseCover Then
                    Dim steps As Integer = (p.songaiyosyo_amn - KakitomeBaseCover + KakitomeStep - 1) \ KakitomeStep
                    kakitome += steps * KakitomeStepFee
                End If
                r.kakitome_amn = kakitome
            End If

            If Trimmed(p.daibiki_sbt) = "1" Then
                r.daibiki_hikikae_amn = CashOnDeliveryFee(p.daibiki_shinadai_kingaku)
            End If

            r.yuubinsyokei_amn = r.unchin_amn + r.sokutatsushitei_amn + r.kakitome_amn + r.daibiki_hikikae_amn
            r.ryosyu_amn = r.yuubinsyokei_amn
            r.Result = True
            Return r
        End Function

#End Region

        ''' <summary>
        ''' First tier whose limit is at least value. Returns False when value is over the last limit.
        ''' </summary>
        Private Shared Function FindTier(ByVal tiers As Integer()(), ByVal value As Integer, ByRef limit As Integer, ByRef amount As Integer) As Boolean
            For Each tier As Integer() In tiers
                If value <= tier(0) Then
                    limit = tier(0)
                    amount = tier(1)
                    Return True
                End If
            Next
            Return False
        End Function

        Private Shared Function CashOnDeliveryFee(ByVal goodsAmount As Long) As Integer
            For Each tier As Integer() In DaibikiFee
                If goodsAmount <= tier(0) Then
                    Return tier(1)
                End If
            Next
            Return DaibikiFee(DaibikiFee.Length - 1)(1)
        End Function

        Private Shared Function Trimmed(ByVal s As String) As String
            If s Is Nothing Then
                Return String.Empty
            End If
            Return s.Trim
        End Function

    End Class

End Namespace
