Imports System.Globalization
Imports Portalum.Zvt
Imports Portalum.Zvt.Models

Friend Class ZvtPaymentForm

    Private Enum RunMode
        Payment
        Storno
    End Enum

    Private betrag As Decimal
    ''' <summary>
    ''' Exit code passed to Environment.Exit on closing: 0 is success, 2 abort, 3 timeout, and 4 any
    ''' other error or an exception. 9 means a bad command line or an unfinished operation, and each
    ''' attempt starts again at 9.
    ''' </summary>
    Private _exitCode As Integer = 9
    Private _mode As RunMode = RunMode.Payment
    ''' <summary>
    ''' Receipt number to reverse, taken from the command line (accepted only in 1 to 9999) or from
    ''' the last saved payment.
    ''' </summary>
    Private _stornoBelegNr As Integer
    ''' <summary>
    ''' Set by OnStatusInformationReceived during the current operation; zero means no receipt
    ''' number was seen, and ExecuteZvtAsync clears it before each attempt so a retry never saves an
    ''' old number.
    ''' </summary>
    Private _capturedReceiptNumber As Integer

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Starts at index 1 because index 0 of Environment.GetCommandLineArgs is the program path. A
    ''' "--storno" anywhere switches to reversal and ends the scan; otherwise args(1) must be the
    ''' amount. For example, "--storno 42" gives receipt 42, "--storno" alone uses
    ''' LastReceiptNumber, and "--storno 0" or "--storno abc" shows a message and returns False.
    ''' </summary>
    Private Function TryParseCommandLine(args As String()) As Boolean
        For i = 1 To args.Length - 1
            If String.Equals(args(i), "--storno", StringComparison.OrdinalIgnoreCase) Then
                _mode = RunMode.Storno
                ' A following token starting with "-" counts as another option, not a number, so
                ' the saved receipt number is used instead.
                If i + 1 < args.Length AndAlso Not args(i + 1).StartsWith("-", StringComparison.Ordinal) Then
                    If Not Integer.TryParse(args(i + 1), _stornoBelegNr) OrElse _stornoBelegNr < 1 OrElse _stornoBelegNr > 9999 Then
                        MessageBox.Show("Belegnummer ungueltig (1-9999)." & vbCrLf & "Beispiel: ZvtPay.exe --storno 42")
                        Return False
                    End If
                    Return True
                Else
                    Dim settings = My.MySettings.Default
                    ' Zero or less means no successful payment has saved a number yet.
                    If settings.LastReceiptNumber <= 0 Then
                        MessageBox.Show("Keine gespeicherte Belegnummer der letzten Zahlung." & vbCrLf & "Beispiel: ZvtPay.exe --storno 42" & vbCrLf & "Oder zuerst eine Zahlung durchfuehren.")
                        Return False
                    End If
                    _stornoBelegNr = settings.LastReceiptNumber
                    Return True
                End If
            End If
        Next

        ' Reached only when no "--storno" was found.
        If args.Length < 2 Then
            MessageBox.Show("Bitte Parameter uebergeben:" & vbCrLf & "Zahlung:  ZvtPay.exe 12,50" & vbCrLf & "Settings: ZvtPay.exe --settings")
            Return False
        End If

        If Not TryParseBetrag(args(1), betrag) Then
            MessageBox.Show("Betrag ungueltig.")
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Ends the whole process with the current exit code on every close, including after a failed
    ''' parse or the close button, so a calling program always receives one of the codes above.
    ''' </summary>
    Private Sub ZvtPaymentForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Environment.Exit(_exitCode)
    End Sub

    Private Sub btnEinstellungen_Click(sender As Object, e As EventArgs) Handles btnEinstellungen.Click
        ShowEinstellungen()
    End Sub

    Private Sub btnSchliessen_Click(sender As Object, e As EventArgs) Handles btnSchliessen.Click
        Close()
    End Sub

    Private Sub ShowEinstellungen()
        Using formEinstellungen As New EinstellungenForm()
            formEinstellungen.ShowDialog(Me)
        End Using
    End Sub

    Private Shared Function TryParseBetrag(text As String, ByRef value As Decimal) As Boolean
        ' German format is tried first, so "12,50" gives 12.50, and the invariant fallback accepts
        ' "12.50". The German try takes no group separators, so the dot is never read as one.
        If Decimal.TryParse(text, NumberStyles.Number And Not NumberStyles.AllowThousands, CultureInfo.GetCultureInfo("de-DE"), value) Then
            Return True
        End If

        ' The invariant try allows group separators, so "1,250.00" fails the German try on its dot
        ' and comes out here as 1250.00.
        Return Decimal.TryParse(text, NumberStyles.Number, CultureInfo.InvariantCulture, value)
    End Function

    ''' <summary>
    ''' When bonAmTerminal is True all three receipt printout flags are False, otherwise all True.
    ''' The remaining flags are the same in both branches: no TLV, intermediate status on, and no
    ''' payment or administration started from the terminal.
    ''' </summary>
    Private Shared Function CreateRegistrationConfig(bonAmTerminal As Boolean) As RegistrationConfig
        If bonAmTerminal Then
            Return New RegistrationConfig() With {
                .ActivateTlvSupport = False,
                .SendIntermediateStatusInformation = True,
                .AllowStartPaymentViaPaymentTerminal = False,
                .AllowAdministrationViaPaymentTerminal = False,
                .ReceiptPrintoutForPaymentFunctionsViaPaymentTerminal = False,
                .ReceiptPrintoutForAdministrationFunctionsViaPaymentTerminal = False,
                .ReceiptPrintoutGeneratedViaPaymentTerminal = False
            }
        End If

        Return New RegistrationConfig() With {
            .ActivateTlvSupport = False,
            .SendIntermediateStatusInformation = True,
            .AllowStartPaymentViaPaymentTerminal = False,
            .AllowAdministrationViaPaymentTerminal = False,
            .ReceiptPrintoutForPaymentFunctionsViaPaymentTerminal = True,
            .ReceiptPrintoutForAdministrationFunctionsViaPaymentTerminal = True,
            .ReceiptPrintoutGeneratedViaPaymentTerminal = True
        }
    End Function

    ''' <summary>
    ''' Success and abort texts are worded for payment or reversal; the formatted response is
    ''' appended to lblResponse, so text already there is kept.
    ''' </summary>
    Private Sub ApplyResultToUi(cr As CommandResponse, isPayment As Boolean)
        Select Case cr.State
            Case CommandResponseState.Successful
                lblStatus.Text = If(isPayment, "Zahlung erfolgreich", "Storno erfolgreich")
            Case CommandResponseState.Abort
                lblStatus.Text = If(isPayment, "Zahlung abgelehnt", "Storno abgelehnt")
            Case CommandResponseState.Timeout
                lblStatus.Text = "Zeitueberschreitung"
            Case CommandResponseState.NotSupported
                lblStatus.Text = "Vom Terminal nicht unterstuetzt"
            Case CommandResponseState.Error
                lblStatus.Text = "Fehler bei der Kommunikation"
            Case Else
                lblStatus.Text = "Status: " & cr.State.ToString()
        End Select

        Dim responseText = FormatCommandResponse(cr)
        If String.IsNullOrEmpty(lblResponse.Text) Then
            lblResponse.Text = responseText
        Else
            lblResponse.Text = lblResponse.Text & vbCrLf & responseText
        End If
    End Sub

    ''' <summary>
    ''' Joins the response's ToString with its error message on a new line; a null response gives an
    ''' empty string.
    ''' </summary>
    Private Shared Function FormatCommandResponse(cr As CommandResponse) As String
        If cr Is Nothing Then Return ""
        Dim txt = cr.ToString()
        If Not String.IsNullOrEmpty(cr.ErrorMessage) Then
            txt = txt & vbCrLf & cr.ErrorMessage
        End If
        Return txt
    End Function

    ''' <summary>
    ''' Runs the action directly on the UI thread, or posts it there with BeginInvoke when called
    ''' from another thread, as the client's status events may be.
    ''' </summary>
    Private Sub BeginInvokeIfNeeded(action As Action)
        If action Is Nothing Then Return
        If InvokeRequired Then
            BeginInvoke(action)
        Else
            action()
        End If
    End Sub

    ''' <summary>
    ''' Example: Timeout gives 3, while NotSupported, Error or a null response all give 4.
    ''' </summary>
    Private Shared Function MapCommandResponseToExitCode(cr As CommandResponse) As Integer
        If cr Is Nothing Then Return 4
        Select Case cr.State
            Case CommandResponseState.Successful
                Return 0
            Case CommandResponseState.Abort
                Return 2
            Case CommandResponseState.Timeout
                Return 3
            Case Else
                Return 4
        End Select
    End Function

