' Stand-in for System.IO.Ports.SerialPort, compiled off Windows only (see VTT01Tool.vbproj).
' Mono's class throws on ParityReplace, DiscardNull and ReceivedBytesThreshold and cannot open a
' pseudo-terminal. This one opens PortName as a file, so a pseudo-terminal made by socat serves as
' the port; the line settings are kept but not applied. Only the members cSerialPort uses.
Imports System.IO

Namespace Global.System.IO.Ports

    Public Class SerialDataReceivedEventArgs
        Inherits EventArgs
    End Class

    Public Class SerialPort
        Public Const InfiniteTimeout As Integer = -1

        Public Property BaudRate As Integer
        Public Property DataBits As Integer
        Public Property DtrEnable As Boolean
        Public Property Handshake As Handshake
        Public Property Parity As Parity
        Public Property ParityReplace As Byte
        Public Property PortName As String
        Public Property ReadBufferSize As Integer
        Public Property ReadTimeout As Integer
        Public Property RtsEnable As Boolean
        Public Property StopBits As StopBits
        Public Property WriteBufferSize As Integer
        Public Property WriteTimeout As Integer
        Public Property DiscardNull As Boolean
        Public Property ReceivedBytesThreshold As Integer
        Public Property Encoding As System.Text.Encoding = System.Text.Encoding.ASCII

        Public Event DataReceived(ByVal sender As Object, ByVal e As SerialDataReceivedEventArgs)

        Private oStream As FileStream
        Private ReadOnly qReceived As New System.Collections.Concurrent.ConcurrentQueue(Of Byte)

        Public ReadOnly Property IsOpen As Boolean
            Get
                Return oStream IsNot Nothing
            End Get
        End Property

        Public ReadOnly Property BytesToRead As Integer
            Get
                Return qReceived.Count
            End Get
        End Property

        Public Sub Open()
            oStream = New FileStream(PortName, FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite)
            Dim oReader As New System.Threading.Thread(AddressOf ReadLoop)
            oReader.IsBackground = True
            oReader.Start(oStream)
        End Sub

        ' Queues what arrives and raises DataReceived, until the stream is closed.
        Private Sub ReadLoop(ByVal oSource As Object)
            Dim byBuffer(255) As Byte
            Dim iCount As Integer
            Try
                Do
                    iCount = CType(oSource, FileStream).Read(byBuffer, 0, byBuffer.Length)
                    If iCount <= 0 Then Exit Do
                    For i As Integer = 0 To iCount - 1
                        qReceived.Enqueue(byBuffer(i))
                    Next
                    RaiseEvent DataReceived(Me, New SerialDataReceivedEventArgs())
                Loop
            Catch ex As IOException
            Catch ex As ObjectDisposedException
            End Try
        End Sub

        Public Function ReadByte() As Integer
            Dim byValue As Byte
            If Not qReceived.TryDequeue(byValue) Then Return -1
            Return byValue
        End Function

        Public Sub Write(ByVal text As String)
            Dim byData As Byte() = Encoding.GetBytes(text)
            oStream.Write(byData, 0, byData.Length)
            oStream.Flush()
        End Sub

        Public Sub Close()
            oStream.Close()
            oStream = Nothing
        End Sub
    End Class
End Namespace
