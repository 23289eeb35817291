' Runs as a hidden form that loads shortcut definitions from text files beside the executable and
' polls the keyboard on timers, so that a key combination opens a file, a folder or a web address.
' Load creates the Hotkey and Blade folder trees and starts one-shot timers. Timer1 reads the
' HOTON.src and BLADEON.src flags, and Timer2 and Timer8 call extract and blader to fill the
' row-aligned lists. Timer3 then scans the dual hotkey rows, while b1 to b5 form a chain of step
' timers that match a sequence of up to five keys, passing progress along through val, row and
' keyword, and separ returns the chain to b1 when it fires. A match either starts the target
' directly or, when a file with the row's name exists in a PASS folder, hands that file's text and
' the target to the pass form. Timer4 and detector toggle the two features from Alt+Shift and
' Alt+Ctrl, and the other timers keep the opsi menu texts, enabled states and balloon tips in line
' with hotoff, hoton, blade and bladecon.
Imports System.IO
Imports System.Collections.ObjectModel
''' <summary>
''' Hidden startup form that does all the polling: dual hotkeys through Timer3 over hk1, hk2,
''' aksi and nama, and key sequences through b1 to b5 over k1 to k5, aks and namas. The ListBoxes
''' hold the loaded configuration, one entry per row, and the lists line up by row index.
''' </summary>
Public Class star
    ''' <summary>
    ''' True means the dual hotkeys are off. Timer3 only launches while hotoff is False, and Timer4
    ''' and the tray menu flip it.
    ''' </summary>
    Public hotoff As Boolean
    Public pas As Boolean
    ''' <summary>
    ''' True while Keystrike sequence matching is switched on; detector flips it, and Timer9 and
    ''' Timer10 read it to start or stop b1.
    ''' </summary>
    Public blade As Boolean
    ''' <summary>
    ''' Set from BLADEON.src in Timer1. While it is True, detector ignores Alt+Ctrl, Timer9 changes
    ''' nothing and Timer10 disables the Keystrike menu items, so this form never flips blade.
    ''' </summary>
    Public bladecon As Boolean
    ''' <summary>
    ''' Path of the password file for the dual hotkey row being launched; Timer3 rebuilds it for
    ''' each launch, while b2 to b5 declare their own local of the same name.
    ''' </summary>
    Private pal As String
    ''' <summary>
    ''' Win32 key-state query that works whatever window has focus. Every caller treats any nonzero
    ''' result as down, so the low bit (pressed since the previous query) counts as well as the high
    ''' bit.
    ''' </summary>
    Public Declare Function GetAsyncKeyState Lib "user32.dll" (ByVal vKey As Integer) As UShort
    ''' <summary>
    ''' True when HOTON.src existed at startup. Timer5 then keeps the dual hotkey menu items
    ''' disabled, and Timer7 shows the always-on balloon instead of the on/off one.
    ''' </summary>
    Private hoton As Boolean
    ''' <summary>
    ''' Sequence step: 0 is idle, and 1 to 4 count the keys matched so far in row. Each b
    ''' timer only advances when val is one less than its own number.
    ''' </summary>
    Private val As Integer
    Private mypath As String
    ''' <summary>
    ''' keyword holds the name of the last matched key. row holds the index into k1 to k5,
    ''' aks and namas, and b1 fixes it for the whole sequence.
    ''' </summary>
    Private keyword As String
    Private row As Integer
    Private mykey As Integer
    ''' <summary>
    ''' The dual hotkey row that Timer3 last acted on while its keys are still down, so a row starts
    ''' once per press; -1 when none.
    ''' </summary>
    Private fired As Integer = -1

    ''' <summary>
    ''' Callers append folder names such as "Hotkey\HK1" directly to this value with no separator of
    ''' their own, relying on BaseDirectory's trailing separator.
    ''' </summary>
    Function App_Path() As String
        Return AppDomain.CurrentDomain.BaseDirectory
    End Function
    ''' <summary>
    ''' Row i of hk1, hk2 and aksi is the whole text of the i-th file in HK1, HK2 and HK3, and
    ''' nama gets the HK1 file name. All loops count by HK1's files, so HK2 and HK3 must hold at
    ''' least as many files or the read goes out of range.
    ''' </summary>
    Sub extract()

        Dim file, file2, file3 As ReadOnlyCollection(Of String)
        ' Row pairing depends only on index order: row x of hk1, hk2 and aksi is the x-th entry
        ' GetFiles returns for each folder, whatever the files are named.
        file = My.Computer.FileSystem.GetFiles(App_Path() & "Hotkey\HK1")
        file2 = My.Computer.FileSystem.GetFiles(App_Path() & "Hotkey\HK2")
        file3 = My.Computer.FileSystem.GetFiles(App_Path() & "Hotkey\HK3")

        ' x is shared by all four loops and is reset to 0 before each one.
        Dim x As Integer = 0
        ' When HK1 is empty only hk1 is cleared; hk2, aksi and nama keep earlier rows, and
        ' Timer3 bounds its scan by hk1.
        hk1.Items.Clear()

        ' A Do...Loop Until body always runs at least once, so this test is what keeps file(0)
        ' from being read when HK1 is empty.
        If file.Count > 0 Then
            Dim baca As StreamReader
            Do
                ' ReadToEnd takes the whole file, so any trailing line break becomes part of the
                ' entry, and keyc and the "Alt" tests compare that full text.
                baca = New StreamReader(file(x))
                hk1.Items.Add(baca.ReadToEnd)
                ' Each reader is closed before the next file opens, so the loop holds one file
                ' handle at a time.
                baca.Close()
                x += 1
            Loop Until x >= file.Count

            Dim baca2 As StreamReader
            hk2.Items.Clear()
            x = 0
            Do
                baca2 = New StreamReader(file2(x))
                hk2.Items.Add(baca2.ReadToEnd)
                baca2.Close()
                x += 1
            Loop Until x >= file.Count


            x = 0

            Dim baca3 As StreamReader
            aksi.Items.Clear()
            Do
                baca3 = New StreamReader(file3(x))
                aksi.Items.Add(baca3.ReadToEnd)
                baca3.Close()
                x += 1
            Loop Until x >= file.Count

            x = 0
            ' nama is cleared and refilled only when HK1 has files, like hk2 and aksi.
            nama.Items.Clear()
            Do
                ' Names come from HK1's list, so a row's password lookup is keyed by its HK1 file
                ' name: HK1\mail.txt pairs with Hotkey\PASS\mail.txt.
                nama.Items.Add(namain(file.Item(x)))
                x += 1
            Loop Until x >= file.Count
        End If

    End Sub

   ''' <summary>
   ''' Turns a key name read from the lists into the value passed to GetAsyncKeyState. With no As
   ''' clause the result is an Object. Longer names are matched against the fixed Select Case list
   ''' and mostly become Keys members. "Alt" returns the current AltKeyDown Boolean rather than a
   ''' key code, "Null" returns the text "Null", and any other longer name falls through and returns
   ''' Nothing.
   ''' </summary>
   Public Function keyc(ByVal key As String)

        If Len(key) > 1 Then


            Select Case key
                Case "Alt"
                    ' Unlike the other cases this returns whether Alt is down now, not a key code.
                    Return My.Computer.Keyboard.AltKeyDown
                Case "Ctrl"
                    Return Keys.ControlKey
                Case "Shift"
                    Return Keys.ShiftKey
                Case "Tab"
                    Return Keys.Tab
                Case "Esc"
                    Return Keys.Escape
                Case "Insert"
                    Return Keys.Insert
                Case "Home"
                    Return Keys.Home
                Case "End"
                    Return Keys.End
                Case "Delete"
                    Return Keys.Delete
                Case "Page Up"
                    Return Keys.PageUp
                Case "Page Down"
                    Return Keys.PageDown
                Case "Numlock"
                    Return Keys.NumLock
                Case "Windows"
                    ' "Windows" maps to the left Windows key only.
                    Return Keys.LWin
                Case "Prtsc"
                    Return Keys.Snapshot
                Case "Enter"
                    Return Keys.Enter
                Case "Left Arrow"
                    Return Keys.Left
                Case "Right Arrow"
                    Return Keys.Right
                Case "Up Arrow"
                    Return Keys.Up
                Case "Down Arrow"
                    Return Keys.Down
                Case "Caps Lock"
                    Return Keys.CapsLock
                Case "F1"
                    Return Keys.F1
                Case "F2"
                    Return Keys.F2
                Case "F3"
                    Return Keys.F3
                Case "F4"
                    Return Keys.F4
                Case "F5"
                    Return Keys.F5
                Case "F6"
                    Return Keys.F6
                Case "F7"
                    Return Keys.F7
                Case "F8"
                    Return Keys.F8
                Case "F9"
                    Return Keys.F9
                Case "F10"
                    Return Keys.F10
                Case "F11"
                    Return Keys.F11
                Case "F12"
                    Return Keys.F12
                Case "Null"
                    ' "Null" marks an unused step in a sequence row; b2 to b4 compare the next
                    ' column's text with "Null" directly to decide where a sequence ends.
                    Return "Null"

            End Select
        Else
            ' A single character becomes the character code of its upper-case form, formatted by
            ' Str with a leading space. "a" gives " 65", which becomes 65 (Keys.A) when passed as
            ' the Integer argument, and "7" gives " 55" (Keys.D7). An empty entry also lands here,
            ' where AscW raises an ArgumentException.
            Return Str(AscW(UCase(key)))

        End If

    End Function

    ''' <summary>
    ''' Startup step: applies the two flag files to the timers and flags, then stops itself at the
    ''' end so it acts once.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' From here on the form stays off screen; everything else happens through timers and the
        ' opsi tray menu.
        Me.Hide()
        ' Without HOTON.src the dual hotkeys start off (hotoff = True), and Timer4 polls Alt+Shift
        ' to toggle them. With the file they are always on and Timer4 stays stopped.
        If Not System.IO.File.Exists(App_Path() & "Hotkey\HOTON.src") Then

            Timer4.Enabled = True
            hoton = False
            hotoff = True
        Else

            Timer4.Enabled = False
            ' This is the only place Timer1 starts Timer3. Without the flag file, Timer3 waits for
            ' Timer4 or Timer6 to enable it.
            Timer3.Enabled = True
            hoton = True
            hotoff = False
        End If

        ' With BLADEON.src the Alt+Ctrl detector stays stopped, bladecon locks the menu and b1
        ' starts polling here. Otherwise b1 stays off until Keystrike is switched on.
        If System.IO.File.Exists(App_Path() & "Blade\BLADEON.src") Then
            blade = True

            bladecon = True
            ' With detector stopped, Alt+Ctrl cannot switch Keystrike off while the flag file is
            ' present.
            detector.Enabled = False

            b1.Enabled = True
        Else
            blade = False
            bladecon = False
            detector.Enabled = True
            ' b2 to b5 are only started by the step before them, so while b1 is stopped no
            ' sequence can begin.
            b1.Enabled = False
        End If
        ' Clearing Enabled last turns Timer1 into a one-shot.
        Timer1.Enabled = False

    End Sub
    ''' <summary>
    ''' Returns the text after the last backslash: "C:\app\Hotkey\HK1\mail.txt" gives "mail.txt". Mono
    ''' lists files with forward slashes, which count as backslashes here. A path without either
    ''' comes back with its first character dropped, and an empty path gives "". The result names
    ''' the matching file in the PASS folder.
    ''' </summary>
    Public Function namain(ByVal path As String)

        Dim k As Integer
        Dim a As String
        Dim nama As String
        k = 0
        ' Normalizing forward slashes first lets the single InStr test below handle both
        ' separators.
        a = Replace(path, "/", "\")
        Do
            ' Each pass drops one leading character and stops once no backslash is left.
            ' "a\b\c.txt" gives "\b\c.txt", "b\c.txt", "\c.txt" and then "c.txt", where InStr
            ' returns 0.
            nama = Mid(a, 2)
            k = InStr(nama, "\")
            a = nama
        Loop Until k <= 0

        Return nama

    End Function

   ''' <summary>
   ''' Fills the Keystrike lists the way extract fills the dual hotkey ones: k1 to k5 take the key
   ''' text for each step, aks the target from K6 and namas the K1 file name, all lined up by row.
   ''' Every loop counts by K1's files, so K2 to K6 need at least as many files as K1. Unlike
   ''' extract, nothing is cleared when K1 is empty, so earlier rows stay loaded.
   ''' </summary>
   Sub blader()

        Dim file, file2, file3, file4, file5, file6 As ReadOnlyCollection(Of String)
        file = My.Computer.FileSystem.GetFiles(App_Path() & "Blade\K1")
        file2 = My.Computer.FileSystem.GetFiles(App_Path() & "Blade\K2")
        file3 = My.Computer.FileSystem.GetFiles(App_Path() & "Blade\K3")
        file4 = My.Computer.FileSystem.GetFiles(App_Path() & "Blade\K4")
        file5 = My.Computer.FileSystem.GetFiles(App_Path() & "Blade\K5")
        file6 = My.Computer.FileSystem.GetFiles(App_Path() & "Blade\K6")

        Dim x As Integer = 0

        If file.Count > 0 Then
            Dim baca, baca2, baca3, baca4, baca5, baca6 As StreamReader
            k1.Items.Clear()
            Do
                baca = New StreamReader(file(x))
                k1.Items.Add(baca.ReadToEnd)
                baca.Close()
                x += 1
            Loop Until x >= file.Count

            k2.Items.Clear()
            x = 0
            Do
                baca2 = New StreamReader(file2(x))
                k2.Items.Add(baca2.ReadToEnd)
                baca2.Close()
                x += 1
            Loop Until x >= file.Count

            k3.Items.Clear()
            x = 0
            Do
                baca3 = New StreamReader(file3(x))
                k3.Items.Add(baca3.ReadToEnd)
                baca3.Close()
                x += 1
            Loop Until x >= file.Count

            x = 0
            k4.Items.Clear()
            Do
                baca4 = New StreamReader(file4(x))
                k4.Items.Add(baca4.ReadToEnd)
                baca4.Close()
                x += 1
            Loop Until x >= file.Count

            k5.Items.Clear()
            x = 0
            Do
                baca5 = New StreamReader(file5(x))
                k5.Items.Add(baca5.ReadToEnd)
                baca5.Close()
                x += 1
            Loop Until x >= file.Count

            aks.Items.Clear()
            x = 0
            Do
                ' K6 supplies the launch target for each row, the sixth file after the five key
                ' steps.
                baca6 = New StreamReader(file6(x))
                aks.Items.Add(baca6.ReadToEnd)
                baca6.Close()
                x += 1
            Loop Until x >= file.Count

            namas.Items.Clear()
            x = 0
            Do
                ' namas keys the Blade\PASS lookup by the K1 file name, as nama does for
                ' Hotkey\PASS.
                namas.Items.Add(namain(file.Item(x)))
                x += 1
            Loop Until x >= file.Count
        End If

    End Sub

    ''' <summary>
    ''' Hides opsi's tray icon when this form closes.
    ''' </summary>
    Private Sub star_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        opsi.Notif.Visible = False

    End Sub

    ''' <summary>
    ''' Load runs before Timer1 reads the flag files, so hotoff and blade still hold their start
    ''' values here. Timer1 does not rewrite these menu texts afterwards.
    ''' </summary>
    Private Sub star_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        val = 0
        ' hotoff is forced to True just before the test, so the Else branch cannot run during
        ' Load; Timer1 later sets the value from HOTON.src.
        hotoff = True
        If hotoff = True Then
            opsi.ActivateDeactiveToolStripMenuItem.Text = "Activate"
            opsi.ToolStripMenuItem2.Text = "Activate Dual Hotkey"
        Else
            opsi.ActivateDeactiveToolStripMenuItem.Text = "Deactivate"
            opsi.ToolStripMenuItem2.Text = "Deactivate Dual Hotkey"
        End If

        If blade = False Then

            opsi.ActivateDeactivateToolStripMenuItem.Text = "Activate"
            opsi.ToolStripMenuItem3.Text = "Activate Keystrike"
        Else
            opsi.ActivateDeactivateToolStripMenuItem.Text = "Deactivate"
            opsi.ToolStripMenuItem3.Text = "Deactivate Keystrike"
        End If

        opsi.Notif.Visible = True
        opsi.Notif.ShowBalloonTip(1000, "Keystrike Startup", "Keystrike is successfully running in this computer. Click to access menu", ToolTipIcon.Info)
        ' Timer7 and Timer11 each show one status balloon on their first tick and then stop
        ' themselves.
        Timer7.Enabled = True
        Timer11.Enabled = True
        ' A missing Hotkey folder is treated as a first run: opsi and firstof are shown only in
        ' that case, before the subfolders are created.
        If Not System.IO.Directory.Exists(App_Path() & "Hotkey") Then
            System.IO.Directory.CreateDirectory(App_Path() & "Hotkey")
            opsi.Show()
            firstof.Show()
        End If
        If Not System.IO.Directory.Exists(App_Path() & "Hotkey\HK1") Then
            System.IO.Directory.CreateDirectory(App_Path() & "Hotkey\HK1")
        End If
        If Not System.IO.Directory.Exists(App_Path() & "Hotkey\HK2") Then
            System.IO.Directory.CreateDirectory(App_Path() & "Hotkey\HK2")
        End If
        If Not System.IO.Directory.Exists(App_Path() & "Hotkey\HK3") Then
            System.IO.Directory.CreateDirectory(App_Path() & "Hotkey\HK3")
        End If
        ' Timer3 looks up the Dual Hotkey passwords in this folder.
        If Not System.IO.Directory.Exists(App_Path() & "Hotkey\PASS") Then
            System.IO.Directory.CreateDirectory(App_Path() & "Hotkey\PASS")
        End If


        ' The Blade tree mirrors Hotkey: K1 to K5 hold the sequence keys, K6 the targets and PASS
        ' the password files.
        If Not System.IO.Directory.Exists(App_Path() & "Blade") Then
            System.IO.Directory.CreateDirectory(App_Path() & "Blade")
        End If
        If Not System.IO.Directory.Exists(App_Path() & "Blade\K1") Then
            System.IO.Directory.CreateDirectory(App_Path() & "Blade\K1")
        End If
        If Not System.IO.Directory.Exists(App_Path() & "Blade\K2") Then
            System.IO.Directory.CreateDirectory(App_Path() & "Blade\K2")
        End If
        If Not System.IO.Directory.Exists(App_Path() & "Blade\K3") Then
            System.IO.Directory.CreateDirectory(App_Path() & "Blade\K3")
        End If
        If Not System.IO.Directory.Exists(App_Path() & "Blade\K4") Then
            System.IO.Directory.CreateDirectory(App_Path() & "Blade\K4")
        End If
        If Not System.IO.Directory.Exists(App_Path() & "Blade\K5") Then
            System.IO.Directory.CreateDirectory(App_Path() & "Blade\K5")
        End If
        If Not System.IO.Directory.Exists(App_Path() & "Blade\K6") Then
            System.IO.Directory.CreateDirectory(App_Path() & "Blade\K6")
        End If
        If Not System.IO.Directory.Exists(App_Path() & "Blade\PASS") Then
            System.IO.Directory.CreateDirectory(App_Path() & "Blade\PASS")
        End If

        ' Loading is deferred to Timer2 and Timer8, whose first ticks come after Load returns, so
        ' the folders created above exist before extract and blader read them.
        Timer2.Enabled = True
        Timer8.Enabled = True

    End Sub

    ''' <summary>
    ''' One-shot: loads the dual hotkey lists and only then starts opsi's Timer2, so that timer runs
    ''' after the lists are filled.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        extract()
        opsi.Timer2.Enabled = True
        Timer2.Enabled = False

    End Sub

    ''' <summary>
    ''' Every 200 ms, checks each dual hotkey row. hk2, aksi and nama must have at least as many
    ''' rows as hk1.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        Dim z As Integer = 0
        Dim target As String
        ' a is the last row index; with no rows the If below skips the loop, whose body would
        ' otherwise read row 0.
        Dim a As Integer = hk1.Items.Count - 1

        If hk1.Items.Count > 0 Then
            Do
                ' aksi holds the row's launch target: a file or folder path, or a web address.
                target = aksi.Items(z)
                ' InStr returns a position or 0, and Or on the two Integers is nonzero when either
                ' key text contains "Alt". Such rows use AltKeyDown instead of requiring both
                ' keys' states.
                If InStr(hk1.Items(z), "Alt") Or InStr(hk2.Items(z), "Alt") Then
                    ' An Alt row fires when Alt is down and either entry reports a nonzero state;
                    ' with hk1 "Alt" and hk2 "Q", pressing Alt+Q satisfies it through the Q side.
                    If (My.Computer.Keyboard.AltKeyDown And (GetAsyncKeyState(keyc(hk1.Items(z))) Or GetAsyncKeyState(keyc(hk2.Items(z))))) Then

                        ' fired is set before the target is checked, so a missing target shows its
                        ' error once per press rather than on every tick. hotoff is tested here
                        ' too, so a tick that runs after hotoff turns True launches nothing.
                        If Not hotoff And fired <> z Then
                            fired = z
                            If System.IO.File.Exists(target) Or System.IO.Directory.Exists(target) Or InStr(target, "www.") > 0 And InStr(target, ".com") > 0 Then
                                ' If a file named after the row exists in Hotkey\PASS, the launch
                                ' goes through the pass form, which receives that file's text and
                                ' the target. Otherwise the target starts directly.
                                pal = App_Path() & "Hotkey\PASS\" & nama.Items(z)

                                ' After an Alt-row launch Timer3 stops and aspam1 turns it back on
                                ' one aspam1 interval later. The loop still finishes this tick's
                                ' remaining rows.
                                aspam1.Enabled = True
                                Timer3.Enabled = False
                                If Not System.IO.File.Exists(pal) Then
                                    ' Process.Start hands the target to the shell, so a folder
                                    ' opens in a file window and a web address in the default
                                    ' browser.
                                    System.Diagnostics.Process.Start(target)
                                Else

                                    Dim base As StreamReader
                                    base = New StreamReader(pal)
                                    ' The password file is read whole, trailing line break
                                    ' included, and handed over together with the target.
                                    pass.pas = base.ReadToEnd
                                    base.Close()
                                    pass.path = aksi.Items(z)
                                    pass.Show()
                                End If


                            Else
                                MsgBox("Action cannot be completed because target is not found", MsgBoxStyle.Critical, "Error")
                            End If
                        End If
                    ElseIf fired = z Then
                        fired = -1
                    End If
                Else

                    ' Without Alt, both keys must report a nonzero state. This branch leaves
                    ' Timer3 running after a launch; fired keeps a pair still held from starting
                    ' the target again.
                    If GetAsyncKeyState(keyc(hk1.Items(z))) And GetAsyncKeyState(keyc(hk2.Items(z))) Then


                        If Not hotoff And fired <> z Then
                            fired = z
                            If System.IO.File.Exists(target) Or System.IO.Directory.Exists(target) Or InStr(target, "www.") > 0 And InStr(target, ".com") > 0 Then
                                pal = App_Path() & "Hotkey\PASS\" & nama.Items(z)


                                If Not System.IO.File.Exists(pal) Then
                                    System.Diagnostics.Process.Start(target)
                                Else

                                    Dim base As StreamReader
                                    base = New StreamReader(pal)
                                    pass.pas = base.ReadToEnd
                                    base.Close()
                                    pass.path = aksi.Items(z)
                                    pass.Show()
                                End If


                            Else
                                MsgBox("Action cannot be completed because target is not found", MsgBoxStyle.Critical, "Error")
                            End If
                        End If
                    ElseIf fired = z Then
                        fired = -1
                    End If


                End If

                ' Every row is checked on every tick, so several rows can launch on one tick;
                ' fired then holds the last of them.
                z += 1

            Loop Until z > a
        End If
    End Sub

    ''' <summary>
    ''' Uses the default 100 ms interval. Only the tick on which Alt and Shift come down together
    ''' flips hotoff, so holding the pair toggles once.
    ''' </summary>
    Private Sub Timer4_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer4.Tick
        Static held As Boolean
        ' Shift's state is converted together with the AltKeyDown Boolean, so down is True only
        ' when Alt is down and Shift reports a nonzero state.
        Dim down As Boolean = My.Computer.Keyboard.AltKeyDown And GetAsyncKeyState(Keys.ShiftKey)

        ' held is Static, so it keeps last tick's reading. Ticks reading down as F, T, T, F, T
        ' flip hotoff on the second and fifth tick only.
        If down And Not held Then
            If hotoff Then


                hotoff = False
                opsi.ActivateDeactiveToolStripMenuItem.Text = "Deactivate"
                opsi.ToolStripMenuItem2.Text = "Deactivate Dual Hotkey"
                opsi.Notif.ShowBalloonTip(1000, "Active", "Dual Hotkey is Activated", ToolTipIcon.Info)
                ' Timer3 follows hotoff in both branches, so dual hotkey polling stops entirely
                ' while the feature is off.
                Timer3.Enabled = True

            Else

                hotoff = True
                opsi.ActivateDeactiveToolStripMenuItem.Text = "Activate"
                opsi.ToolStripMenuItem2.Text = "Activate Dual Hotkey"
                opsi.Notif.ShowBalloonTip(1000, "Deactive", "Dual Hotkey is Deactivated", ToolTipIcon.Info)
                Timer3.Enabled = False

            End If

        End If
        held = down


    End Sub

    Private Sub hk2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles hk2.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Runs every 1 ms, keeping the dual hotkey menu items disabled while hoton is True.
    ''' </summary>
    Private Sub Timer5_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer5.Tick

        If hoton Then
            opsi.ActivateDeactiveToolStripMenuItem.Enabled = False
            opsi.ToolStripMenuItem2.Enabled = False
        Else
            opsi.ActivateDeactiveToolStripMenuItem.Enabled = True
            opsi.ToolStripMenuItem2.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' One-shot: applies the current hotoff value to the menu, the balloon tip and Timer3.
    ''' </summary>
    Private Sub Timer6_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer6.Tick

        If hotoff Then
            opsi.ActivateDeactiveToolStripMenuItem.Text = "Activate"
            opsi.Notif.ShowBalloonTip(1000, "Deactive", "Dual Hotkey is Deactivated", ToolTipIcon.Info)
            opsi.ToolStripMenuItem2.Text = "Activate Dual Hotkey"
            Timer3.Enabled = False
        Else
            opsi.ActivateDeactiveToolStripMenuItem.Text = "Deactivate"
            opsi.Notif.ShowBalloonTip(1000, "Active", "Dual Hotkey is Activated", ToolTipIcon.Info)
            opsi.ToolStripMenuItem2.Text = "Deactivate Dual Hotkey"

            Timer3.Enabled = True
        End If
        Timer6.Enabled = False
    End Sub

    ''' <summary>
    ''' Ends the pause that Timer3's Alt branch starts and then stops itself. It does not check
    ''' hotoff; Timer3 does that on each launch.
    ''' </summary>
    Private Sub aspam1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles aspam1.Tick
        Timer3.Enabled = True
        aspam1.Enabled = False
    End Sub

    ''' <summary>
    ''' One-shot, 4 s after Load, by which time Timer1 has set hoton and hotoff.
    ''' </summary>
    Private Sub Timer7_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer7.Tick
        ' hoton takes precedence: with HOTON.src present the always-on text is shown whatever
        ' hotoff holds.
        If Not hoton Then
            If hotoff Then
                opsi.Notif.ShowBalloonTip(1000, "Dual Hotkey Is InActive", "Dual Hotkey is inactive. Activate by press SHIFT + ALT or through menu", ToolTipIcon.Info)
            ElseIf Not hotoff Then
                opsi.Notif.ShowBalloonTip(1000, "Dual Hotkey Is Active", "Dual Hotkey is Active. Your shortcut which assigned in Alleza-Keystrike can now be used", ToolTipIcon.Info)
            End If

        Else
            opsi.Notif.ShowBalloonTip(1000, "Dual Hotkey Is Set To On-Active", "Dual Hotkey is activate. You have set Dual Hotkey to always on. Change this in Dual Hotkey Menu", ToolTipIcon.Info)
        End If
        Timer7.Enabled = False

    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click

    End Sub

    ''' <summary>
    ''' One-shot: loads the Keystrike lists once, after Load has created the Blade folders.
    ''' </summary>
    Private Sub Timer8_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer8.Tick
        blader()
        Timer8.Enabled = False

    End Sub


    ''' <summary>
    ''' Every 80 ms, looks for the first key of any sequence. The lowest matching row wins, because
    ''' later rows are skipped once val is 1, and its index in row drives b2 to b5.
    ''' </summary>
    Private Sub b1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b1.Tick

        Dim a As Integer = 0

        If k1.Items.Count > 0 Then
            Do
                ' An "Alt" entry is tested with AltKeyDown; any other entry goes through keyc and
                ' GetAsyncKeyState.
                If (k1.Items(a) = "Alt") Then

                    If My.Computer.Keyboard.AltKeyDown Then
                        If val = 0 Then
                            val = 1

                            ' b2 becomes the active step and b3 to b5 are stopped, so only the
                            ' next step advances the sequence.
                            b2.Enabled = True
                            b1.Enabled = False
                            b3.Enabled = False
                            b4.Enabled = False
                            b5.Enabled = False
                            keyword = "Alt"
                            row = a
                            ' Turning separ off and on restarts its countdown, so the next key
                            ' must arrive before separ's interval runs out or separ_Tick returns
                            ' the chain to b1.
                            separ.Enabled = False
                            separ.Enabled = True

                        End If
                    End If
                ElseIf GetAsyncKeyState(keyc(k1.Items(a))) Then

                    If val = 0 Then
                        val = 1

                        b2.Enabled = True
                        b1.Enabled = False
                        b3.Enabled = False

                        b4.Enabled = False
                        b5.Enabled = False
                        ' keyword records the first key, so that b2 can tell a key still held from
                        ' this step apart from a wrong key.
                        keyword = k1.Items(a)
                        row = a
                        separ.Enabled = False
                        separ.Enabled = True

                    End If
                End If

                a = a + 1

            Loop Until a >= k1.Items.Count

        End If
    End Sub

