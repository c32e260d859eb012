Namespace Controls

    ''' <summary>画面共通のチェックボックス</summary>
    Public Class CheckBoxEx
        Inherits CheckBox
        Implements IControlEx

        ''' <summary>チェック状態 (Checked と同じ)</summary>
        Public Property Value As Boolean
            Get
                ' Value is a Boolean view of Checked, so setting either one triggers the same
                ' CheckedChanged handling.
                Return Checked
            End Get
            Set(ByVal value As Boolean)
                Checked = value
            End Set
        End Property

        ''' <summary>
        ''' Group, GuideText and CanCustomilze are only stored; nothing here reads them.
        ''' </summary>
        Public Property Group As String

        Public Property GuideText As String

        Public Property CanCustomilze As Boolean

        Public ReadOnly Property Id As String Implements IControlEx.Id
            Get
                ' Id is the control's Name, so it is "" until Name is set.
                Return Name
            End Get
        End Property

        Public Sub SetFocus() Implements IControlEx.SetFocus
            Focus()
        End Sub

    End Class

End Namespace
