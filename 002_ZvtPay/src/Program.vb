''' <summary>
''' Starts the app. A "--settings" argument opens only the settings dialog and ends the process;
''' otherwise the payment form runs as the main window.
''' </summary>
Module Program
    <STAThread>
    Friend Sub Main()
        System.Windows.Forms.Application.EnableVisualStyles()
        System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(False)

        Dim args = Environment.GetCommandLineArgs()
        ' Starts at 1 because element 0 is the program path.
        For i = 1 To args.Length - 1
            If String.Equals(args(i), "--settings", StringComparison.OrdinalIgnoreCase) Then
                Using dlg As New EinstellungenForm()
                    dlg.ShowDialog()
                End Using
                Environment.Exit(0)
                Return
            End If
        Next

        System.Windows.Forms.Application.Run(New ZvtPaymentForm())
    End Sub
End Module
