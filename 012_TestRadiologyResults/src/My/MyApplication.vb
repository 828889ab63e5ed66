Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' Sets the TestRadiologyResults form as the window the application opens with.
        ''' </summary>
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = My.Forms.TestRadiologyResults
        End Sub

    End Class

End Namespace
