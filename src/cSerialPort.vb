''' <summary>
''' Sends a frame over a serial port and waits up to three seconds for the reply. SendData clears
''' the receive state, opens the port through SettingComm if it is closed, writes the frame and
''' blocks on smpSlotTime. The DataReceived handler runs on the port's event thread: it turns each
''' byte into two hex digits and passes them to BuildMessage, which joins them with spaces and
''' releases the semaphore when the reply is complete. The counters, buffer and semaphore are shared
''' by both threads.
''' </summary>
Public Class cSerialPort
    Public o_SerialPort As System.IO.Ports.SerialPort

    Sub SendData(ByVal Valor_Frame As String)
        On Error GoTo L0

        iNumPreambules = 0
        ' A reply that timed out part-way leaves its bytes behind; each exchange starts empty.
        iCounterByteRX = 0
        sBufferRx = ""

        If o_SerialPort.IsOpen = False Then
            SettingComm()

        End If

        ' Code page 28591 is ISO-8859-1, so each character of Valor_Frame from 0 to 255 goes out
        ' as one byte of the same value.
        o_SerialPort.Encoding = System.Text.Encoding.GetEncoding(28591)
        ' Made before the write, so that a reply that comes back at once finds it.
        smpSlotTime = New System.Threading.Semaphore(0, 3)
        o_SerialPort.Write(Valor_Frame)

        ' The timeout result is ignored, so SendData returns either way, and sDataHartCmd is
        ' changed only if a full reply arrived.
        smpSlotTime.WaitOne(3000, True)

        Exit Sub
L0:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Message Error - Method: SendData")
    End Sub

    Sub SettingComm()
        On Error GoTo L0

        If o_SerialPort.IsOpen = False Then
            With o_SerialPort
                .BaudRate = 57600
                .DataBits = 8
                .DtrEnable = True
                .Handshake = IO.Ports.Handshake.None
                .Parity = IO.Ports.Parity.None
                .ParityReplace = Byte.MinValue
                .PortName = sSerialPort
                .ReadBufferSize = 1024
                .ReadTimeout = IO.Ports.SerialPort.InfiniteTimeout
                .RtsEnable = True
                .StopBits = IO.Ports.StopBits.Two
                .WriteBufferSize = 512
                .WriteTimeout = IO.Ports.SerialPort.InfiniteTimeout
                .DiscardNull = False
                .ReceivedBytesThreshold = 1
                .Open()

            End With

            bOpenPort = True
        End If

        Exit Sub
L0:
        bOpenPort = False

        MsgBox(Err.Description, MsgBoxStyle.Critical, "Message Error - Method: SettingComm")

    End Sub

    Sub closeport()
        If o_SerialPort.IsOpen = True Then

            o_SerialPort.Close()

        End If

    End Sub

    Private Sub SerialDataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs)
        On Error GoTo L0

        Dim byReceivedByte As Byte
        Dim sByteRX As String = ""

        While (o_SerialPort.BytesToRead <> 0)
            byReceivedByte = o_SerialPort.ReadByte()
            sByteRX = Hex(byReceivedByte)

            ' Hex gives no leading zero, so byte 10 becomes "A" and is padded to "0A".
            If Len(sByteRX) = 1 Then
                sByteRX = "0" & sByteRX
            End If

            BuildMessage(sByteRX)
        End While

        Exit Sub
L0:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Message Error - Method: SerialDataReceived")
    End Sub

    Public Sub New()
        o_SerialPort = New System.IO.Ports.SerialPort
        AddHandler o_SerialPort.DataReceived, AddressOf SerialDataReceived
    End Sub

    Public Sub BuildMessage(ByVal sByteRx As String)
        ' The counter is checked before it grows, so a reply ends on byte iByteCountRX + 1. With
        ' iByteCountRX = 2, bytes 01, 02 and 03 give "01 02 03", and the third byte releases the
        ' waiting sender.
        If iCounterByteRX >= iByteCountRX Then
            sBufferRx = sBufferRx & " " & sByteRx
            sDataHartCmd = sBufferRx
            sBufferRx = ""
            smpSlotTime.Release()
            iCounterByteRX = 0
        Else
            If sBufferRx = "" Then
                sBufferRx = sByteRx
            Else
                sBufferRx = sBufferRx & " " & sByteRx
            End If

            iCounterByteRX = iCounterByteRX + 1
        End If

    End Sub

End Class
