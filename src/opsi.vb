''' <summary>
''' Options window. It also carries the tray icon Notif and its menu, which star drives.
''' </summary>
Public Class opsi

    ''' <summary>
    ''' Dual Hotkey > Activate/Deactivate and the tray item flip hotoff; star.Timer6 then sets the
    ''' texts, the balloon tip and Timer3.
    ''' </summary>
    Private Sub ActivateDeactiveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActivateDeactiveToolStripMenuItem.Click, ToolStripMenuItem2.Click
        star.hotoff = Not star.hotoff
        star.Timer6.Enabled = True
    End Sub

    ''' <summary>
    ''' Keystrike > Activate/Deactivate and the tray item flip blade; star.Timer9 then sets the
    ''' texts, the balloon tip and b1.
    ''' </summary>
    Private Sub ActivateDeactivateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActivateDeactivateToolStripMenuItem.Click, ToolStripMenuItem3.Click
        star.blade = Not star.blade
        star.Timer9.Enabled = True
    End Sub

    ''' <summary>
    ''' One-shot, started by star.Timer2 once the Dual Hotkey rows are loaded: lists their names.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ListBox1.Items.Clear()
        ListBox1.Items.AddRange(star.nama.Items)
        Timer2.Enabled = False
    End Sub

    Private Sub Notif_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Notif.MouseClick
        If e.Button = MouseButtons.Left Then
            Me.Show()
        End If
    End Sub

    ''' <summary>
    ''' The tray icon lives on this form, so closing it by hand only hides it.
    ''' </summary>
    Private Sub opsi_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Closing star ends the program, and star_FormClosing hides the tray icon.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        star.Close()
    End Sub
End Class
