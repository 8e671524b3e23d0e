' Stand-in for the Portalum.Zvt library (ZVT client for card terminals): the TCP connection to the
' terminal, which sends and receives whole ZVT APDUs for ZvtClient.
Imports System.IO
Imports System.Net.Sockets

Public Class TcpNetworkDeviceCommunication
    Implements IDisposable

    Private Const ConnectTimeoutMs As Integer = 5000

    Private ReadOnly _ipAddress As String
    Private ReadOnly _port As Integer
    Private ReadOnly _enableKeepAlive As Boolean
    Private _client As TcpClient

    ''' <param name="logger">Not used by this stand-in.</param>
    Public Sub New(ipAddress As String, port As Integer, enableKeepAlive As Boolean, logger As Object)
        _ipAddress = ipAddress
        _port = port
        _enableKeepAlive = enableKeepAlive
    End Sub

    Public ReadOnly Property IsConnected As Boolean
        Get
            Return _client IsNot Nothing AndAlso _client.Connected
        End Get
    End Property

    ''' <summary>A refused or timed-out connection returns False and leaves IsConnected False.</summary>
    Public Async Function ConnectAsync() As Task(Of Boolean)
        _client = New TcpClient()
        _client.Client.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.KeepAlive, _enableKeepAlive)
        Dim connectTask = _client.ConnectAsync(_ipAddress, _port)
        If Await Task.WhenAny(connectTask, Task.Delay(ConnectTimeoutMs)).ConfigureAwait(False) IsNot connectTask OrElse connectTask.Exception IsNot Nothing Then
            _client.Close()
            _client = Nothing
            Return False
        End If
        Return True
    End Function

    Public Function DisconnectAsync() As Task(Of Boolean)
        If _client IsNot Nothing Then
            _client.Close()
            _client = Nothing
        End If
        Return Task.FromResult(True)
    End Function

    Friend Function SendAsync(apdu As Byte()) As Task
        Return _client.GetStream().WriteAsync(apdu, 0, apdu.Length)
    End Function

    ''' <summary>
    ''' Receives one APDU and returns class, instruction and data (the length field left out), or
    ''' Nothing when none arrives within timeoutMs.
    ''' </summary>
    Friend Async Function ReceiveAsync(timeoutMs As Integer, cancellationToken As CancellationToken) As Task(Of Byte())
        Dim readTask = ReadApduAsync(_client.GetStream())
        If Await Task.WhenAny(readTask, Task.Delay(timeoutMs, cancellationToken)).ConfigureAwait(False) IsNot readTask Then
            Return Nothing
        End If
        Return Await readTask.ConfigureAwait(False)
    End Function

    Private Shared Async Function ReadApduAsync(stream As NetworkStream) As Task(Of Byte())
        Dim header = Await ReadExactAsync(stream, 3).ConfigureAwait(False)
        Dim length As Integer = header(2)
        ' Length FF: the real length follows in two bytes, low byte first.
        If length = &HFF Then
            Dim extended = Await ReadExactAsync(stream, 2).ConfigureAwait(False)
            length = extended(0) + 256 * extended(1)
        End If
        Dim apdu(length + 1) As Byte
        apdu(0) = header(0)
        apdu(1) = header(1)
        Dim data = Await ReadExactAsync(stream, length).ConfigureAwait(False)
        Array.Copy(data, 0, apdu, 2, length)
        Return apdu
    End Function

    Private Shared Async Function ReadExactAsync(stream As NetworkStream, count As Integer) As Task(Of Byte())
        Dim buffer(count - 1) As Byte
        Dim offset = 0
        While offset < count
            Dim read = Await stream.ReadAsync(buffer, offset, count - offset).ConfigureAwait(False)
            If read = 0 Then Throw New IOException("Verbindung vom Terminal getrennt.")
            offset += read
        End While
        Return buffer
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        DisconnectAsync()
    End Sub
End Class
