''' <summary>
''' Modal dialog that stores the trimmed password in Passwordstring and closes with OK, or clears
''' Passwordstring and closes with Cancel, so the caller checks DialogResult and then reads the
''' property.
''' </summary>
Public Class DelTurniereLogin
    Public Property Passwordstring As String
    Private Sub OK_Click(sender As Object, e As EventArgs) Handles OK.Click
        Passwordstring = PasswordTextBox.Text.Trim
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click

        Passwordstring = ""
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub DelTurniereLogin_Load(sender As Object, e As EventArgs) Handles Me.Load
    End Sub
End Class
