Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' Runs once at startup; whichever form is assigned to MainForm opens first.
        ''' </summary>
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = My.Forms.TestCompendiums
        End Sub

    End Class

End Namespace
