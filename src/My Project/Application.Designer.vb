Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.Melting_Point.Melting_Curve
        End Sub

    End Class

End Namespace
