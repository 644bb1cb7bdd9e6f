Namespace My
    ' The start: the compiler's WindowsForms My template runs MyApplication, which opens Form1.
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.QuariRa.Form1
        End Sub
    End Class
End Namespace
