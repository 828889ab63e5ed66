Imports System.Reflection

''' <summary>
''' Answers the modal windows that a click opens, from a Windows Forms timer: a message box is
''' closed with button Answer (0: OK, or Yes; 1: No) and its text kept in Messages; a file
''' dialog is cancelled while Cancels is above zero, else gets FileName typed into its name box and is accepted.
''' </summary>
Public Class Modals
    Public ReadOnly Property Messages As New List(Of String)
    Public Property FileName As String
    Public Property Cancels As Integer
    Public Property Answer As Integer

    ''' <summary>Runs the action while the timer answers what it opens; returns the texts of the message boxes.</summary>
    Public Shared Function Run(action As Action, Optional fileName As String = Nothing, Optional cancels As Integer = 0, Optional answer As Integer = 0) As List(Of String)
        Dim m As New Modals With {.FileName = fileName, .Cancels = cancels, .Answer = answer}
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, AddressOf m.Tick
        t.Start()
        Try
            action()
        Finally
            t.Stop()
            t.Dispose()
        End Try
        Return m.Messages
    End Function

    Private Sub Tick(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If Not f.Modal OrElse Not f.Visible Then Continue For
            Dim flags = BindingFlags.NonPublic Or BindingFlags.Instance
            Dim text = f.GetType().GetField("msgbox_text", flags)
            If text IsNot Nothing Then
                Messages.Add(CStr(text.GetValue(f)))
                CType(f.GetType().GetField("buttons", flags).GetValue(f), Button())(Answer).PerformClick()
            ElseIf Cancels > 0 Then
                Cancels -= 1
                CType(f.CancelButton, Button).PerformClick()
            ElseIf FileName IsNot Nothing Then
                Dim name = f.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                name.Text = FileName
                FileName = Nothing
                CType(f.AcceptButton, Button).PerformClick()
            End If
        Next
    End Sub
End Class
