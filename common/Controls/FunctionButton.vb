Namespace Controls

    ''' <summary>画面共通のボタン</summary>
    Public Class FunctionButton
        Inherits Button
        Implements IControlEx, System.ComponentModel.ISupportInitialize

        ''' <summary>
        ''' Assembly, Method, Parameter and Value are only stored; nothing here reads them.
        ''' </summary>
        Public Property Assembly As String

        Public Property Method As String

        Public Property Parameter As String

        Public Property Value As Object

        Public Property Group As String

        Public Property GuideText As String

        Public Property CanCustomilze As Boolean

        Public ReadOnly Property Id As String Implements IControlEx.Id
            Get
                ' The control's Name, so "" until Name is set.
                Return Name
            End Get
        End Property

        Public Sub SetFocus() Implements IControlEx.SetFocus
            Focus()
        End Sub

        ''' <summary>
        ''' Empty hooks, so the designer's BeginInit and EndInit calls do nothing.
        ''' </summary>
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

    End Class

End Namespace
