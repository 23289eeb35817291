''' <summary>
''' Options window. It also carries the tray icon Notif and its menu, which star drives.
''' </summary>
Public Class opsi

End Class
