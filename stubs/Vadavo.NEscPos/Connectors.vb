' Stand-in for the ESC/POS library Vadavo.NEscPos: the two printer links of src/Module_POS_Drucker.vb
' (ESCPOSconect): raw TCP to a network printer and a serial port (System.IO.Ports.SerialPort, 8N1).
Imports System.IO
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
        Private mDevice As FileStream

        ''' <summary>Opens the port at once; a missing port throws here.</summary>
        Public Sub New(portName As String, baudRate As Integer)
            mPort = New SerialPort(portName, baudRate, Parity.None, 8, StopBits.One)
            mPort.Handshake = Handshake.None
            Try
                mPort.Open()
            Catch ex As IOException When File.Exists(portName)
                ' A terminal device without modem control lines (a pseudo terminal) refuses the
                ' DTR/RTS setting that Mono's SerialPort makes on opening; such a device has no
                ' line settings to apply, so the bytes are written to the device directly.
                mPort.Dispose()
                mPort = Nothing
                mDevice = New FileStream(portName, FileMode.Open, FileAccess.Write, FileShare.ReadWrite)
            End Try
        End Sub

        Public Sub Write(data As Byte()) Implements IPrinterConnector.Write
            If mPort IsNot Nothing Then
                mPort.Write(data, 0, data.Length)
            ElseIf mDevice IsNot Nothing Then
                mDevice.Write(data, 0, data.Length)
            Else
                Throw New ObjectDisposedException(NameOf(SerialPortConnector))
            End If
        End Sub

        Public Sub Flush() Implements IPrinterConnector.Flush
            If mDevice IsNot Nothing Then mDevice.Flush()
            If mPort Is Nothing Then Return
            ' Waits until the output buffer is empty.
            Do While mPort.BytesToWrite > 0
                Threading.Thread.Sleep(5)
            Loop
        End Sub

        ''' <summary>Sends what is left and closes the port; a second call does nothing.</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Flush()
            If mPort IsNot Nothing Then
                mPort.Close()
                mPort.Dispose()
                mPort = Nothing
            End If
            If mDevice IsNot Nothing Then
                mDevice.Close()
                mDevice = Nothing
            End If
        End Sub
    End Class

End Namespace
