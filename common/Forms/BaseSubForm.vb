Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls

Namespace Forms

    ''' <summary>
    ''' サブ画面の基底クラス。読み込み時に Initialize と InitializeForm を呼び、CheckGroup で
    ''' m_Controls に登録されたコントロールを順に入力チェックする。
    ''' </summary>
    Public Class BaseSubForm
        Inherits Form

        ''' <summary>入力チェックの対象コントロール (チェック順)</summary>
        Protected m_Controls As New List(Of IControlEx)

        ''' <summary>初期化。m_Controls を空にする。派生クラスはここで m_Controls に登録する。</summary>
        Protected Overridable Sub Initialize()
            m_Controls.Clear()
        End Sub

        ''' <summary>画面の初期表示。Initialize の後に呼ばれる。</summary>
        Protected Overridable Sub InitializeForm()
        End Sub

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            Initialize()
            InitializeForm()
            MyBase.OnLoad(e)
        End Sub

        ''' <summary>コントロール 1 つの入力チェック。True:OK、False:NG</summary>
        Protected Overridable Function CheckItem(ByVal argControl As IControlEx) As Boolean
            Return True
        End Function

        ''' <summary>
        ''' m_Controls を登録順に CheckItem し、最初に NG となったところで False を返す。
        ''' メッセージの表示は CheckItem 側で行う。
        ''' </summary>
        Protected Function CheckGroup() As Boolean
            For Each item As IControlEx In m_Controls
                If Not CheckItem(item) Then
                    Return False
                End If
            Next
            Return True
        End Function

        ''' <summary>
        ''' WaitingForm の表示中に別スレッドで実行される処理。True で正常終了 (DialogResult.OK)。
        ''' </summary>
        Public Overridable Function ProcessWithWaitingForm(ByVal argWaitingForm As WaitingForm) As Boolean
            Return True
        End Function

    End Class

End Namespace
