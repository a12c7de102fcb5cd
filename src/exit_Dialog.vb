''' <summary>
''' Password prompt that closes with OK only when the typed text equals this_ini(10), which Load_ini
''' defaults to the super password; a wrong entry shows an error and keeps the dialog open, and
''' Cancel closes it with Cancel.
''' </summary>
Public Class exit_Dialog


    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        TextBox1.Focus()
        If TextBox1.Text = this_ini(10) Then
            TextBox1.Text = ""
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            MessageBox.Show("你输入的密码不正确", "错误", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub exit_Dialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        TextBox1.Focus()
    End Sub
End Class
