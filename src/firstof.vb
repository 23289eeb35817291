''' <summary>
''' First-run window, opened by star beside opsi when the Hotkey folder is missing.
''' </summary>
Public Class firstof

End Class
