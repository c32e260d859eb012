Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' The first command-line argument, when given, is the start mode of the screen.
        ''' </summary>
        Protected Overrides Sub OnCreateMainForm()
            If CommandLineArgs.Count > 0 Then
                MainForm = New DeliveryOptionsForm(CommandLineArgs(0))
            Else
                MainForm = New DeliveryOptionsForm()
            End If
        End Sub

    End Class

End Namespace
