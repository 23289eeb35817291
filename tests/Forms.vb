Imports WindowsApplication1.My

''' <summary>
''' Runs the program's own forms in this process, star on a thread of its own as My.Application
''' starts it, so that a test can read and click them. Their App_Path is this test assembly's
''' folder, where Put writes the configuration.
''' </summary>
Public Class Forms
    Implements IDisposable
    Public Shared ReadOnly Base As String = AppDomain.CurrentDomain.BaseDirectory
    Private ReadOnly ui As Thread
    Private main As star

    ''' <summary>Clears the configuration that an earlier test left; then the test writes its own.</summary>
    Public Shared Sub Clean()
        For Each folder In {"Hotkey", "Blade"}
            If Directory.Exists(Base & folder) Then Directory.Delete(Base & folder, True)
        Next
    End Sub

    Public Shared Sub Put(file As String, text As String)
        Directory.CreateDirectory(Path.GetDirectoryName(Base & file))
        IO.File.WriteAllText(Base & file, text)
    End Sub

    Public Sub New()
        ui = New Thread(Sub()
                            main = MyProject.Forms.star
                            System.Windows.Forms.Application.Run(main)
                        End Sub)
        ui.Start()
        Assert.True(App.Within(5, Function() main IsNot Nothing AndAlso main.IsHandleCreated))
        Thread.Sleep(1000)
    End Sub

    ''' <summary>Reads the forms on their own thread.</summary>
    Public Function Read(Of T)(look As Func(Of star, opsi, T)) As T
        Return DirectCast(main.Invoke(New Func(Of T)(Function() look(MyProject.Forms.star, MyProject.Forms.opsi))), T)
    End Function

    ''' <summary>Clicks a menu item of the options window, then lets star's one-shot timers run.</summary>
    Public Sub Click(item As Func(Of opsi, ToolStripItem))
        main.Invoke(New Action(Sub() item(MyProject.Forms.opsi).PerformClick()))
        Thread.Sleep(300)
    End Sub

    Public ReadOnly Property Ended As Boolean
        Get
            Return ui.Join(5000)
        End Get
    End Property

    ''' <summary>Closes star, which ends its thread as it ends the program.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If ui.IsAlive Then main.Invoke(New Action(AddressOf main.Close))
        ui.Join(5000)
    End Sub
End Class
