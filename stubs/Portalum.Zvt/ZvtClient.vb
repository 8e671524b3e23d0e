' Stand-in for the Portalum.Zvt library (ZVT client for card terminals): the ECR side of the ZVT
' protocol over TCP. Commands: registration 06 00, authorisation 06 01, reversal 06 30, log-off
' 06 02. The terminal acknowledges each with 80 00 00 (84 xx: refused, 84 83: not supported), then
' sends intermediate status 04 FF and status information 04 0F, and ends with completion 06 0F or
' abort 06 1E; the client acknowledges each of these with 80 00 00.
Imports System.Text
Imports Portalum.Zvt.Models

Public Class ZvtClient
    Implements IDisposable

    Private Const AckTimeoutMs As Integer = 5000
    ''' <summary>Longest wait for the next message while the terminal works (card, PIN, host).</summary>
    Private Const ResponseTimeoutMs As Integer = 90000

    Private Shared ReadOnly Ack As Byte() = {&H80, &H0, &H0}

    ''' <summary>Lengths of the BMP fields of a status information: -2 LLVAR, -3 LLLVAR.</summary>
    Private Shared ReadOnly BmpLengths As New Dictionary(Of Byte, Integer) From {
        {&H4, 6}, {&HB, 3}, {&HC, 3}, {&HD, 2}, {&HE, 2}, {&H17, 2}, {&H19, 1}, {&H22, -2}, {&H27, 1},
        {&H29, 4}, {&H3C, -3}, {&H49, 2}, {&H87, 2}, {&H88, 3}, {&H8A, 1}, {&H8B, -2}}

    Private ReadOnly _connection As TcpNetworkDeviceCommunication
    Private ReadOnly _config As ZvtClientConfig

    Public Event IntermediateStatusInformationReceived As Action(Of String)
    Public Event StatusInformationReceived As Action(Of StatusInformation)

    ''' <param name="logger">Not used by this stand-in, nor are the last two arguments.</param>
    Public Sub New(deviceCommunication As TcpNetworkDeviceCommunication, logger As Object, clientConfig As ZvtClientConfig, receiptHandler As Object, statusHandler As Object)
        _connection = deviceCommunication
        _config = clientConfig
    End Sub

    Public Function RegistrationAsync(registrationConfig As RegistrationConfig) As Task(Of CommandResponse)
        Dim data As New List(Of Byte)(ToBcd(_config.Password, 3))
        data.Add(ConfigByte(registrationConfig))
        data.AddRange(New Byte() {&H9, &H78}) ' currency code 978 (EUR)
        If registrationConfig.ActivateTlvSupport Then data.AddRange(New Byte() {&H6, &H0})
        Return SendCommandAsync(&H0, data.ToArray(), True, CancellationToken.None)
    End Function

    Public Function PaymentAsync(amount As Decimal, cancellationToken As CancellationToken) As Task(Of CommandResponse)
        Dim data As New List(Of Byte) From {&H4}
        data.AddRange(ToBcd(CLng(Decimal.Round(amount * 100)), 6))
        Return SendCommandAsync(&H1, data.ToArray(), True, cancellationToken)
    End Function

    Public Function ReversalAsync(receiptNumber As Integer, cancellationToken As CancellationToken) As Task(Of CommandResponse)
        Dim data As New List(Of Byte)(ToBcd(_config.Password, 3))
        data.Add(&H87)
        data.AddRange(ToBcd(receiptNumber, 2))
        Return SendCommandAsync(&H30, data.ToArray(), True, cancellationToken)
    End Function

    Public Function LogOffAsync() As Task(Of CommandResponse)
        Return SendCommandAsync(&H2, New Byte() {}, False, CancellationToken.None)
    End Function

    Private Async Function SendCommandAsync(instruction As Byte, data As Byte(), waitForCompletion As Boolean, cancellationToken As CancellationToken) As Task(Of CommandResponse)
        Dim header As New List(Of Byte) From {&H6, instruction}
        If data.Length < &HFF Then
            header.Add(CByte(data.Length))
        Else
            header.AddRange(New Byte() {&HFF, CByte(data.Length And &HFF), CByte(data.Length \ 256)})
        End If
        Await _connection.SendAsync(header.Concat(data).ToArray()).ConfigureAwait(False)

        Dim answer = Await _connection.ReceiveAsync(AckTimeoutMs, cancellationToken).ConfigureAwait(False)
        If answer Is Nothing Then Return Response(CommandResponseState.Timeout, "Keine Quittung vom Terminal.")
        If answer(0) = &H84 AndAlso answer(1) = &H83 Then Return Response(CommandResponseState.NotSupported, "Befehl vom Terminal nicht unterstützt.")
        If answer(0) <> &H80 Then Return Response(CommandResponseState.Error, "Terminal meldet Fehler " & answer(1).ToString("X2") & ".")
        If Not waitForCompletion Then Return Response(CommandResponseState.Successful, Nothing)

        Do
            Dim apdu = Await _connection.ReceiveAsync(ResponseTimeoutMs, cancellationToken).ConfigureAwait(False)
            If apdu Is Nothing Then Return Response(CommandResponseState.Timeout, "Keine Antwort vom Terminal.")
            Await _connection.SendAsync(Ack).ConfigureAwait(False)
            Select Case CInt(apdu(0)) * 256 + apdu(1)
                Case &H4FF
                    If apdu.Length > 2 Then RaiseEvent IntermediateStatusInformationReceived(IntermediateStatusText(apdu(2)))
                Case &H40F
                    RaiseEvent StatusInformationReceived(ParseStatusInformation(apdu))
                Case &H60F
                    Return Response(CommandResponseState.Successful, Nothing)
                Case &H61E
                    Return Response(CommandResponseState.Abort, ResultText(If(apdu.Length > 2, apdu(2), CByte(&HFF))))
            End Select
        Loop
    End Function

    Private Shared Function Response(state As CommandResponseState, errorMessage As String) As CommandResponse
        Return New CommandResponse With {.State = state, .ErrorMessage = errorMessage}
    End Function

    Private Function ParseStatusInformation(apdu As Byte()) As StatusInformation
        Dim info As New StatusInformation
        Dim i = 2
        ' Parsing stops at the first BMP that is not in BmpLengths, for example the TLV container
        ' 06, so any fields after it are not read; Portalum.Zvt parses many more BMPs and TLV
        ' data.
        While i < apdu.Length AndAlso BmpLengths.ContainsKey(apdu(i))
            Dim bmp = apdu(i)
            Dim length = BmpLengths(bmp)
            i += 1
            If length < 0 Then
                ' LLVAR/LLLVAR: the length as digits F0-F9 in front of the value.
                Dim digits = -length
                length = 0
                For d = 0 To digits - 1
                    length = length * 10 + (apdu(i + d) And &HF)
                Next
                i += digits
            End If
            Select Case bmp
                Case &H27
                    info.ErrorCode = apdu(i)
                Case &H87
                    info.ReceiptNumber = CInt(FromBcd(apdu, i, 2))
                Case &H3C
                    info.ErrorMessage = TextEncoding().GetString(apdu, i, length)
            End Select
            i += length
        End While
        If String.IsNullOrEmpty(info.ErrorMessage) AndAlso info.ErrorCode <> 0 Then info.ErrorMessage = ResultText(CByte(info.ErrorCode))
        Return info
    End Function

    Private Function TextEncoding() As Encoding
        Select Case _config.Encoding
            Case ZvtEncoding.CodePage437
                Return Encoding.GetEncoding(437)
        End Select
        Return Encoding.ASCII
    End Function

    ''' <summary>Bit 1/2: the till prints payment/administration receipts; bit 3: intermediate
    ''' status wanted; bit 4/5: only the till starts payments/administration; bit 7: the till
    ''' prints.</summary>
    Private Shared Function ConfigByte(c As RegistrationConfig) As Byte
        Dim b = 0
        If Not c.ReceiptPrintoutForPaymentFunctionsViaPaymentTerminal Then b = b Or &H2
        If Not c.ReceiptPrintoutForAdministrationFunctionsViaPaymentTerminal Then b = b Or &H4
        If c.SendIntermediateStatusInformation Then b = b Or &H8
        If Not c.AllowStartPaymentViaPaymentTerminal Then b = b Or &H10
        If Not c.AllowAdministrationViaPaymentTerminal Then b = b Or &H20
        If Not c.ReceiptPrintoutGeneratedViaPaymentTerminal Then b = b Or &H80
        Return CByte(b)
    End Function

    Private Shared Function IntermediateStatusText(code As Byte) As String
        Select Case code
            Case &HA : Return "Bitte Karte einstecken"
            Case &HB : Return "Bitte Karte entnehmen"
            Case &HE, &H17 : Return "Bitte warten ..."
        End Select
        Return "Terminal-Status " & code.ToString("X2")
    End Function

    Private Shared Function ResultText(code As Byte) As String
        Select Case code
            Case &H5 : Return "Zahlung abgelehnt"
            Case &H64 : Return "Karte nicht lesbar"
            Case &H6C : Return "Abbruch am Terminal"
            Case &HB5 : Return "Storno nicht möglich"
            Case &HFF : Return "Systemfehler"
        End Select
        Return "Fehlercode " & code.ToString("X2")
    End Function

    Private Shared Function ToBcd(value As Long, length As Integer) As Byte()
        Dim result(length - 1) As Byte
        For i = length - 1 To 0 Step -1
            result(i) = CByte((((value \ 10) Mod 10) * 16) + (value Mod 10))
            value \= 100
        Next
        Return result
    End Function

    Private Shared Function FromBcd(data As Byte(), offset As Integer, length As Integer) As Long
        Dim value As Long = 0
        For i = offset To offset + length - 1
            value = value * 100 + (data(i) \ 16) * 10 + (data(i) And &HF)
        Next
        Return value
    End Function

    ''' <summary>The connection belongs to the caller, so there is nothing to release.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class
