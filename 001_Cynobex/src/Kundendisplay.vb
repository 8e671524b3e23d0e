''' <summary>
''' Virtual customer display: Kasse writes quantity (Label1), article (Label2), amount (Label3), the
''' running total (Label6) and the currency (Label4, Label5) into it.
''' </summary>
Public Class Kundendisplay
End Class
