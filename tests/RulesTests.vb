''' <summary>
''' The rules that the jobs rest on: how star names keys and rows.
''' </summary>
Public Class RulesTests
    ''' <summary>
    ''' This star is built directly and never shown. It serves only to call keyc and namain.
    ''' </summary>
    Private ReadOnly program As New star()

    <Fact>
    Public Sub Keyc_LettersAndDigitsGiveTheirCode_NamesGiveTheirKey_OthersNothing()
        ' A lowercase letter is expected to give its capital's code, 65 as Keys.A. A digit gives
        ' its character code. Names such as Ctrl give a Keys value, Null stays the string, and
        ' Space gives Nothing.
        Assert.Equal(65, CInt(program.keyc("a")))
        Assert.Equal(55, CInt(program.keyc("7")))
        Assert.Equal(Keys.ControlKey, program.keyc("Ctrl"))
        Assert.Equal(Keys.PageDown, program.keyc("Page Down"))
        Assert.Equal(Keys.F12, program.keyc("F12"))
        Assert.Equal("Null", program.keyc("Null"))
        Assert.Null(program.keyc("Space"))
    End Sub

    <Fact>
    Public Sub Namain_GivesTheFileNameOfWindowsAndMonoPaths()
        Assert.Equal("mail.txt", program.namain("C:\app\Hotkey\HK1\mail.txt"))
        Assert.Equal("mail.txt", program.namain("/app/Hotkey/HK1/mail.txt"))
        Assert.Equal("ail", program.namain("mail"))
    End Sub
End Class
