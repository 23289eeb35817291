''' <summary>
''' Password window. star sets pas to the text of the row's PASS file and path to the row's
''' target before it calls Show.
''' </summary>
Public Class pass
    Public pas As String
    Public path As String

End Class
