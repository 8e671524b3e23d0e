' TEMPORARY placeholders, each deleted when its real class is written.
Public Class Testzeit
    Public Shared Function Registrierung_lesen(pfad As String, name As String) As String
        Return "0"
    End Function
    Public Shared Function Verschlüsseln(text As String, schluessel As String) As String
        Return text
    End Function
    Public Shared Function Entschlüsseln(text As String, schluessel As String) As String
        Return text
    End Function
End Class
Public Class Kundendisplay
    Inherits Form
    Friend Label1, Label2, Label3, Label4, Label5, Label6 As New Label
End Class
Public Class Bedienung
    Inherits Form
End Class
Public Class Registrierung
    Inherits Form
End Class
Public Class SQLAnzeige
    Inherits Form
End Class
Namespace Bondrucker
    Public Class EscPosPrinter
        Public Enum PrinterCodepage
            Cp1252
        End Enum
        Public Enum Alignment
            Left
            Center
            Right
        End Enum
        Public Sub SetCodepage(cp As PrinterCodepage)
        End Sub
        Public Sub SetAlignment(a As Alignment)
        End Sub
        Public Sub SetEmphasized(b As Boolean)
        End Sub
        Public Sub SetFontSize(w As Integer, h As Integer)
        End Sub
        Public Sub WriteLine(Optional text As String = "")
        End Sub
        Public Sub PrintLogo(nr As Integer)
        End Sub
        Public Sub CutPaper(b As Boolean)
        End Sub
        Public Sub SendDrawerKickoutPulse(b As Boolean, onTime As Integer, offTime As Integer)
        End Sub
        Public Function GetCurrentBuffer() As Byte()
            Return New Byte() {}
        End Function
    End Class
    Public Class RawPrinter
        Implements IDisposable
        Public Sub New(name As String)
        End Sub
        Public Function CreateDocument(name As String) As RawDocumentStream
            Return New RawDocumentStream
        End Function
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
        Public Class RawDocumentStream
            Inherits IO.MemoryStream
        End Class
    End Class
End Namespace
