Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.ValroLix.MainForm
        End Sub

    End Class

End Namespace
