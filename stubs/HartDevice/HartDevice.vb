' Stand-in for the VTT01 transmitter behind its HART modem: it reads request frames on standard
' input and writes each reply on standard output, so socat can put it behind a pseudo-terminal.
' Every well-formed request gets byte count 2, response code 00 and device status 00; a frame
' whose checksum is wrong gets no reply, as on a real loop.
Module HartDevice
    Private oInput As IO.Stream = Console.OpenStandardInput()
    Private oOutput As IO.Stream = Console.OpenStandardOutput()

    ' The next byte of the request; the stand-in ends when its input closes.
    Private Function NextByte() As Byte
        Dim iByte As Integer = oInput.ReadByte()
        If iByte < 0 Then End
        Return CByte(iByte)
    End Function

    ' XOR of every byte of the frame from the start delimiter on.
    Private Function Checksum(ByVal lFrame As List(Of Byte)) As Byte
        Dim byChecksum As Byte = 0
        For Each byValue As Byte In lFrame
            byChecksum = byChecksum Xor byValue
        Next
        Return byChecksum
    End Function

    Sub Main()
        Dim byDelimiter As Byte
        Dim iAddressBytes As Integer
        Dim lRequest, lReply As List(Of Byte)

        Do
            ' Preambles (0xFF) and anything else before a start delimiter are passed over.
            byDelimiter = NextByte()
            If byDelimiter <> &H2 AndAlso byDelimiter <> &H82 Then Continue Do

            ' Delimiter 0x02 has one address byte, 0x82 five; then command and byte count.
            iAddressBytes = If(byDelimiter = &H82, 5, 1)
            lRequest = New List(Of Byte) From {byDelimiter}
            For i As Integer = 1 To iAddressBytes + 2
                lRequest.Add(NextByte())
            Next
            For i As Integer = 1 To lRequest(lRequest.Count - 1)
                lRequest.Add(NextByte())
            Next
            If NextByte() <> Checksum(lRequest) Then Continue Do

            ' A reply takes about 100 ms on the loop.
            Threading.Thread.Sleep(100)

            lReply = New List(Of Byte) From {byDelimiter Or CByte(&H4)}
            lReply.AddRange(lRequest.GetRange(1, iAddressBytes + 1))
            lReply.AddRange(New Byte() {2, 0, 0})
            lReply.Add(Checksum(lReply))
            oOutput.Write(lReply.ToArray(), 0, lReply.Count)
            oOutput.Flush()
        Loop
    End Sub
End Module
