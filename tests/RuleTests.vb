Imports Xunit

' The tests share ModGeral's globals, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class RuleTests
    <Fact>
    Public Sub EveryNamedCodeMapsBackToItsCode()
        Dim sCode As String

        For iCode As Integer = 0 To 255
            ' Padded as the form pads them, so codes match the form's lists.
            sCode = Hex(iCode).PadLeft(2, "0"c)
            ' Every code that has a name must come back unchanged from its name.
            If GetSensor(sCode) <> "" Then Assert.Equal(sCode, SetSensor(GetSensor(sCode)))
            If GetWires(sCode) <> "" Then Assert.Equal(sCode, SetWires(GetWires(sCode)))
            If GetUnit(sCode) <> "" Then Assert.Equal(sCode, SetUnit(GetUnit(sCode)))
        Next

        For Each sUnit As String In New String() {"C", "F", "R"}
            ' The degree sign and the ordinal sign must give the same unit code.
            Assert.Equal(SetUnit("°" & sUnit), SetUnit("º" & sUnit))
        Next
        Assert.Equal("20", SetUnit("ºC"))
    End Sub

    <Fact>
    Public Sub BuildMessageCompletesAReplyOnByteCountPlusOne()
        Dim oPort As New cSerialPort

        ' A count of 4 means the reply completes on the fifth byte.
        iByteCountRX = 4
        iCounterByteRX = 0
        sBufferRx = ""
        sDataHartCmd = ""
        ' The semaphore starts at zero, so WaitOne(0) succeeds only after BuildMessage releases
        ' it.
        smpSlotTime = New System.Threading.Semaphore(0, 3)

        For Each sHexByte As String In New String() {"01", "02", "03", "04"}
            oPort.BuildMessage(sHexByte)
        Next
        Assert.Equal("", sDataHartCmd)
        Assert.False(smpSlotTime.WaitOne(0))

        oPort.BuildMessage("05")
        Assert.Equal("01 02 03 04 05", sDataHartCmd)
        Assert.True(smpSlotTime.WaitOne(0))
        ' Counter and buffer are reset so the next reply starts empty.
        Assert.Equal(0, iCounterByteRX)
        Assert.Equal("", sBufferRx)
    End Sub
End Class
