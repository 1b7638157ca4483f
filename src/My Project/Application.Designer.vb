Namespace My
    ' The compiler's application framework (MyType WindowsForms) supplies Sub Main; this names the
    ' form it starts with.
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.rEXIF.Main
        End Sub
    End Class
End Namespace