#Region "Lifecycle"

    ''' <summary>
    ''' Async Sub lets the terminal operation start right after loading without blocking the UI
    ''' thread; a parse failure closes the form at once, which through FormClosing exits with code
    ''' 9.
    ''' </summary>
    Private Async Sub ZvtPaymentForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Not TryParseCommandLine(Environment.GetCommandLineArgs()) Then
            _exitCode = 9
            Close()
            Return
        End If

        If _mode = RunMode.Storno Then
            Me.Text = "ZVT-Storno (Ingenico Move 5000)"
            lblBetrag.Text = "Storno - Beleg-Nr. " & _stornoBelegNr.ToString()
            Await StartStornoAsync()
        Else
            lblBetrag.Text = betrag.ToString("C2", CultureInfo.GetCultureInfo("de-DE"))
            Await StartPaymentAsync()
        End If
    End Sub

#End Region

#Region "Wiederholen"

    ''' <summary>
    ''' Repeats the same operation with the same amount or receipt number; ExecuteZvtAsync first
    ''' resets the exit code, the response text and the captured receipt.
    ''' </summary>
    Private Async Sub btnRetry_Click(sender As Object, e As EventArgs) Handles btnRetry.Click
        If _mode = RunMode.Storno Then
            Await StartStornoAsync()
        Else
            Await StartPaymentAsync()
        End If
    End Sub

#End Region

#Region "Zahlung + Storno"

    ''' <summary>
    ''' Payment passes True for saveReceiptOnSuccess so its receipt can be reversed later; reversal
    ''' passes False so it never overwrites the saved payment number.
    ''' </summary>
    Private Async Function StartPaymentAsync() As Task
        Await ExecuteZvtAsync("Zahlung wird gestartet - bitte Terminal bedienen.", AddressOf RunPaymentOperation, True, True)
    End Function

    Private Async Function StartStornoAsync() As Task
        Await ExecuteZvtAsync("Storno Beleg-Nr. " & _stornoBelegNr.ToString() & " - bitte Terminal bedienen.", AddressOf RunStornoOperation, False, False)
    End Function

    ''' <summary>
    ''' ConfigureAwait(False) applies only inside this wrapper; the await on operation(zvt) in
    ''' ExecuteZvtAsync has none, so the label writes after it resume on the UI thread.
    ''' </summary>
    Private Async Function RunPaymentOperation(zvt As ZvtClient) As Task(Of CommandResponse)
        Return Await zvt.PaymentAsync(betrag, Nothing).ConfigureAwait(False)
    End Function

    Private Async Function RunStornoOperation(zvt As ZvtClient) As Task(Of CommandResponse)
        Return Await zvt.ReversalAsync(_stornoBelegNr, Nothing).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Order: check IP, connect, build the client, register with the receipt configuration, run
    ''' operation, map the result to _exitCode and show it. Every early return leaves the form open
    ''' with the error shown, so the user can retry or close. Only success saves the receipt, logs
    ''' off and closes the form.
    ''' </summary>
    Private Async Function ExecuteZvtAsync(operationStatusText As String, operation As Func(Of ZvtClient, Task(Of CommandResponse)), isPayment As Boolean, saveReceiptOnSuccess As Boolean) As Task
        _exitCode = 9
        lblResponse.Text = ""
        _capturedReceiptNumber = 0

        Dim settings = My.MySettings.Default

        If String.IsNullOrWhiteSpace(settings.IP) Then
            _exitCode = 4
            lblStatus.Text = "IP-Adresse fehlt (My.Settings.IP)."
            Return
        End If

        lblStatus.Text = "Verbindung zu " & settings.IP & ":" & settings.Port.ToString() & " ..."

        ' The Finally disconnect runs before Using disposes the connection, on every exit path
        ' including early returns and exceptions.
        Using zvtConnection As New TcpNetworkDeviceCommunication(settings.IP, settings.Port, False, Nothing)
            Try
                Await zvtConnection.ConnectAsync()
                If Not zvtConnection.IsConnected Then
                    _exitCode = 4
                    lblStatus.Text = "Keine Verbindung zum Terminal."
                    lblResponse.Text = "TCP-Verbindung fehlgeschlagen."
                    Return
                End If

                Dim cfg As New ZvtClientConfig With {
                    .Password = settings.ZvtPassword,
                    .Language = Language.German,
                    .Encoding = ZvtEncoding.CodePage437
                }

                Using zvt As New ZvtClient(zvtConnection,
                                           Nothing,
                                           cfg,
                                           Nothing,
                                           Nothing)
                    ' Both handlers are attached before registration, so messages during
                    ' registration and the operation are shown and the receipt number is caught.
                    AddHandler zvt.IntermediateStatusInformationReceived, AddressOf OnIntermediateStatusInformationReceived
                    AddHandler zvt.StatusInformationReceived, AddressOf OnStatusInformationReceived

                    lblStatus.Text = "Registrierung am Terminal ..."
                    Dim registrationResponse = Await zvt.RegistrationAsync(CreateRegistrationConfig(settings.BonAmTerminal))

                    ' A failed registration skips the operation; its state still maps to an exit
                    ' code, for example Timeout gives 3.
                    If registrationResponse.State <> CommandResponseState.Successful Then
                        _exitCode = MapCommandResponseToExitCode(registrationResponse)
                        lblStatus.Text = "Registrierung fehlgeschlagen"
                        lblResponse.Text = FormatCommandResponse(registrationResponse)
                        Return
                    End If

                    lblStatus.Text = operationStatusText
                    Dim response = Await operation(zvt)
                    _exitCode = MapCommandResponseToExitCode(response)

                    ApplyResultToUi(response, isPayment)

                    If response.State = CommandResponseState.Successful Then
                        ' Zero means no status arrived with error code 0 and a receipt number, so
                        ' nothing is saved and a later bare "--storno" keeps the older number.
                        If saveReceiptOnSuccess AndAlso _capturedReceiptNumber > 0 Then
                            settings.LastReceiptNumber = _capturedReceiptNumber
                            settings.Save()
                            lblResponse.Text = lblResponse.Text & vbCrLf & "Beleg-Nr. gespeichert: " & _capturedReceiptNumber.ToString()
                        End If

                        Await zvt.LogOffAsync()
                        ' The two-second wait keeps the success message visible before the form
                        ' closes and the process exits with code 0.
                        Await Task.Delay(2000)
                        BeginInvokeIfNeeded(AddressOf Me.Close)
                    End If
                End Using
            Catch ex As Exception
                ' Any exception from connecting, registering or the operation ends with exit code
                ' 4 and the full exception text shown.
                _exitCode = 4
                lblStatus.Text = "Ausnahme"
                lblResponse.Text = ex.ToString()
            Finally
                Try
                    ' Errors while disconnecting are swallowed so they cannot replace the result
                    ' or exception already shown.
                    zvtConnection.DisconnectAsync().ConfigureAwait(False).GetAwaiter().GetResult()
                Catch
                End Try
            End Try
        End Using
    End Function

#End Region

#Region "ZVT-Events"

    Private Sub OnIntermediateStatusInformationReceived(msg As String)
        BeginInvokeIfNeeded(Sub() lblStatus.Text = msg)
    End Sub

    ''' <summary>
    ''' Keeps a receipt number only from a status without error. It shows the terminal's error
    ''' message or, when that is empty, the numeric error code. Example: ErrorCode 0 with
    ''' ReceiptNumber 17 sets the captured number to 17 and shows nothing unless ErrorMessage has
    ''' text.
    ''' </summary>
    Private Sub OnStatusInformationReceived(si As StatusInformation)
        If si Is Nothing Then Return
        If si.ErrorCode = 0 AndAlso si.ReceiptNumber > 0 Then
            _capturedReceiptNumber = si.ReceiptNumber
        End If
        Dim msg = si.ErrorMessage
        If String.IsNullOrEmpty(msg) AndAlso si.ErrorCode <> 0 Then
            msg = "Status ErrorCode=" & si.ErrorCode.ToString()
        End If
        If Not String.IsNullOrEmpty(msg) Then
            BeginInvokeIfNeeded(Sub() lblStatus.Text = msg)
        End If
    End Sub

#End Region

End Class
