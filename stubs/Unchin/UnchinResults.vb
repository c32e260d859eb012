' Stand-in for the result types of the postage engine (jp.pelrora.LabelPrintClient.Z01I01V01.
' Utility), which can't be had here. Only the members the bulk-change screen reads are kept.
' Amounts are yen; a failed result has Result False and every amount 0.

Namespace jp.pelrora.LabelPrintClient.Z01I01V01.Utility

    ''' <summary>
    ''' What UnchinCalculator answers: a YuPackUnchinResult or a YubinUnchinResult, matching the
    ''' parameter. Result is False when no rate fits.
    ''' </summary>
    Public Interface IUnchinResult
        ReadOnly Property Result As Boolean
    End Interface

    ''' <summary>
    ''' Parcel (ゆうパック) postage.
    ''' </summary>
    Public Class YuPackUnchinResult
        Implements IUnchinResult

        Private m_result As Boolean

        Public Property Result As Boolean Implements IUnchinResult.Result
            Get
                Return m_result
            End Get
            Friend Set(value As Boolean)
                m_result = value
            End Set
        End Property

        ''' <summary>Kihonryokin_amn + horei_amn.</summary>
        Public Property Unchin_amn As Integer
        ''' <summary>Return-trip charge.</summary>
        Public Property fukurounchin_amn As Integer
        ''' <summary>Base rate × pieces.</summary>
        Public Property Kihonryokin_amn As Integer
        ''' <summary>Registered / security fee.</summary>
        Public Property Warimashi_amn As Integer
        ''' <summary>Cold (chilled/frozen) surcharge × pieces.</summary>
        Public Property horei_amn As Integer
        Public Property Waribiki_amn As Integer
        ''' <summary>Unchin + fukurounchin + Warimashi + Daibiki_hikikae.</summary>
        Public Property Yuubinsyokei_amn As Integer
        ''' <summary>Cash-on-delivery fee.</summary>
        Public Property Daibiki_hikikae_amn As Integer
        Public Property chosei_amn As Integer
        Public Property Sonota_amn As Integer
        ''' <summary>Consumption tax (10 %) included in Ryosyu_amn.</summary>
        Public Property unchinshohizei_amn As Integer
        ''' <summary>Amount charged.</summary>
        Public Property Ryosyu_amn As Integer
    End Class

    ''' <summary>
    ''' Mail (ゆうビン) postage.
    ''' </summary>
    Public Class YubinUnchinResult
        Implements IUnchinResult

        Private m_result As Boolean

        Public Property Result As Boolean Implements IUnchinResult.Result
            Get
                Return m_result
            End Get
            Friend Set(value As Boolean)
                m_result = value
            End Set
        End Property

        ''' <summary>kihonryokin_amn + warimashi_amn.</summary>
        Public Property unchin_amn As Integer
        ''' <summary>Rate of the weight (or thickness) tier.</summary>
        Public Property kihonryokin_amn As Integer
        Public Property warimashi_amn As Integer
        ''' <summary>Express fee (types 7 and 8).</summary>
        Public Property sokutatsushitei_amn As Integer
        Public Property waribiki_amn As Integer
        ''' <summary>unchin + sokutatsushitei + kakitome + daibiki_hikikae.</summary>
        Public Property yuubinsyokei_amn As Integer
        ''' <summary>Registered / simple registered / special record fee.</summary>
        Public Property kakitome_amn As Integer
        ''' <summary>Cash-on-delivery fee.</summary>
        Public Property daibiki_hikikae_amn As Integer
        Public Property sonota_amn As Integer
        ''' <summary>Amount charged.</summary>
        Public Property ryosyu_amn As Integer
        ''' <summary>Upper weight limit (g) of the tier used; 0 for thickness-priced type 9.</summary>
        Public Property sikichi_jyuryo_amn As Integer
    End Class

End Namespace
