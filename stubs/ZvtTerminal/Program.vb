' Stand-in for a ZVT card terminal (a device). It listens on 127.0.0.1 at the given port and answers
' a till as a terminal does: registration 06 00, authorisation 06 01, reversal 06 30 and log-off
' 06 02 are acknowledged with 80 00 00; authorisation and reversal then send intermediate status
' 04 FF, status information 04 0F (result code, amount, receipt number) and completion 06 0F, or
' abort 06 1E with the result code. Receipt numbers count up from 1. With --decline every
' authorisation is declined (result code 05). Each command is logged as one line on stdout once
' its exchange is over.
' Usage: mono ZvtTerminal.exe <port> [--decline]
Imports System.IO
Imports System.Net
Imports System.Net.Sockets

Module Program
    Private _receiptNumber As Integer
    ''' <summary>Amounts in cents of the payments not yet reversed, by receipt number.</summary>
    Private ReadOnly _payments As New Dictionary(Of Integer, Long)

    Sub Main(args As String())
        Dim port = Integer.Parse(args(0))
        Dim decline = args.Contains("--decline")
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("Terminal bereit auf 127.0.0.1:" & port)
        Do
            Using client = listener.AcceptTcpClient(), stream = client.GetStream()
                Try
                    Serve(stream, decline)
                Catch ex As IOException
                    Console.WriteLine("Verbindung abgebrochen")
                End Try
            End Using
        Loop
    End Sub

    Private Sub Serve(stream As Stream, decline As Boolean)
        Do
            Dim apdu = Receive(stream)
            If apdu Is Nothing Then Return
            Select Case CInt(apdu(0)) * 256 + apdu(1)
                Case &H600
                    Send(stream, &H80, &H0)
                    SendAndWait(stream, &H6, &HF)
                    Console.WriteLine("Registrierung Passwort " & FromBcd(apdu, 2, 3) & " Config " & apdu(5).ToString("X2"))
                Case &H601
                    Send(stream, &H80, &H0)
                    Dim cents = FromBcd(apdu, 3, 6)
                    SendAndWait(stream, &H4, &HFF, &HA)
                    If decline Then
                        Abort(stream, &H5)
                        Console.WriteLine("Zahlung " & Euro(cents) & " abgelehnt")
                    Else
                        _receiptNumber += 1
                        _payments(_receiptNumber) = cents
                        Complete(stream, cents)
                        Console.WriteLine("Zahlung " & Euro(cents) & " Beleg " & _receiptNumber)
                    End If
                Case &H630
                    Send(stream, &H80, &H0)
                    Dim beleg = CInt(FromBcd(apdu, 6, 2))
                    SendAndWait(stream, &H4, &HFF, &HA)
                    If _payments.ContainsKey(beleg) Then
                        Dim cents = _payments(beleg)
                        _payments.Remove(beleg)
                        _receiptNumber += 1
                        Complete(stream, cents)
                        Console.WriteLine("Storno Beleg " & beleg & " " & Euro(cents) & " Beleg " & _receiptNumber)
                    Else
                        Abort(stream, &HB5)
                        Console.WriteLine("Storno Beleg " & beleg & " abgelehnt")
                    End If
                Case &H602
                    Send(stream, &H80, &H0)
                    Console.WriteLine("Abmeldung")
                Case Else
                    Send(stream, &H84, &H83)
            End Select
        Loop
    End Sub

    Private Sub Complete(stream As Stream, cents As Long)
        Dim info As New List(Of Byte) From {&H27, &H0, &H4}
        info.AddRange(ToBcd(cents, 6))
        info.Add(&H87)
        info.AddRange(ToBcd(_receiptNumber, 2))
        SendAndWait(stream, &H4, &HF, info.ToArray())
        SendAndWait(stream, &H6, &HF)
    End Sub

    Private Sub Abort(stream As Stream, resultCode As Byte)
        SendAndWait(stream, &H4, &HF, &H27, resultCode)
        SendAndWait(stream, &H6, &H1E, resultCode)
    End Sub

    Private Sub Send(stream As Stream, cls As Byte, instruction As Byte, ParamArray data As Byte())
        Dim apdu = New Byte() {cls, instruction, CByte(data.Length)}.Concat(data).ToArray()
        stream.Write(apdu, 0, apdu.Length)
    End Sub

    ''' <summary>Sends an APDU and waits for the till's acknowledgement.</summary>
    Private Sub SendAndWait(stream As Stream, cls As Byte, instruction As Byte, ParamArray data As Byte())
        Send(stream, cls, instruction, data)
        If Receive(stream) Is Nothing Then Throw New IOException("Keine Quittung")
    End Sub

    ''' <summary>Class, instruction and data of the next APDU; Nothing when the till has closed.</summary>
    Private Function Receive(stream As Stream) As Byte()
        Dim header = ReadExact(stream, 3)
        If header Is Nothing Then Return Nothing
        Dim length As Integer = header(2)
        If length = &HFF Then
            Dim extended = ReadExact(stream, 2)
            length = extended(0) + 256 * extended(1)
        End If
        Return header.Take(2).Concat(ReadExact(stream, length)).ToArray()
    End Function

    Private Function ReadExact(stream As Stream, count As Integer) As Byte()
        Dim buffer(count - 1) As Byte
        Dim offset = 0
        While offset < count
            Dim read = stream.Read(buffer, offset, count - offset)
            If read = 0 Then Return Nothing
            offset += read
        End While
        Return buffer
    End Function

    Private Function ToBcd(value As Long, length As Integer) As Byte()
        Dim result(length - 1) As Byte
        For i = length - 1 To 0 Step -1
            result(i) = CByte((((value \ 10) Mod 10) * 16) + (value Mod 10))
            value \= 100
        Next
        Return result
    End Function

    Private Function FromBcd(data As Byte(), offset As Integer, length As Integer) As Long
        Dim value As Long = 0
        For i = offset To offset + length - 1
            value = value * 100 + (data(i) \ 16) * 10 + (data(i) And &HF)
        Next
        Return value
    End Function

    Private Function Euro(cents As Long) As String
        Return (cents \ 100) & "," & (cents Mod 100).ToString("00")
    End Function
End Module
