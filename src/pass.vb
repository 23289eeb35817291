''' <summary>
''' Password window. star sets pas to the text of the row's PASS file and path to the row's
''' target before it calls Show.
''' </summary>
Public Class pass
    Public pas As String
    Public path As String

    ''' <summary>
    ''' OK, also the AcceptButton: the right password starts the target the way star does and
    ''' closes the window; a wrong one is refused and the window stays for another try.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If TextBox1.Text = pas Then
            System.Diagnostics.Process.Start(path)
            Me.Close()
        Else
            TextBox1.Clear()
            MsgBox("The password is wrong", MsgBoxStyle.Critical, "Wrong password")
        End If
    End Sub
End Class
