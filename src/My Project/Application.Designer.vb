Namespace My
    ' The compiler's Main runs this application, whose main window is the default Form1.
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.CYVILIX.Form1
        End Sub
    End Class
End Namespace
