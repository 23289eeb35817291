''' <summary>
''' The options window and tray menu, through the forms as the program joins them.
''' </summary>
Public Class FormsTests

    ''' <summary>
    ''' Both rows share one target script, so a .ran file shows that some row started, not which
    ''' one. No HOTON.src is written, so the first press of a then s is expected to start nothing.
    ''' </summary>
    <Fact>
    Public Sub Options_ListsLoadedRows_MenuPairsFlipBothWays_RowStartsOnlyWhileOn()
        Forms.Clean()
        Dim target = App.Target(Forms.Base & "row.sh")
        For Each row In {"mail", "notes"}
            Forms.Put("Hotkey\HK1\" & row, If(row = "mail", "A", "N"))
            Forms.Put("Hotkey\HK2\" & row, If(row = "mail", "S", "M"))
            Forms.Put("Hotkey\HK3\" & row, target)
        Next
        Using forms As New Forms()
            ' The names are sorted before comparing, so the test does not depend on the order in
            ' which star loads the rows.
            Assert.Equal({"mail", "notes"}, forms.Read(Function(s, o) o.ListBox1.Items.Cast(Of String)().OrderBy(Function(n) n).ToArray()))

            App.Press(300, "a", "s")
            Assert.False(App.Ran(target, 0.5))
            ' The loop runs once with the Dual Hotkey menu item and once with its tray twin. Each
            ' pass turns the feature on and off again, so the next pass starts from the same off
            ' state.
            For Each item In {Function(o As opsi) o.ActivateDeactiveToolStripMenuItem, Function(o As opsi) o.ToolStripMenuItem2}
                forms.Click(item)
                Assert.Equal("Deactivate Dual Hotkey", forms.Read(Function(s, o) o.ToolStripMenuItem2.Text))
                Assert.Equal("Deactivate", forms.Read(Function(s, o) o.ActivateDeactiveToolStripMenuItem.Text))
                App.Press(300, "a", "s")
                Assert.True(App.Ran(target))
                forms.Click(item)
                Assert.Equal("Activate Dual Hotkey", forms.Read(Function(s, o) o.ToolStripMenuItem2.Text))
                Assert.Equal("Activate", forms.Read(Function(s, o) o.ActivateDeactiveToolStripMenuItem.Text))
                ' The .ran file is removed so that the following check sees only a start made
                ' while the feature is off.
                File.Delete(target & ".ran")
                App.Press(300, "a", "s")
                Assert.False(App.Ran(target, 0.5))
            Next

            ' Keystrike is checked through its item texts and star's b1, which is expected to be
            ' enabled only while the feature is on. No keys are pressed here.
            For Each item In {Function(o As opsi) o.ActivateDeactivateToolStripMenuItem, Function(o As opsi) o.ToolStripMenuItem3}
                forms.Click(item)
                Assert.Equal("Deactivate Keystrike", forms.Read(Function(s, o) o.ToolStripMenuItem3.Text))
                Assert.True(forms.Read(Function(s, o) s.b1.Enabled))
                forms.Click(item)
                Assert.Equal("Activate", forms.Read(Function(s, o) o.ActivateDeactivateToolStripMenuItem.Text))
                Assert.False(forms.Read(Function(s, o) s.b1.Enabled))
            Next
        End Using
    End Sub

    ''' <summary>
    ''' With both marker files written empty, the menu items are expected to stay disabled. b1 and
    ''' Timer3 are expected to start enabled without any click.
    ''' </summary>
    <Fact>
    Public Sub AlwaysOn_KeepsBothPairsOfItemsDisabled()
        Forms.Clean()
        Forms.Put("Hotkey\HOTON.src", "")
        Forms.Put("Blade\BLADEON.src", "")
        Using forms As New Forms()
            Assert.False(forms.Read(Function(s, o) o.ToolStripMenuItem2.Enabled Or o.ActivateDeactiveToolStripMenuItem.Enabled))
            Assert.False(forms.Read(Function(s, o) o.ToolStripMenuItem3.Enabled Or o.ActivateDeactivateToolStripMenuItem.Enabled))
            Assert.True(forms.Read(Function(s, o) s.b1.Enabled And s.Timer3.Enabled))
        End Using
    End Sub

    <Fact>
    Public Sub ClosingOptionsHidesIt_ExitClosesStarAndHidesTrayIcon()
        Forms.Clean()
        ' Creating the Hotkey folder keeps star from opening the first-run window.
        Directory.CreateDirectory(Forms.Base & "Hotkey")
        Using forms As New Forms()
            ' The reference is taken before star closes, so Notif can still be read after the UI
            ' thread has ended.
            Dim options As opsi = forms.Read(Function(s, o) o)
            ' Show and Close run inside one Read, so both happen on the forms' thread. Afterwards
            ' the window is expected to be hidden, not disposed.
            forms.Read(Function(s, o)
                           o.Show()
                           o.Close()
                           Return True
                       End Function)
            Assert.False(forms.Read(Function(s, o) o.Visible Or o.IsDisposed))
            forms.Click(Function(o) o.ExitToolStripMenuItem)
            Assert.True(forms.Ended)
            Assert.False(options.Notif.Visible)
        End Using
    End Sub
End Class
