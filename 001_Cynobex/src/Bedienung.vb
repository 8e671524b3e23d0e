''' <summary>
''' Notice shown in waiter mode while no valid waiter key is present. It takes no input: the key
''' arrives through Kasse's reader, and Kasse closes this window.
''' </summary>
Public Class Bedienung
End Class
