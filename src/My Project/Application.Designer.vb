Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.xFPE.FRM_FPE_Tools
        End Sub

    End Class

End Namespace
