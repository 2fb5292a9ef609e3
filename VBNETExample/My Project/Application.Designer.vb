Namespace My

    Partial Friend Class MyApplication

        'Form1 is the main form; closing it ends the application.
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.VB.NETExample.Form1
        End Sub

    End Class

End Namespace
