Namespace My

    ' The Visual Basic application framework (MyType WindowsForms) starts the program through this
    ' class: it shows the default instance of Form1 as the main form.
    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.iniedit.Form1
        End Sub
    End Class
End Namespace
