''' <summary>
''' The jobs through the real program, started as the README starts it.
''' </summary>
Public Class ProgramTests

    ''' <summary>
    ''' Only the Hotkey folder is made, so no first-run windows open. The test checks that no
    ''' visible window is titled C within two seconds, that both status balloons appear in turn, and
    ''' that the process is still running.
    ''' </summary>
    <Fact>
    Public Sub Start_HidesStarAndShowsStartupThenBothStatusTips()
        Using app As New App()
            Directory.CreateDirectory(app.Dir & "Hotkey")
            app.Start()
            Assert.True(App.Within(2, Function() app.Window("^C$", 0) = ""))
            Assert.NotEqual("", app.Window("Dual Hotkey is inactive", 6))
            Assert.NotEqual("", app.Window("Keystrike is inactive", 4))
            Assert.False(app.Ended)
        End Using
    End Sub

    ''' <summary>
    ''' The fresh copy has no Hotkey folder, so this start counts as the first run. The Blade tree
    ''' gets K1 to K6, matching what App.Keystrike writes; the Hotkey tree gets HK1 to HK3, matching
    ''' App.Hotkey.
    ''' </summary>
    <Fact>
    Public Sub FirstRun_CreatesFoldersAndOpensOptionsAndWelcome()
        Using app As New App()
            app.Start()
            Assert.NotEqual("", app.Window("^Options$"))
            Assert.NotEqual("", app.Window("^Welcome$"))
            For Each folder In {"HK1", "HK2", "HK3", "PASS"}
                Assert.True(Directory.Exists(app.Dir & "Hotkey/" & folder))
            Next
            For Each folder In {"K1", "K2", "K3", "K4", "K5", "K6", "PASS"}
                Assert.True(Directory.Exists(app.Dir & "Blade/" & folder))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub DualHotkey_HeldPairStartsItsOwnRowOnce_WebAddressStarts_MissingTargetGivesErrorBox()
        Using app As New App()
            Dim first = app.Script("first"), second = app.Script("second")
            app.Put("Hotkey/HOTON.src", "")
            app.Hotkey("a", "A", "S", first)
            app.Hotkey("b", "D", "F", second)
            app.Hotkey("c", "G", "H", app.Dir & "missing")
            ' The address is not a file beside the program; a program of its name on PATH opens it.
            app.Put("web/www.example.com", "")
            Dim web = App.Target(app.Dir & "web/www.example.com")
            app.Hotkey("w", "J", "K", "www.example.com")
            Dim path = Environment.GetEnvironmentVariable("PATH")
            ' The started process inherits this environment, so PATH only needs to be changed
            ' around Start. Restoring it right after leaves the test runner's own PATH unchanged.
            Environment.SetEnvironmentVariable("PATH", app.Dir & "web:" & path)
            app.Start()
            Environment.SetEnvironmentVariable("PATH", path)
            ' The pair is held for 800 ms, yet the .ran file must hold a single line, so the row
            ' is expected to start only once. The first row's script must not run.
            App.Press(800, "d", "f")
            Assert.True(App.Ran(second))
            Assert.Single(File.ReadAllLines(second & ".ran"))
            Assert.False(App.Ran(first, 0))
            App.Press(300, "j", "k")
            Assert.True(App.Ran(web))
            ' A zero timeout makes this a single check: the web row must not have raised an error
            ' box before the missing target is tried.
            Assert.Equal("", app.Window("^Error$", 0))
            App.Press(300, "g", "h")
            Assert.NotEqual("", app.Window("^Error$"))
        End Using
    End Sub

    <Fact>
    Public Sub Keystrike_AlwaysOn_RowRunsOnlyAfterItsLastKey_KeysLetGoInTurnMatch()
        Using app As New App()
            Dim two = app.Script("two"), five = app.Script("five")
            app.Put("Blade/BLADEON.src", "")
            app.Keystrike("two", two, "Q", "W")
            app.Keystrike("five", five, "Z", "X", "C", "V", "B")
            Dim alone = {"Shift", "Ctrl", "Enter"}
            For i = 0 To 2
                ' Each of these rows is a digit followed by a key name. The row for Shift is 1
                ' then Shift, for Ctrl 2 then Ctrl, and for Enter 3 then Enter. Each has a script
                ' of its own name.
                app.Keystrike(alone(i), app.Script(alone(i)), CStr(i + 1), alone(i))
            Next
            app.Start()
            App.Press(800, "q", "w")
            Assert.True(App.Ran(two))
            ' Four of the five keys, even when held, must not start the row within a second.
            App.Press(800, "z", "x", "c", "v")
            Assert.False(App.Ran(five, 1))
            App.Press(800, "z", "x", "c", "v", "b")
            Assert.True(App.Ran(five))
            ' Keys pressed one after another, each let go before the next.
            For i = 0 To 2
                Dim key = {"shift", "ctrl", "Return"}(i)
                ' One xdotool call runs the whole sequence, so its own sleeps set the timing. Each
                ' key is let go 0.3 s after it goes down, and the next key follows 0.1 s later.
                App.Xdo("keydown " & (i + 1) & " sleep 0.3 keyup " & (i + 1) & " sleep 0.1 keydown " & key & " sleep 0.3 keyup " & key)
                Assert.True(App.Ran(app.Dir & alone(i) & ".sh"))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub Keystrike_WrongKeyOrLongPauseStartsOver_MissingTargetGivesErrorBox()
        Using app As New App()
            Dim two = app.Script("two")
            app.Put("Blade/BLADEON.src", "")
            app.Keystrike("two", two, "Q", "W")
            app.Keystrike("gone", app.Dir & "missing", "J", "K")
            app.Start()
            ' E belongs to no row here. The q that follows, then a 700 ms gap, then w, is expected
            ' not to complete the row.
            App.Press(800, "q", "e")
            App.Press(200, "q")
            Thread.Sleep(700)
            App.Press(300, "w")
            Assert.False(App.Ran(two, 1))
            App.Press(800, "j", "k")
            Assert.NotEqual("", app.Window("^Error$"))
        End Using
    End Sub

    <Theory>
    <InlineData(False, "secret")>
    <InlineData(False, "guess")>
    <InlineData(True, "secret")>
    Public Sub Password_ProtectedRowOpensPasswordWindow_OnlyTheRightOneStartsTarget(keystrike As Boolean, typed As String)
        ' The three cases are Dual Hotkey with the right password, Dual Hotkey with a wrong one,
        ' and Keystrike with the right one. The PASS file is named after the row and holds the
        ' password text.
        Using app As New App()
            Dim target = app.Script("target")
            Dim folder = If(keystrike, "Blade/", "Hotkey/")
            app.Put(folder & If(keystrike, "BLADEON.src", "HOTON.src"), "")
            app.Put(folder & "PASS/locked", "secret")
            If keystrike Then app.Keystrike("locked", target, "Q", "W") Else app.Hotkey("locked", "A", "S", target)
            app.Start()
            If keystrike Then App.Press(800, "q", "w") Else App.Press(300, "a", "s")
            Dim window = app.Window("^Password$")
            ' With zero seconds this is a single check that the target has not run while the
            ' window waits.
            Assert.False(App.Ran(target, 0))
            app.Type(window, typed)
            ' A wrong password must bring up the Wrong password box within a second. The right one
            ' brings no box, and only then does the target run.
            Assert.Equal(typed <> "secret", app.Window("^Wrong password$", 1) <> "")
            Assert.Equal(typed = "secret", App.Ran(target))
        End Using
    End Sub

    <Fact>
    Public Sub Tray_ClickOpensOptions_ExitEndsProgram()
        Using app As New App()
            Directory.CreateDirectory(app.Dir & "Hotkey")
            app.Start()
            ' The Options window must not be visible before the tray icon is clicked.
            Assert.Equal("", app.Window("^Options$", 0))
            App.ClickTray(1)
            Assert.NotEqual("", app.Window("^Options$"))
            ' A right click opens the tray menu. The test expects Up then Return to choose Exit,
            ' which ends the process.
            App.ClickTray(3)
            App.Xdo("key Up Return")
            Assert.True(app.Ended)
        End Using
    End Sub

    <Fact>
    Public Sub AltShiftAndAltCtrl_HeldSwitchEachFeatureOnOnce()
        Using app As New App()
            Dim pair = app.Script("pair"), sequence = app.Script("sequence")
            app.Hotkey("pair", "A", "S", pair)
            app.Keystrike("sequence", sequence, "Q", "W")
            app.Start()
            App.ClickTray(1)
            App.Xdo("windowfocus --sync " & app.Window("^Options$"))
            ' Each array holds the modifier, the balloon title prefix, the row's two keys and its
            ' script. No marker file is written, so each feature starts off and must be switched
            ' on before its row can start.
            For Each toggle In {({"shift", "Dual Hotkey is ", "a", "s", pair}), ({"ctrl", "Keystrike is ", "q", "w", sequence})}
                ' Held over several 100 ms ticks, the pair switches the feature on once, not off again.
                App.Xdo("keydown alt keydown " & toggle(0))
                Assert.NotEqual("", app.Window(toggle(1) & "Activated"))
                Assert.False(App.Within(0.8, Function() app.Window(toggle(1) & "Deactivated", 0) <> ""))
                App.Xdo("keyup " & toggle(0) & " keyup alt")
                ' The modifiers are released first, so the row's keys are pressed on their own.
                App.Press(500, toggle(2), toggle(3))
                Assert.True(App.Ran(toggle(4)))
            Next
        End Using
    End Sub
End Class
