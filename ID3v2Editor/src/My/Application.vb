Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            ' Sets the default Form1 instance as the window shown at startup.
            Me.MainForm = Global.ID3v2Editor.Form1
        End Sub

    End Class

End Namespace
