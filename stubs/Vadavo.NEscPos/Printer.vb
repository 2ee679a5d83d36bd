' Stand-in for the ESC/POS library Vadavo.NEscPos: the printer object of src/Module_POS_Drucker.vb.
' A Printer sends every printable it is given straight to its connector.
' The connector is opened and disposed by the caller (ESCPOSconect / escposGenerieren).
Namespace Global.Vadavo.NEscPos

    Public Class Printer
        Implements IDisposable

        Private mConnector As Connectors.IPrinterConnector

        Public Sub New(connector As Connectors.IPrinterConnector)
            If connector Is Nothing Then Throw New ArgumentNullException(NameOf(connector))
            mConnector = connector
        End Sub

        ''' <summary>Sends the bytes of one printable to the printer.</summary>
        Public Sub Print(printable As Printable.IPrintable)
            If mConnector Is Nothing Then Throw New ObjectDisposedException(NameOf(Printer))
            If printable Is Nothing Then Throw New ArgumentNullException(NameOf(printable))
            mConnector.Write(printable.GetBytes())
        End Sub

        ''' <summary>
        ''' Ends the use of the printer: waits until all bytes have left the connector. The connector
        ''' itself stays open; its owner disposes it.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            If mConnector Is Nothing Then Return
            mConnector.Flush()
            mConnector = Nothing
        End Sub

    End Class

End Namespace
