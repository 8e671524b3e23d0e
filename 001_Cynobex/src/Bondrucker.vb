Namespace Bondrucker

    ''' <summary>
    ''' Collects ESC/POS commands and text for a receipt printer. GetCurrentBuffer hands out what was
    ''' written since its last call and starts anew, so one instance serves several print jobs.
    ''' </summary>
    Public Class EscPosPrinter

        Public Enum PrinterCodepage
            Cp1252 = 16 ' ESC t 16: WPC1252
        End Enum

        Public Enum Alignment
            Left = 0
            Center = 1
            Right = 2
        End Enum

        Private Puffer As New IO.MemoryStream
        Private Kodierung As Text.Encoding = Text.Encoding.GetEncoding(1252)

        Private Sub Senden(ParamArray bytes() As Byte)
            Puffer.Write(bytes, 0, bytes.Length)
        End Sub

        Public Sub SetCodepage(cp As PrinterCodepage)
            Senden(27, AscW("t"c), CByte(cp))
        End Sub

        Public Sub SetAlignment(a As Alignment)
            Senden(27, AscW("a"c), CByte(a))
        End Sub

        Public Sub SetEmphasized(einschalten As Boolean)
            Senden(27, AscW("E"c), If(einschalten, 1, 0))
        End Sub

        ''' <summary>GS ! n: width and height are multipliers minus one, 0 (normal) to 7.</summary>
        Public Sub SetFontSize(width As Integer, height As Integer)
            Senden(29, AscW("!"c), CByte(width * 16 + height))
        End Sub

        Public Sub WriteLine()
            Senden(10)
        End Sub

        Public Sub WriteLine(text As String)
            Dim bytes() As Byte = Kodierung.GetBytes(If(text, ""))
            Puffer.Write(bytes, 0, bytes.Length)
            Senden(10)
        End Sub

        ''' <summary>FS p n 0: prints NV logo n in normal size.</summary>
        Public Sub PrintLogo(nr As Integer)
            Senden(28, AscW("p"c), CByte(nr), 0)
        End Sub

        ''' <summary>GS V 1 cuts partially (one point left uncut), GS V 0 cuts fully.</summary>
        Public Sub CutPaper(teilschnitt As Boolean)
            Senden(29, AscW("V"c), If(teilschnitt, 1, 0))
        End Sub

        ''' <summary>
        ''' ESC p m t1 t2: a pulse on drawer pin 2 (False) or pin 5 (True), on and off times in units
        ''' of 2 ms as ESC/POS takes them.
        ''' </summary>
        Public Sub SendDrawerKickoutPulse(b As Boolean, onTime As Integer, offTime As Integer)
            Senden(27, AscW("p"c), If(b, 1, 0), CByte(onTime), CByte(offTime))
        End Sub

        Public Function GetCurrentBuffer() As Byte()
            Dim bytes() As Byte = Puffer.ToArray()
            Puffer.SetLength(0)
            Return bytes
        End Function

    End Class

    ''' <summary>
    ''' Hands raw documents to the printer queue of the given name. The spooler here is CUPS: each
    ''' document goes to "lp -o raw" when its stream is closed.
    ''' </summary>
    Public Class RawPrinter
        Implements IDisposable

        Private ReadOnly Druckername As String

        Public Sub New(printerName As String)
            Druckername = printerName
        End Sub

        Public Function CreateDocument(docName As String) As RawDocumentStream
            Return New RawDocumentStream(Druckername, docName)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        ''' <summary>Collects the bytes of one document and spools them as one raw job on Close.</summary>
        Public Class RawDocumentStream
            Inherits IO.MemoryStream

            Private ReadOnly Druckername, Dokumentname As String
            Private Gesendet As Boolean

            Friend Sub New(printerName As String, docName As String)
                Druckername = printerName
                Dokumentname = docName
            End Sub

            Protected Overrides Sub Dispose(disposing As Boolean)
                If disposing AndAlso Not Gesendet Then
                    Gesendet = True
                    Dim info As New Diagnostics.ProcessStartInfo("lp", String.Format("-d ""{0}"" -o raw -t ""{1}""", Druckername, Dokumentname))
                    info.UseShellExecute = False
                    info.RedirectStandardInput = True
                    info.RedirectStandardOutput = True
                    info.RedirectStandardError = True
                    info.StandardErrorEncoding = Text.Encoding.UTF8
                    Using lp As Diagnostics.Process = Diagnostics.Process.Start(info)
                        Dim bytes() As Byte = ToArray()
                        lp.StandardInput.BaseStream.Write(bytes, 0, bytes.Length)
                        lp.StandardInput.Close()
                        lp.StandardOutput.ReadToEnd()
                        Dim fehler As String = lp.StandardError.ReadToEnd()
                        lp.WaitForExit()
                        If lp.ExitCode <> 0 Then Throw New IO.IOException(fehler.Trim())
                    End Using
                End If
                MyBase.Dispose(disposing)
            End Sub

        End Class

    End Class

End Namespace
