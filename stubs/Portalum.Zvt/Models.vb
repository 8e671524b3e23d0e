' Stand-in for the Portalum.Zvt library (ZVT client for card terminals): the result and status
' types that ZvtPay reads, in namespace Portalum.Zvt.Models.
Namespace Models

    Public Enum CommandResponseState
        Successful
        Abort
        Timeout
        NotSupported
        [Error]
    End Enum

    Public Class CommandResponse
        Public Property State As CommandResponseState
        Public Property ErrorMessage As String

        Public Overrides Function ToString() As String
            Return "State: " & State.ToString()
        End Function
    End Class

    ''' <summary>Contents of a status information (04 0F) sent by the terminal.</summary>
    Public Class StatusInformation
        Public Property ErrorCode As Integer
        Public Property ErrorMessage As String
        Public Property ReceiptNumber As Integer
    End Class

    ''' <summary>The flags of the config byte of a registration (06 00).</summary>
    Public Class RegistrationConfig
        Public Property ActivateTlvSupport As Boolean
        Public Property SendIntermediateStatusInformation As Boolean
        Public Property AllowStartPaymentViaPaymentTerminal As Boolean
        Public Property AllowAdministrationViaPaymentTerminal As Boolean
        Public Property ReceiptPrintoutForPaymentFunctionsViaPaymentTerminal As Boolean
        Public Property ReceiptPrintoutForAdministrationFunctionsViaPaymentTerminal As Boolean
        Public Property ReceiptPrintoutGeneratedViaPaymentTerminal As Boolean
    End Class

End Namespace
