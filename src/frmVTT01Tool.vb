''' <summary>
''' Lets a user name a serial port, open and close it, send a frame typed as hex bytes and read the
''' reply, and translate sensor, wiring and unit codes to and from names. Load fills the three
''' combos with every non-empty name the Get functions give for codes 00 to FF. A name chosen in a
''' combo writes its code through the Set functions, and leaving a code box writes the name back.
''' bShowingName stops that write-back from running the combo handler in turn. Sending sets the
''' global reply length, clears sDataHartCmd, calls SendData and then shows sDataHartCmd, while the
''' port label follows the shared flag bOpenPort.
''' </summary>
Public Class frmVTT01Tool
    ''' <summary>
    ''' One port object lives as long as the form, and Open, Send and Close all use it.
    ''' </summary>
    Private oSerialPort As New cSerialPort
    ' Set while a code box writes its name into a combo, so the combo does not write back.
    Private bShowingName As Boolean

    Private Sub frmVTT01Tool_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        On Error GoTo L0

        Dim sCode As String

        ' Setting the box raises TextChanged, which writes the same name back into sSerialPort.
        txtPort.Text = sSerialPort
        ShowPortState()

        For iCode As Integer = 0 To 255
            sCode = Hex(iCode)
            ' Hex gives no leading zero, so 12 becomes "C" and is padded to "0C", the two-digit
            ' form the lookups take.
            If Len(sCode) = 1 Then
                sCode = "0" & sCode
            End If

            ' A code with no name gives an empty string and adds nothing to the list.
            If GetSensor(sCode) <> "" Then cboSensor.Items.Add(GetSensor(sCode))
            If GetWires(sCode) <> "" Then cboWires.Items.Add(GetWires(sCode))
            If GetUnit(sCode) <> "" Then cboUnit.Items.Add(GetUnit(sCode))
        Next

        Exit Sub
L0:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Message Error - Method: frmVTT01Tool_Load")
    End Sub

    Private Sub ShowPortState()
        lblPortState.Text = If(bOpenPort, "Port open", "Port closed")
    End Sub

    Private Sub txtPort_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtPort.TextChanged
        ' SettingComm is called with no arguments, so the name in the box reaches the port only
        ' through this global.
        sSerialPort = txtPort.Text
    End Sub

    Private Sub btnOpen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOpen.Click
        oSerialPort.SettingComm()
        ShowPortState()
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
        On Error GoTo L0

        oSerialPort.closeport()
        ' The flag is read back from the port after closing rather than set to False.
        bOpenPort = oSerialPort.o_SerialPort.IsOpen
        ShowPortState()

        Exit Sub
L0:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Message Error - Method: btnClose_Click")
    End Sub

    Private Sub btnSend_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSend.Click
        On Error GoTo L0

        Dim sFrame As String = ""

        ' ChrW, not Chr: SendData writes with code page 28591, which gives each character 0 to 255
        ' back as the same byte.
        For Each sHexByte As String In txtFrame.Text.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            ' A token that is not hex or is above FF throws here and jumps to L0 before anything
            ' is sent.
            sFrame = sFrame & ChrW(Convert.ToByte(sHexByte, 16))
        Next

        ' BuildMessage completes a reply on byte iByteCountRX + 1.
        iByteCountRX = CInt(txtLength.Text) - 1
        ' Cleared first, so a reply that never completes leaves the box empty.
        sDataHartCmd = ""
        ' With Length 7, iByteCountRX is 6 and the seventh byte completes the reply; the result is
        ' read as soon as SendData returns.
        oSerialPort.SendData(sFrame)
        txtReply.Text = sDataHartCmd
        ShowPortState()

        Exit Sub
L0:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Message Error - Method: btnSend_Click")
    End Sub

    Private Sub cboName_TextChanged(ByVal sender As Object, ByVal e As EventArgs) _
            Handles cboSensor.TextChanged, cboWires.TextChanged, cboUnit.TextChanged
        If bShowingName Then Exit Sub

        ' One handler serves all three combos, and sender picks the code box to fill.
        If sender Is cboSensor Then txtSensor.Text = SetSensor(cboSensor.Text)
        If sender Is cboWires Then txtWires.Text = SetWires(cboWires.Text)
        If sender Is cboUnit Then txtUnit.Text = SetUnit(cboUnit.Text)
    End Sub

    Private Sub txtCode_Leave(ByVal sender As Object, ByVal e As EventArgs) _
            Handles txtSensor.Leave, txtWires.Leave, txtUnit.Leave
        ' Without the flag, code 77, which has no sensor name, would set the combo to "", and
        ' SetSensor("") would then overwrite the 77 the user typed.
        bShowingName = True

        If sender Is txtSensor Then cboSensor.Text = GetSensor(txtSensor.Text)
        If sender Is txtWires Then cboWires.Text = GetWires(txtWires.Text)
        If sender Is txtUnit Then cboUnit.Text = GetUnit(txtUnit.Text)

        bShowingName = False
    End Sub
End Class
