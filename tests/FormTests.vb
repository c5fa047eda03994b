Imports System.Diagnostics
Imports System.IO
Imports Xunit

Public Class FormTests
    <Fact>
    Public Sub ConfigurationShowsCodeForNameAndNameForCode()
        Using frm As New frmVTT01Tool
            ' Show runs Load and makes the controls live, so focus changes raise Leave.
            frm.Show()

            frm.cboSensor.Text = "Pt100_IEC_385"
            Assert.Equal("0C", frm.txtSensor.Text)
            frm.cboUnit.Text = "ºC"
            Assert.Equal("20", frm.txtUnit.Text)

            ' A code is read when its box loses the focus.
            frm.ActiveControl = frm.txtWires
            ' The code is read only when focus moves to txtSensor on the next line.
            frm.txtWires.Text = "03"
            frm.ActiveControl = frm.txtSensor
            Assert.Equal("Three Wires", frm.cboWires.Text)

            ' Code 77 has no sensor name, so the combo empties while the code box keeps 77.
            frm.txtSensor.Text = "77"
            frm.ActiveControl = frm.txtUnit
            Assert.Equal("", frm.cboSensor.Text)
            Assert.Equal("77", frm.txtSensor.Text)
        End Using
    End Sub

    <Fact>
    Public Sub OpenSendCloseThroughTheTransmitterStandIn()
        ' A fresh link path each run, so a link left by an earlier run is not taken for this one.
        Dim sLink As String = Path.Combine(Path.GetTempPath(), "vtt01-" & Guid.NewGuid().ToString("N"))
        Dim sDevice As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "HartDevice.exe")
        Dim oSocat As Process = Process.Start("socat", "PTY,link=" & sLink & ",raw,echo=0 EXEC:""mono " & sDevice & """")

        Try
            ' Waits at most 50 × 100 ms, five seconds, for socat to make the link.
            For i As Integer = 1 To 50
                If File.Exists(sLink) Then Exit For
                Threading.Thread.Sleep(100)
            Next
            Assert.True(File.Exists(sLink), "socat made no pseudo-terminal")

            Using frm As New frmVTT01Tool
                frm.Show()
                frm.txtPort.Text = sLink
                frm.btnOpen.PerformClick()
                Assert.Equal("Port open", frm.lblPortState.Text)

                ' The checksum is 02 XOR 80 = 82. The reply is delimiter 02 OR 04 = 06, address,
                ' command, 02 00 00, and checksum 84, seven bytes.
                frm.txtFrame.Text = "FF FF FF FF FF 02 80 00 00 82"
                frm.txtLength.Text = "7"
                frm.btnSend.PerformClick()
                Assert.Equal("06 80 00 02 00 00 84", frm.txtReply.Text)

                ' A reply shorter than the length given times out, and its bytes don't lead the next.
                frm.txtLength.Text = "8"
                ' Only seven bytes come back, so the eighth the form waits for never arrives.
                frm.btnSend.PerformClick()
                Assert.Equal("", frm.txtReply.Text)
                frm.txtLength.Text = "7"
                frm.btnSend.PerformClick()
                Assert.Equal("06 80 00 02 00 00 84", frm.txtReply.Text)

                ' A wrong checksum gets no reply: Reply is empty once SendData stops waiting.
                frm.txtFrame.Text = "FF FF FF FF FF 02 80 00 00 83"
                frm.btnSend.PerformClick()
                Assert.Equal("", frm.txtReply.Text)

                frm.btnClose.PerformClick()
                Assert.Equal("Port closed", frm.lblPortState.Text)
            End Using
        Finally
            oSocat.Kill()
            File.Delete(sLink)
        End Try
    End Sub
End Class
