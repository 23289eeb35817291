' All tests share one X display and one keyboard, so none runs beside another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The built program in a fresh copy of its output folder, with the configuration the test writes,
''' started as the README starts it: mono, with MONO_IOMAP and LD_LIBRARY_PATH from the test run.
''' </summary>
Public Class App
    Implements IDisposable
    Public ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "keystrike-" & Guid.NewGuid().ToString("N")) & "/"
    Private program As Process
    Private Shared tray As Process

    Public Sub New()
        For Each f In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "*.*")
            Dim name = Path.GetFileName(f)
            If name.StartsWith("WindowsApplication1.exe") OrElse name.StartsWith("System.") Then
                Directory.CreateDirectory(Dir)
                File.Copy(f, Dir & name)
            End If
        Next
    End Sub

    ''' <summary>Writes one configuration file beside the program: its whole text, no newline.</summary>
    Public Sub Put(file As String, text As String)
        Directory.CreateDirectory(Path.GetDirectoryName(Dir & file))
        IO.File.WriteAllText(Dir & file, text)
    End Sub

    Public Sub Hotkey(name As String, key1 As String, key2 As String, target As String)
        Put("Hotkey/HK1/" & name, key1)
        Put("Hotkey/HK2/" & name, key2)
        Put("Hotkey/HK3/" & name, target)
    End Sub

    ''' <summary>A Keystrike row: its keys in K1 to K5, "Null" after the last one, and K6 the target.</summary>
    Public Sub Keystrike(name As String, target As String, ParamArray keys() As String)
        For i = 1 To 5
            Put("Blade/K" & i & "/" & name, If(i <= keys.Length, keys(i - 1), "Null"))
        Next
        Put("Blade/K6/" & name, target)
    End Sub

    ''' <summary>A target: an executable script that leaves a .ran file beside itself when it runs.</summary>
    Public Function Script(name As String) As String
        Return Target(Dir & name & ".sh")
    End Function

    ''' <summary>The same target at the given path, with no .ran file yet.</summary>
    Public Shared Function Target(file As String) As String
        IO.File.WriteAllText(file, "#!/bin/sh" & vbLf & "echo ran >> " & file & ".ran" & vbLf)
        IO.File.Delete(file & ".ran")
        Process.Start("chmod", "+x " & file).WaitForExit()
        Return file
    End Function

    Public Shared Function Ran(script As String, Optional seconds As Double = 2) As Boolean
        Return Within(seconds, Function() File.Exists(script & ".ran"))
    End Function

    ''' <summary>Starts the program beside a tray and waits for its startup balloon.</summary>
    Public Sub Start()
        If tray Is Nothing Then
            tray = Process.Start("trayer", "--edge top --align right --widthtype pixel --width 100 --heighttype pixel --height 24")
            Thread.Sleep(1000)
        End If
        program = Process.Start(New ProcessStartInfo("mono", Dir & "WindowsApplication1.exe") With {.WorkingDirectory = Dir, .UseShellExecute = False})
        Assert.NotEqual("", Window("Keystrike is successfully running", 10))
    End Sub

    Public ReadOnly Property Ended As Boolean
        Get
            Return program.WaitForExit(5000)
        End Get
    End Property

    ''' <summary>Waits for a visible window of the program whose title matches; returns its id or "".</summary>
    Public Function Window(title As String, Optional seconds As Double = 5) As String
        Dim id = ""
        Within(seconds, Function()
                            id = Xdo("search --pid " & program.Id & " --onlyvisible --name """ & title & """")
                            Return id <> ""
                        End Function)
        Return id.Split(CChar(vbLf))(0)
    End Function

    ''' <summary>Focuses the window, clears what held keys repeated into it, types the text, then Enter.</summary>
    Public Sub Type(window As String, text As String)
        Xdo("windowfocus --sync " & window)
        Xdo("key End")
        Xdo("key --repeat 20 BackSpace")
        Xdo("type --delay 50 " & text)
        Xdo("key Return")
    End Sub

    ''' <summary>Clicks the program's icon, the only one in the tray at the top right.</summary>
    Public Shared Sub ClickTray(button As Integer)
        Dim width = Xdo("getdisplaygeometry").Split(" "c)(0)
        Xdo("mousemove " & (CInt(width) - 12) & " 12 click " & button)
        Thread.Sleep(700)
    End Sub

    ''' <summary>Presses the keys one after another, 100 ms apart, holds them, then lets all go.</summary>
    Public Shared Sub Press(holdMs As Integer, ParamArray keys() As String)
        For Each k In keys
            Xdo("keydown " & k)
            Thread.Sleep(100)
        Next
        Thread.Sleep(holdMs)
        Xdo("keyup " & String.Join(" keyup ", keys))
        Thread.Sleep(300)
    End Sub

    Public Shared Function Xdo(args As String) As String
        Dim p = Process.Start(New ProcessStartInfo("xdotool", args) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
        Dim out = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return out.Trim()
    End Function

    Public Shared Function Within(seconds As Double, test As Func(Of Boolean)) As Boolean
        Dim clock = Stopwatch.StartNew()
        Do
            If test() Then Return True
            Thread.Sleep(100)
        Loop While clock.Elapsed.TotalSeconds < seconds
        Return False
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If program IsNot Nothing AndAlso Not program.HasExited Then program.Kill()
        program?.WaitForExit()
        Directory.Delete(Dir, True)
    End Sub
End Class
