' Stand-in for the ESC/POS library Vadavo.NEscPos: the two printer links of src/Module_POS_Drucker.vb
' (ESCPOSconect): raw TCP to a network printer and a serial port (System.IO.Ports.SerialPort, 8N1).
Imports System.IO.Ports
Imports System.Net.Sockets

Namespace Global.Vadavo.NEscPos.Connectors

    ''' <summary>A link that carries bytes to a printer.</summary>
    Public Interface IPrinterConnector
        Inherits IDisposable
        Sub Write(data As Byte())
        Sub Flush()
    End Interface

    ''' <summary>Raw TCP connection to a network printer (usually port 9100).</summary>
    Public Class NetworkPrinterConnector
        Implements IPrinterConnector

        Private mClient As TcpClient
        Private mStream As NetworkStream

        ''' <summary>Connects at once; a host that does not answer throws here.</summary>
        Public Sub New(host As String, port As Integer)
            mClient = New TcpClient()
            mClient.NoDelay = True
            mClient.Connect(host, port)
            mStream = mClient.GetStream()
        End Sub

        Public Sub Write(data As Byte()) Implements IPrinterConnector.Write
            If mStream Is Nothing Then Throw New ObjectDisposedException(NameOf(NetworkPrinterConnector))
            mStream.Write(data, 0, data.Length)
        End Sub

        Public Sub Flush() Implements IPrinterConnector.Flush
            If mStream IsNot Nothing Then mStream.Flush()
        End Sub

        ''' <summary>Sends what is left and closes the connection; a second call does nothing.</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            If mClient Is Nothing Then Return
            mStream.Flush()
            mClient.Client.Shutdown(SocketShutdown.Send)
            mStream.Close()
            mClient.Close()
            mStream = Nothing
            mClient = Nothing
        End Sub
    End Class

    ''' <summary>Serial printer on a COM port / tty device, 8 data bits, no parity, one stop bit.</summary>
    Public Class SerialPortConnector
        Implements IPrinterConnector

        Private mPort As SerialPort

        ''' <summary>Opens the port at once; a missing port throws here.</summary>
        Public Sub New(portName As String, baudRate As Integer)
            mPort = New SerialPort(portName, baudRate, Parity.None, 8, StopBits.One)
            mPort.Handshake = Handshake.None
            mPort.Open()
        End Sub

        Public Sub Write(data As Byte()) Implements IPrinterConnector.Write
            If mPort Is Nothing Then Throw New ObjectDisposedException(NameOf(SerialPortConnector))
            mPort.Write(data, 0, data.Length)
        End Sub

        Public Sub Flush() Implements IPrinterConnector.Flush
            If mPort Is Nothing Then Return
            ' Waits until the output buffer is empty.
            Do While mPort.BytesToWrite > 0
                Threading.Thread.Sleep(5)
            Loop
        End Sub

        ''' <summary>Sends what is left and closes the port; a second call does nothing.</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            If mPort Is Nothing Then Return
            Flush()
            mPort.Close()
            mPort.Dispose()
            mPort = Nothing
        End Sub
    End Class

End Namespace
