Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' The form that My.Application starts and runs until it closes.
        ''' </summary>
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.UHFDemoMultiVersion2.MainForm
        End Sub

    End Class

End Namespace