''' <summary>
''' Returns the sequence machine to idle: b1 polling, b2 to b5 and separ stopped, val 0 and keyword
''' empty. Callers that also set val and b1 around it end in this same state.
''' </summary>
Sub res()
    b1.Enabled = True
    separ.Enabled = False
    val = 0
    keyword = ""
        b2.Enabled = False
        b3.Enabled = False
    b4.Enabled = False
    b5.Enabled = False
    val = 0
    keyword = ""
End Sub

Sub launchers(ByVal path As String)
    If System.IO.File.Exists(path) Or System.IO.Directory.Exists(path) Or InStr(path, "www.") Then
        System.Diagnostics.Process.Start(path)
    Else
        MsgBox("Error on execution because the spesific target isn't a websites or folder or files", MsgBoxStyle.Exclamation, "Error")

    End If

End Sub

    ''' <summary>
    ''' Checks the second key of row. The outer test only passes while some listed key is
    ''' down. If that key is not the expected one, the sequence resets to b1, unless the key just
    ''' matched (keyword) is still held.
    ''' </summary>
    Private Sub b2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b2.Tick
        Dim hm As Integer = 0
        ' a equals row on every pass; the loop never changes it.
        Dim a As Integer = row
        If k2.Items.Count > 0 Then
            Do
                ' This long Or is a coarse any-key-down test over a fixed set of keys. When none
                ' of them reports a nonzero state the tick does nothing, so a pause between keys
                ' never resets the sequence here; only separ's timeout does.
                If GetAsyncKeyState(Keys.Space) Or GetAsyncKeyState(Keys.PageUp) Or GetAsyncKeyState(Keys.PageDown) Or GetAsyncKeyState(Keys.End) Or GetAsyncKeyState(Keys.Home) Or GetAsyncKeyState(Keys.Left) Or
                GetAsyncKeyState(Keys.Up) Or GetAsyncKeyState(Keys.Right) Or GetAsyncKeyState(Keys.Down) Or GetAsyncKeyState(Keys.Select) Or GetAsyncKeyState(Keys.Print) Or GetAsyncKeyState(Keys.Execute) Or
                GetAsyncKeyState(Keys.PrintScreen) Or GetAsyncKeyState(Keys.Insert) Or GetAsyncKeyState(Keys.Delete) Or GetAsyncKeyState(Keys.Help) Or GetAsyncKeyState(Keys.D0) Or GetAsyncKeyState(Keys.D1) Or
                GetAsyncKeyState(Keys.D2) Or GetAsyncKeyState(Keys.D3) Or GetAsyncKeyState(Keys.D4) Or GetAsyncKeyState(Keys.D5) Or GetAsyncKeyState(Keys.D6) Or GetAsyncKeyState(Keys.D7) Or
                GetAsyncKeyState(Keys.D8) Or GetAsyncKeyState(Keys.D9) Or GetAsyncKeyState(58) Or GetAsyncKeyState(59) Or GetAsyncKeyState(60) Or GetAsyncKeyState(61) Or GetAsyncKeyState(62) Or GetAsyncKeyState(63) Or GetAsyncKeyState(64) Or
                GetAsyncKeyState(Keys.A) Or GetAsyncKeyState(Keys.B) Or GetAsyncKeyState(Keys.C) Or GetAsyncKeyState(Keys.D) Or
                GetAsyncKeyState(Keys.E) Or GetAsyncKeyState(Keys.F) Or GetAsyncKeyState(Keys.G) Or GetAsyncKeyState(Keys.H) Or GetAsyncKeyState(Keys.I) Or GetAsyncKeyState(Keys.J) Or
                GetAsyncKeyState(Keys.K) Or GetAsyncKeyState(Keys.L) Or GetAsyncKeyState(Keys.M) Or GetAsyncKeyState(Keys.N) Or GetAsyncKeyState(Keys.O) Or GetAsyncKeyState(Keys.P) Or
                GetAsyncKeyState(Keys.Q) Or GetAsyncKeyState(Keys.R) Or GetAsyncKeyState(Keys.S) Or GetAsyncKeyState(Keys.T) Or GetAsyncKeyState(Keys.U) Or GetAsyncKeyState(Keys.V) Or
                GetAsyncKeyState(Keys.W) Or GetAsyncKeyState(Keys.X) Or GetAsyncKeyState(Keys.Y) Or GetAsyncKeyState(Keys.Z) Or GetAsyncKeyState(Keys.LWin) Or GetAsyncKeyState(Keys.RWin) Or GetAsyncKeyState(Keys.Apps) Or GetAsyncKeyState(94) Or GetAsyncKeyState(Keys.Sleep) Or GetAsyncKeyState(Keys.NumPad0) Or
                GetAsyncKeyState(Keys.F12) Or GetAsyncKeyState(Keys.F13) Or GetAsyncKeyState(Keys.F14) Or GetAsyncKeyState(Keys.F15) Or GetAsyncKeyState(Keys.F16) Or
                GetAsyncKeyState(Keys.F1) Or GetAsyncKeyState(Keys.F2) Or GetAsyncKeyState(Keys.F3) Or GetAsyncKeyState(Keys.F4) Or GetAsyncKeyState(Keys.F5) Or GetAsyncKeyState(Keys.F6) Or GetAsyncKeyState(Keys.F7) Or GetAsyncKeyState(Keys.F8) Or GetAsyncKeyState(Keys.F9) Or GetAsyncKeyState(Keys.F10) Or GetAsyncKeyState(Keys.F11) Or GetAsyncKeyState(Keys.F12) Or
                GetAsyncKeyState(Keys.Up) Or GetAsyncKeyState(Keys.Down) Or GetAsyncKeyState(Keys.Right) Or GetAsyncKeyState(Keys.Left) Or GetAsyncKeyState(Keys.ShiftKey) Or GetAsyncKeyState(Keys.ControlKey) Or GetAsyncKeyState(Keys.End) Or GetAsyncKeyState(Keys.PageUp) Or GetAsyncKeyState(Keys.PageDown) Or GetAsyncKeyState(Keys.End) Or
                GetAsyncKeyState(Keys.Insert) Or GetAsyncKeyState(Keys.Home) Or GetAsyncKeyState(Keys.Tab) Or GetAsyncKeyState(Keys.LWin) Or GetAsyncKeyState(Keys.RWin) Or GetAsyncKeyState(Keys.Delete) Or GetAsyncKeyState(Keys.CapsLock) Or GetAsyncKeyState(Keys.PrintScreen) Or
                GetAsyncKeyState(Keys.Escape) Or GetAsyncKeyState(Keys.Enter) Or GetAsyncKeyState(Keys.NumLock) Then

                    ' An "Alt" second key is tested through AltKeyDown, as in b1.
                    If k2.Items(row) = "Alt" Then

                        If My.Computer.Keyboard.AltKeyDown Then
                            If val = 1 Then

                                ' A "Null" third column means the sequence ends at two keys, so
                                ' this match launches instead of handing off to b3.
                                If k3.Items(row) = "Null" Then


                                    ' res runs before the launch, so the machine is already idle
                                    ' again whatever opening the target or the pass form then
                                    ' does.
                                    res()
                                    val = 0
                                    b1.Enabled = True
                                    ' This local pal shadows the field of the same name; it joins
                                    ' Blade\PASS with the row's K1 file name.
                                    Dim pal As String = App_Path() & "Blade\PASS\" & namas.Items(a)
                                    If System.IO.File.Exists(pal) Then
                                        pass.path = aks.Items(a)
                                        Dim huz As StreamReader
                                        huz = New StreamReader(pal)
                                        pass.pas = huz.ReadToEnd
                                        huz.Close()
                                        pass.Show()
                                    Else

                                        launchers(aks.Items(a))

                                    End If

                                Else

                                    ' val 2 lets b3 accept the third key, and keyword becomes the
                                    ' key just matched, so holding it is not taken as a wrong key
                                    ' in b3.
                                    val = 2


                                    b3.Enabled = True
                                    b2.Enabled = False
                                    b1.Enabled = False
                                    b4.Enabled = False
                                    b5.Enabled = False
                                    keyword = "Alt"
                                    separ.Enabled = False
                                    separ.Enabled = True


                                End If
                            End If
                        End If

                    ElseIf GetAsyncKeyState(keyc(k2.Items(a))) Then

                        If val = 1 Then

                            If k3.Items(row) = "Null" Then

                                res()


                                val = 0
                                b1.Enabled = True

                                Dim pal As String = App_Path() & "Blade\PASS\" & namas.Items(row)
                                If System.IO.File.Exists(pal) Then
                                    pass.path = aks.Items(a)
                                    Dim huz As StreamReader
                                    huz = New StreamReader(pal)
                                    pass.pas = huz.ReadToEnd
                                    huz.Close()
                                    pass.Show()
                                Else

                                    launchers(aks.Items(row))

                                End If

                            Else
                                val = 2


                                b3.Enabled = True
                                b2.Enabled = False
                                b1.Enabled = False
                                b4.Enabled = False
                                b5.Enabled = False
                                ' Storing this key as keyword lets b3 tolerate it still being held
                                ' when b3's first ticks arrive.
                                keyword = k2.Items(a)
                                separ.Enabled = False
                                separ.Enabled = True

                            End If
                        End If
                    ElseIf keyword = "" OrElse GetAsyncKeyState(keyc(keyword)) = 0 Then

                        val = 0
                        b1.Enabled = True

                        res()

                    End If
                End If
                ' hm only counts passes; every pass tests the same row.
                hm = hm + 1
            Loop Until hm >= k1.Items.Count

        End If

    End Sub

    ''' <summary>
    ''' Third step, the same pattern as b2 moved one column right. It needs val 2 from b2 and reads
    ''' row as b1 fixed it. A matching third key launches when k4 says "Null", and otherwise sets
    ''' val 3 and hands off to b4.
    ''' </summary>
    Private Sub b3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b3.Tick
        Dim hm As Integer = 0
        Dim a As Integer = row

        If k3.Items.Count > 0 Then
            Do
                If GetAsyncKeyState(Keys.Space) Or GetAsyncKeyState(Keys.PageUp) Or GetAsyncKeyState(Keys.PageDown) Or GetAsyncKeyState(Keys.End) Or GetAsyncKeyState(Keys.Home) Or GetAsyncKeyState(Keys.Left) Or
                 GetAsyncKeyState(Keys.Up) Or GetAsyncKeyState(Keys.Right) Or GetAsyncKeyState(Keys.Down) Or GetAsyncKeyState(Keys.Select) Or GetAsyncKeyState(Keys.Print) Or GetAsyncKeyState(Keys.Execute) Or
                 GetAsyncKeyState(Keys.PrintScreen) Or GetAsyncKeyState(Keys.Insert) Or GetAsyncKeyState(Keys.Delete) Or GetAsyncKeyState(Keys.Help) Or GetAsyncKeyState(Keys.D0) Or GetAsyncKeyState(Keys.D1) Or
                 GetAsyncKeyState(Keys.D2) Or GetAsyncKeyState(Keys.D3) Or GetAsyncKeyState(Keys.D4) Or GetAsyncKeyState(Keys.D5) Or GetAsyncKeyState(Keys.D6) Or GetAsyncKeyState(Keys.D7) Or
                 GetAsyncKeyState(Keys.D8) Or GetAsyncKeyState(Keys.D9) Or GetAsyncKeyState(58) Or GetAsyncKeyState(59) Or GetAsyncKeyState(60) Or GetAsyncKeyState(61) Or GetAsyncKeyState(62) Or GetAsyncKeyState(63) Or GetAsyncKeyState(64) Or
                 GetAsyncKeyState(Keys.A) Or GetAsyncKeyState(Keys.B) Or GetAsyncKeyState(Keys.C) Or GetAsyncKeyState(Keys.D) Or
                 GetAsyncKeyState(Keys.E) Or GetAsyncKeyState(Keys.F) Or GetAsyncKeyState(Keys.G) Or GetAsyncKeyState(Keys.H) Or GetAsyncKeyState(Keys.I) Or GetAsyncKeyState(Keys.J) Or
                 GetAsyncKeyState(Keys.K) Or GetAsyncKeyState(Keys.L) Or GetAsyncKeyState(Keys.M) Or GetAsyncKeyState(Keys.N) Or GetAsyncKeyState(Keys.O) Or GetAsyncKeyState(Keys.P) Or
                 GetAsyncKeyState(Keys.Q) Or GetAsyncKeyState(Keys.R) Or GetAsyncKeyState(Keys.S) Or GetAsyncKeyState(Keys.T) Or GetAsyncKeyState(Keys.U) Or GetAsyncKeyState(Keys.V) Or
                 GetAsyncKeyState(Keys.W) Or GetAsyncKeyState(Keys.X) Or GetAsyncKeyState(Keys.Y) Or GetAsyncKeyState(Keys.Z) Or GetAsyncKeyState(Keys.LWin) Or GetAsyncKeyState(Keys.RWin) Or GetAsyncKeyState(Keys.Apps) Or GetAsyncKeyState(94) Or GetAsyncKeyState(Keys.Sleep) Or GetAsyncKeyState(Keys.NumPad0) Or
                 GetAsyncKeyState(Keys.F12) Or GetAsyncKeyState(Keys.F13) Or GetAsyncKeyState(Keys.F14) Or GetAsyncKeyState(Keys.F15) Or GetAsyncKeyState(Keys.F16) Or
                 GetAsyncKeyState(Keys.F1) Or GetAsyncKeyState(Keys.F2) Or GetAsyncKeyState(Keys.F3) Or GetAsyncKeyState(Keys.F4) Or GetAsyncKeyState(Keys.F5) Or GetAsyncKeyState(Keys.F6) Or GetAsyncKeyState(Keys.F7) Or GetAsyncKeyState(Keys.F8) Or GetAsyncKeyState(Keys.F9) Or GetAsyncKeyState(Keys.F10) Or GetAsyncKeyState(Keys.F11) Or GetAsyncKeyState(Keys.F12) Or
                 GetAsyncKeyState(Keys.Up) Or GetAsyncKeyState(Keys.Down) Or GetAsyncKeyState(Keys.Right) Or GetAsyncKeyState(Keys.Left) Or GetAsyncKeyState(Keys.ShiftKey) Or GetAsyncKeyState(Keys.ControlKey) Or GetAsyncKeyState(Keys.End) Or GetAsyncKeyState(Keys.PageUp) Or GetAsyncKeyState(Keys.PageDown) Or GetAsyncKeyState(Keys.End) Or
                 GetAsyncKeyState(Keys.Insert) Or GetAsyncKeyState(Keys.Home) Or GetAsyncKeyState(Keys.Tab) Or GetAsyncKeyState(Keys.LWin) Or GetAsyncKeyState(Keys.RWin) Or GetAsyncKeyState(Keys.Delete) Or GetAsyncKeyState(Keys.CapsLock) Or GetAsyncKeyState(Keys.PrintScreen) Or
                 GetAsyncKeyState(Keys.Escape) Or GetAsyncKeyState(Keys.Enter) Or GetAsyncKeyState(Keys.NumLock) Then

                    If (k3.Items(a) = "Alt") Then

                        If My.Computer.Keyboard.AltKeyDown Then

                            If val = 2 Then

                                ' The next column decides the length: k4 "Null" means a three-key
                                ' sequence.
                                If k4.Items(a) = "Null" Then


                                    res()
                                    val = 0

                                    b1.Enabled = True

                                    Dim pal As String = App_Path() & "Blade\PASS\" & namas.Items(a)
                                    If System.IO.File.Exists(pal) Then
                                        pass.path = aks.Items(a)
                                        Dim hs As StreamReader
                                        hs = New StreamReader(pal)
                                        pass.pas = hs.ReadToEnd
                                        hs.Close()
                                        pass.Show()
                                    Else

                                        launchers(aks.Items(a))

                                    End If


                                Else

                                    ' b4 becomes the only step that can advance, and keyword
                                    ' tracks Alt so that holding it is not treated as a wrong key.
                                    val = 3


                                    b4.Enabled = True
                                    b3.Enabled = False
                                    b1.Enabled = False
                                    b2.Enabled = False
                                    b5.Enabled = False
                                    keyword = "Alt"
                                    separ.Enabled = False
                                    separ.Enabled = True


                                End If


                            End If

                        End If

                    ElseIf GetAsyncKeyState(keyc(k3.Items(a))) Then

                        If val = 2 Then

                            If k4.Items(a) = "Null" Then


                                res()

                                val = 0
                                b1.Enabled = True


                                Dim pal As String = App_Path() & "Blade\PASS\" & namas.Items(a)
                                If System.IO.File.Exists(pal) Then
                                    pass.path = aks.Items(a)
                                    Dim hs As StreamReader
                                    hs = New StreamReader(pal)
                                    pass.pas = hs.ReadToEnd
                                    hs.Close()
                                    pass.Show()
                                Else

                                    launchers(aks.Items(a))

                                End If
                            Else
                                val = 3


                                b4.Enabled = True
                                b3.Enabled = False
                                b1.Enabled = False
                                b2.Enabled = False
                                b5.Enabled = False
                                ' keyword now names the third key, which b4 compares against while
                                ' it is still held.
                                keyword = k3.Items(a)
                                separ.Enabled = False
                                separ.Enabled = True

                            End If
                        End If
                    ElseIf keyword = "" OrElse GetAsyncKeyState(keyc(keyword)) = 0 Then

                        ' A wrong key with keyword released returns everything to idle, so the
                        ' whole sequence has to start again from its first key.
                        val = 0
                        b1.Enabled = True

                        res()

                    End If
                End If
                hm = hm + 1
            Loop Until hm >= k1.Items.Count

        End If

    End Sub

    ''' <summary>
    ''' Timeout between sequence keys: b1 to b4 restart separ on each match, and if it fires before
    ''' the next step matches, the chain returns to b1 and separ stops itself.
    ''' </summary>
    Private Sub separ_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles separ.Tick
        res()
        b1.Enabled = True
        b2.Enabled = False
        b3.Enabled = False
        b4.Enabled = False
        b5.Enabled = False
        separ.Enabled = False

    End Sub

    ''' <summary>
    ''' Fourth step, like b3 moved one column right: it needs val 3 and launches when k5 is "Null",
    ''' and otherwise hands off to b5 with val 4.
    ''' </summary>
    Private Sub b4_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b4.Tick
        Dim hm As Integer = 0
        Dim a As Integer = row

        If k4.Items.Count > 0 Then
            Do
                If GetAsyncKeyState(Keys.Space) Or GetAsyncKeyState(Keys.PageUp) Or GetAsyncKeyState(Keys.PageDown) Or GetAsyncKeyState(Keys.End) Or GetAsyncKeyState(Keys.Home) Or GetAsyncKeyState(Keys.Left) Or
               GetAsyncKeyState(Keys.Up) Or GetAsyncKeyState(Keys.Right) Or GetAsyncKeyState(Keys.Down) Or GetAsyncKeyState(Keys.Select) Or GetAsyncKeyState(Keys.Print) Or GetAsyncKeyState(Keys.Execute) Or
               GetAsyncKeyState(Keys.PrintScreen) Or GetAsyncKeyState(Keys.Insert) Or GetAsyncKeyState(Keys.Delete) Or GetAsyncKeyState(Keys.Help) Or GetAsyncKeyState(Keys.D0) Or GetAsyncKeyState(Keys.D1) Or
               GetAsyncKeyState(Keys.D2) Or GetAsyncKeyState(Keys.D3) Or GetAsyncKeyState(Keys.D4) Or GetAsyncKeyState(Keys.D5) Or GetAsyncKeyState(Keys.D6) Or GetAsyncKeyState(Keys.D7) Or
               GetAsyncKeyState(Keys.D8) Or GetAsyncKeyState(Keys.D9) Or GetAsyncKeyState(58) Or GetAsyncKeyState(59) Or GetAsyncKeyState(60) Or GetAsyncKeyState(61) Or GetAsyncKeyState(62) Or GetAsyncKeyState(63) Or GetAsyncKeyState(64) Or
               GetAsyncKeyState(Keys.A) Or GetAsyncKeyState(Keys.B) Or GetAsyncKeyState(Keys.C) Or GetAsyncKeyState(Keys.D) Or
               GetAsyncKeyState(Keys.E) Or GetAsyncKeyState(Keys.F) Or GetAsyncKeyState(Keys.G) Or GetAsyncKeyState(Keys.H) Or GetAsyncKeyState(Keys.I) Or GetAsyncKeyState(Keys.J) Or
               GetAsyncKeyState(Keys.K) Or GetAsyncKeyState(Keys.L) Or GetAsyncKeyState(Keys.M) Or GetAsyncKeyState(Keys.N) Or GetAsyncKeyState(Keys.O) Or GetAsyncKeyState(Keys.P) Or
               GetAsyncKeyState(Keys.Q) Or GetAsyncKeyState(Keys.R) Or GetAsyncKeyState(Keys.S) Or GetAsyncKeyState(Keys.T) Or GetAsyncKeyState(Keys.U) Or GetAsyncKeyState(Keys.V) Or
               GetAsyncKeyState(Keys.W) Or GetAsyncKeyState(Keys.X) Or GetAsyncKeyState(Keys.Y) Or GetAsyncKeyState(Keys.Z) Or GetAsyncKeyState(Keys.LWin) Or GetAsyncKeyState(Keys.RWin) Or GetAsyncKeyState(Keys.Apps) Or GetAsyncKeyState(94) Or GetAsyncKeyState(Keys.Sleep) Or GetAsyncKeyState(Keys.NumPad0) Or
               GetAsyncKeyState(Keys.F12) Or GetAsyncKeyState(Keys.F13) Or GetAsyncKeyState(Keys.F14) Or GetAsyncKeyState(Keys.F15) Or GetAsyncKeyState(Keys.F16) Or
               GetAsyncKeyState(Keys.F1) Or GetAsyncKeyState(Keys.F2) Or GetAsyncKeyState(Keys.F3) Or GetAsyncKeyState(Keys.F4) Or GetAsyncKeyState(Keys.F5) Or GetAsyncKeyState(Keys.F6) Or GetAsyncKeyState(Keys.F7) Or GetAsyncKeyState(Keys.F8) Or GetAsyncKeyState(Keys.F9) Or GetAsyncKeyState(Keys.F10) Or GetAsyncKeyState(Keys.F11) Or GetAsyncKeyState(Keys.F12) Or
               GetAsyncKeyState(Keys.Up) Or GetAsyncKeyState(Keys.Down) Or GetAsyncKeyState(Keys.Right) Or GetAsyncKeyState(Keys.Left) Or GetAsyncKeyState(Keys.ShiftKey) Or GetAsyncKeyState(Keys.ControlKey) Or GetAsyncKeyState(Keys.End) Or GetAsyncKeyState(Keys.PageUp) Or GetAsyncKeyState(Keys.PageDown) Or GetAsyncKeyState(Keys.End) Or
               GetAsyncKeyState(Keys.Insert) Or GetAsyncKeyState(Keys.Home) Or GetAsyncKeyState(Keys.Tab) Or GetAsyncKeyState(Keys.LWin) Or GetAsyncKeyState(Keys.RWin) Or GetAsyncKeyState(Keys.Delete) Or GetAsyncKeyState(Keys.CapsLock) Or GetAsyncKeyState(Keys.PrintScreen) Or
               GetAsyncKeyState(Keys.Escape) Or GetAsyncKeyState(Keys.Enter) Or GetAsyncKeyState(Keys.NumLock) Then

                    If k4.Items(a) = "Alt" Then

                        If My.Computer.Keyboard.AltKeyDown Then

                            If val = 3 Then

                                If k5.Items(a) = "Null" Then

                                    res()
                                    val = 0
                                    b1.Enabled = True
                                    Dim pal As String = App_Path() & "Blade\PASS\" & namas.Items(a)
                                    If System.IO.File.Exists(pal) Then
                                        pass.path = aks.Items(a)
                                        Dim hs As StreamReader
                                        hs = New StreamReader(pal)
                                        pass.pas = hs.ReadToEnd
                                        hs.Close()
                                        pass.Show()
                                    Else

                                        launchers(aks.Items(a))

                                    End If

                                Else

                                    val = 4

                                    ' Only b4 is switched off here; the earlier handoffs stopped
                                    ' b2 and b3, and b1 ignores its ticks while val is above 0.
                                    b5.Enabled = True
                                    b4.Enabled = False
                                    keyword = "Alt"
                                    separ.Enabled = False
                                    separ.Enabled = True

                                End If
                            End If

                        End If
                    ElseIf GetAsyncKeyState(keyc(k4.Items(a))) Then

                        If val = 3 Then

                            ' This branch tests the opposite way round from the Alt branch above,
                            ' with the handoff first and the launch in Else; each case ends the
                            ' same way.
                            If k5.Items(a) <> "Null" Then
                                keyword = k4.Items(a)
                                val = 4


                                b5.Enabled = True

                                b4.Enabled = False

                                separ.Enabled = False
                                separ.Enabled = True


                            Else

                                res()
                                val = 0
                                b1.Enabled = True
                                Dim pal As String = App_Path() & "Blade\PASS\" & namas.Items(a)
                                If System.IO.File.Exists(pal) Then
                                    pass.path = aks.Items(a)
                                    Dim hs As StreamReader
                                    hs = New StreamReader(pal)
                                    pass.pas = hs.ReadToEnd
                                    hs.Close()
                                    pass.Show()
                                Else

                                    launchers(aks.Items(a))

                                End If
                            End If
                        End If
                    ElseIf keyword = "" OrElse GetAsyncKeyState(keyc(keyword)) = 0 Then

                        val = 0
                        b1.Enabled = True
                        res()


                    End If


                End If
                hm = hm + 1
            Loop Until hm >= k4.Items.Count

        End If

    End Sub

    ''' <summary>
    ''' Last step: with val 4, a matching fifth key always launches, because no further key column
    ''' exists and so no "Null" check is made.
    ''' </summary>
    Private Sub b5_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles b5.Tick
        Dim hm As Integer = 0
        Dim a As Integer = row

        If k5.Items.Count > 0 Then
            Do
                If GetAsyncKeyState(Keys.Space) Or GetAsyncKeyState(Keys.PageUp) Or GetAsyncKeyState(Keys.PageDown) Or GetAsyncKeyState(Keys.End) Or GetAsyncKeyState(Keys.Home) Or GetAsyncKeyState(Keys.Left) Or
               GetAsyncKeyState(Keys.Up) Or GetAsyncKeyState(Keys.Right) Or GetAsyncKeyState(Keys.Down) Or GetAsyncKeyState(Keys.Select) Or GetAsyncKeyState(Keys.Print) Or GetAsyncKeyState(Keys.Execute) Or
               GetAsyncKeyState(Keys.PrintScreen) Or GetAsyncKeyState(Keys.Insert) Or GetAsyncKeyState(Keys.Delete) Or GetAsyncKeyState(Keys.Help) Or GetAsyncKeyState(Keys.D0) Or GetAsyncKeyState(Keys.D1) Or
               GetAsyncKeyState(Keys.D2) Or GetAsyncKeyState(Keys.D3) Or GetAsyncKeyState(Keys.D4) Or GetAsyncKeyState(Keys.D5) Or GetAsyncKeyState(Keys.D6) Or GetAsyncKeyState(Keys.D7) Or
               GetAsyncKeyState(Keys.D8) Or GetAsyncKeyState(Keys.D9) Or GetAsyncKeyState(58) Or GetAsyncKeyState(59) Or GetAsyncKeyState(60) Or GetAsyncKeyState(61) Or GetAsyncKeyState(62) Or GetAsyncKeyState(63) Or GetAsyncKeyState(64) Or
               GetAsyncKeyState(Keys.A) Or GetAsyncKeyState(Keys.B) Or GetAsyncKeyState(Keys.C) Or GetAsyncKeyState(Keys.D) Or
               GetAsyncKeyState(Keys.E) Or GetAsyncKeyState(Keys.F) Or GetAsyncKeyState(Keys.G) Or GetAsyncKeyState(Keys.H) Or GetAsyncKeyState(Keys.I) Or GetAsyncKeyState(Keys.J) Or
               GetAsyncKeyState(Keys.K) Or GetAsyncKeyState(Keys.L) Or GetAsyncKeyState(Keys.M) Or GetAsyncKeyState(Keys.N) Or GetAsyncKeyState(Keys.O) Or GetAsyncKeyState(Keys.P) Or
               GetAsyncKeyState(Keys.Q) Or GetAsyncKeyState(Keys.R) Or GetAsyncKeyState(Keys.S) Or GetAsyncKeyState(Keys.T) Or GetAsyncKeyState(Keys.U) Or GetAsyncKeyState(Keys.V) Or
               GetAsyncKeyState(Keys.W) Or GetAsyncKeyState(Keys.X) Or GetAsyncKeyState(Keys.Y) Or GetAsyncKeyState(Keys.Z) Or GetAsyncKeyState(Keys.LWin) Or GetAsyncKeyState(Keys.RWin) Or GetAsyncKeyState(Keys.Apps) Or GetAsyncKeyState(94) Or GetAsyncKeyState(Keys.Sleep) Or GetAsyncKeyState(Keys.NumPad0) Or
               GetAsyncKeyState(Keys.F12) Or GetAsyncKeyState(Keys.F13) Or GetAsyncKeyState(Keys.F14) Or GetAsyncKeyState(Keys.F15) Or GetAsyncKeyState(Keys.F16) Or
               GetAsyncKeyState(Keys.F1) Or GetAsyncKeyState(Keys.F2) Or GetAsyncKeyState(Keys.F3) Or GetAsyncKeyState(Keys.F4) Or GetAsyncKeyState(Keys.F5) Or GetAsyncKeyState(Keys.F6) Or GetAsyncKeyState(Keys.F7) Or GetAsyncKeyState(Keys.F8) Or GetAsyncKeyState(Keys.F9) Or GetAsyncKeyState(Keys.F10) Or GetAsyncKeyState(Keys.F11) Or GetAsyncKeyState(Keys.F12) Or
               GetAsyncKeyState(Keys.Up) Or GetAsyncKeyState(Keys.Down) Or GetAsyncKeyState(Keys.Right) Or GetAsyncKeyState(Keys.Left) Or GetAsyncKeyState(Keys.ShiftKey) Or GetAsyncKeyState(Keys.ControlKey) Or GetAsyncKeyState(Keys.End) Or GetAsyncKeyState(Keys.PageUp) Or GetAsyncKeyState(Keys.PageDown) Or GetAsyncKeyState(Keys.End) Or
               GetAsyncKeyState(Keys.Insert) Or GetAsyncKeyState(Keys.Home) Or GetAsyncKeyState(Keys.Tab) Or GetAsyncKeyState(Keys.LWin) Or GetAsyncKeyState(Keys.RWin) Or GetAsyncKeyState(Keys.Delete) Or GetAsyncKeyState(Keys.CapsLock) Or GetAsyncKeyState(Keys.PrintScreen) Or
               GetAsyncKeyState(Keys.Escape) Or GetAsyncKeyState(Keys.Enter) Or GetAsyncKeyState(Keys.NumLock) Then
                    If k5.Items(a) = "Alt" Then
                        If My.Computer.Keyboard.AltKeyDown Then

                            ' Only b4 sets val to 4, so b5 acts only on a sequence that has
                            ' already matched four keys of row.
                            If val = 4 Then

                                val = 0
                                b1.Enabled = True
                                res()
                                ' The launch matches the other steps: a password file for the row
                                ' sends the target to the pass form, and otherwise launchers
                                ' starts it.
                                Dim pal As String = App_Path() & "Blade\PASS\" & namas.Items(a)
                                If System.IO.File.Exists(pal) Then
                                    pass.path = aks.Items(a)
                                    Dim hs As StreamReader
                                    hs = New StreamReader(pal)
                                    pass.pas = hs.ReadToEnd
                                    hs.Close()
                                    pass.Show()
                                Else

                                    launchers(aks.Items(a))

                                End If


                            End If
                        End If
                    ElseIf GetAsyncKeyState(keyc(k5.Items(a))) Then
                        If val = 4 Then

                            val = 0
                            b1.Enabled = True
                            b5.Enabled = False

                            res()

                            Dim pal As String = App_Path() & "Blade\PASS\" & namas.Items(a)
                            If System.IO.File.Exists(pal) Then
                                pass.path = aks.Items(a)
                                Dim hs As StreamReader
                                hs = New StreamReader(pal)
                                pass.pas = hs.ReadToEnd
                                hs.Close()
                                pass.Show()
                            Else

                                launchers(aks.Items(a))

                            End If

                        End If
                    ElseIf keyword = "" OrElse GetAsyncKeyState(keyc(keyword)) = 0 Then

                        ' A wrong fifth key with keyword released drops the whole sequence.
                        val = 0
                        b1.Enabled = True
                        b5.Enabled = False

                        res()


                    End If
                End If
                hm = hm + 1
            Loop Until hm >= k5.Items.Count

        End If

    End Sub

    ''' <summary>
    ''' Alt+Ctrl flips blade unless bladecon locks it. The interval is the default 100 ms, and only
    ''' the tick on which the pair comes down flips it, so a held pair toggles once.
    ''' </summary>
    Private Sub detector_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles detector.Tick
        ' held is Static and records whether the pair was down on the previous tick.
        Static held As Boolean
        Dim down As Boolean = My.Computer.Keyboard.AltKeyDown And GetAsyncKeyState(Keys.ControlKey)

        ' held is still updated below while bladecon is True, so a pair already held when the lock
        ' lifts does not count as a new press.
        If bladecon = False Then

            If down And Not held Then
                If blade = False Then

                    blade = True

                    ' Starting b1 is all it takes to turn Keystrike on, since every sequence
                    ' begins there.
                    b1.Enabled = True
                    opsi.ActivateDeactivateToolStripMenuItem.Text = "Deactivate"
                    opsi.ToolStripMenuItem3.Text = "Deactivate Keystrike"
                    opsi.Notif.ShowBalloonTip(1000, "Active", "Keystrike is Activated", ToolTipIcon.Info)
                Else

                    blade = False

                    ' Only b1 is stopped here; a step timer that is already running carries on
                    ' until its sequence ends or separ resets it.
                    b1.Enabled = False
                    opsi.ActivateDeactivateToolStripMenuItem.Text = "Activate"
                    opsi.ToolStripMenuItem3.Text = "Activate Keystrike"
                    opsi.Notif.ShowBalloonTip(1000, "Deactive", "Keystrike is Deactivated", ToolTipIcon.Info)

                End If

            End If

        End If
        held = down
    End Sub

    ''' <summary>
    ''' One-shot: applies the current blade value to the Keystrike menu, the balloon and b1, the way
    ''' Timer6 does for hotoff. With bladecon set it changes nothing but still stops itself.
    ''' </summary>
    Private Sub Timer9_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer9.Tick

        If bladecon = False Then


            If blade = True Then
                opsi.ActivateDeactivateToolStripMenuItem.Text = "Deactivate"
                opsi.ToolStripMenuItem3.Text = "Deactivate Keystrike"
                opsi.Notif.ShowBalloonTip(1000, "Active", "Keystrike is Activated", ToolTipIcon.Info)
                b1.Enabled = True
            Else

                blade = False
                opsi.ActivateDeactivateToolStripMenuItem.Text = "Activate"
                opsi.ToolStripMenuItem3.Text = "Activate Keystrike"
                opsi.Notif.ShowBalloonTip(1000, "Deactive", "Keystrike is Deactivated", ToolTipIcon.Info)
                b1.Enabled = False

            End If

        End If
        Timer9.Enabled = False

    End Sub

    ''' <summary>
    ''' Each tick sets the Keystrike menu items' enabled state from bladecon, and b1 from blade
    ''' unless bladecon is set.
    ''' </summary>
    Private Sub Timer10_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer10.Tick
        If (bladecon) Then
            opsi.ToolStripMenuItem3.Enabled = False
            opsi.ActivateDeactivateToolStripMenuItem.Enabled = False

        Else
            opsi.ToolStripMenuItem3.Enabled = True
            opsi.ActivateDeactivateToolStripMenuItem.Enabled = True

        End If

        If Not bladecon Then

            If blade = False Then

                b1.Enabled = False
            Else
                ' While blade is True this turns b1 back on at every tick, even in the middle of a
                ' sequence; b1 then does nothing, because it acts only while val is 0.
                b1.Enabled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Shows the startup Keystrike balloon once, choosing the text by bladecon first and then
    ''' blade, and stops itself.
    ''' </summary>
    Private Sub Timer11_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer11.Tick
        If Not bladecon Then


            If blade = False Then
                opsi.Notif.ShowBalloonTip(1000, "Keystrike Is InActive", "Keystrike is inactive. Activate by press ALT + CTRL or through menu", ToolTipIcon.Info)
            Else
                opsi.Notif.ShowBalloonTip(1000, "Keystrike Is Active", "Keystrike is Active. Your pattern which assigned in Alleza-Keystrike can now be used", ToolTipIcon.Info)
            End If
        Else
            opsi.Notif.ShowBalloonTip(1000, "Keystrike Is Set To On-Active", "Keystrike is activate. You have set Keystrike to always on. Change this in Dual Hotkey Menu", ToolTipIcon.Info)

        End If
        ' The 4000 ms interval is set only after the first tick, so it affects a later restart,
        ' not the wait before this tick.
        Timer11.Interval = 4000
        Timer11.Enabled = False


    End Sub
End Class
