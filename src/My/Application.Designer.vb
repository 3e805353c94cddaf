Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.TK5000_SPT10_Datalogger_Reader.Form1
        End Sub
    End Class
End Namespace
