<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVTT01Tool
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblPort = New Label()
        Me.txtPort = New TextBox()
        Me.btnOpen = New Button()
        Me.btnClose = New Button()
        Me.lblPortState = New Label()
        Me.lblFrame = New Label()
        Me.txtFrame = New TextBox()
        Me.lblLength = New Label()
        Me.txtLength = New TextBox()
        Me.btnSend = New Button()
        Me.lblReply = New Label()
        Me.txtReply = New TextBox()
        Me.lblSensor = New Label()
        Me.cboSensor = New ComboBox()
        Me.txtSensor = New TextBox()
        Me.lblWires = New Label()
        Me.cboWires = New ComboBox()
        Me.txtWires = New TextBox()
        Me.lblUnit = New Label()
        Me.cboUnit = New ComboBox()
        Me.txtUnit = New TextBox()
        Me.SuspendLayout()
        '
        'lblPort
        '
        Me.lblPort.AutoSize = True
        Me.lblPort.Location = New Point(12, 15)
        Me.lblPort.Text = "Port"
        '
        'txtPort
        '
        Me.txtPort.Location = New Point(100, 12)
        Me.txtPort.Size = New Size(130, 20)
        '
        'btnOpen
        '
        Me.btnOpen.Location = New Point(240, 10)
        Me.btnOpen.Text = "Open"
        '
        'btnClose
        '
        Me.btnClose.Location = New Point(320, 10)
        Me.btnClose.Text = "Close"
        '
        'lblPortState
        '
        Me.lblPortState.AutoSize = True
        Me.lblPortState.Location = New Point(100, 40)
        '
        'lblFrame
        '
        Me.lblFrame.AutoSize = True
        Me.lblFrame.Location = New Point(12, 71)
        Me.lblFrame.Text = "Frame"
        '
        'txtFrame
        '
        Me.txtFrame.Location = New Point(100, 68)
        Me.txtFrame.Size = New Size(295, 20)
        '
        'lblLength
        '
        Me.lblLength.AutoSize = True
        Me.lblLength.Location = New Point(12, 99)
        Me.lblLength.Text = "Reply length"
        '
        'txtLength
        '
        Me.txtLength.Location = New Point(100, 96)
        Me.txtLength.Size = New Size(50, 20)
        '
        'btnSend
        '
        Me.btnSend.Location = New Point(320, 94)
        Me.btnSend.Text = "Send"
        '
        'lblReply
        '
        Me.lblReply.AutoSize = True
        Me.lblReply.Location = New Point(12, 127)
        Me.lblReply.Text = "Reply"
        '
        'txtReply
        '
        Me.txtReply.Location = New Point(100, 124)
        Me.txtReply.ReadOnly = True
        Me.txtReply.Size = New Size(295, 20)
        '
        'lblSensor
        '
        Me.lblSensor.AutoSize = True
        Me.lblSensor.Location = New Point(12, 163)
        Me.lblSensor.Text = "Sensor"
        '
        'cboSensor
        '
        Me.cboSensor.Location = New Point(100, 160)
        Me.cboSensor.Size = New Size(200, 21)
        '
        'txtSensor
        '
        Me.txtSensor.Location = New Point(310, 160)
        Me.txtSensor.Size = New Size(40, 20)
        '
        'lblWires
        '
        Me.lblWires.AutoSize = True
        Me.lblWires.Location = New Point(12, 191)
        Me.lblWires.Text = "Wires"
        '
        'cboWires
        '
        Me.cboWires.Location = New Point(100, 188)
        Me.cboWires.Size = New Size(200, 21)
        '
        'txtWires
        '
        Me.txtWires.Location = New Point(310, 188)
        Me.txtWires.Size = New Size(40, 20)
        '
        'lblUnit
        '
        Me.lblUnit.AutoSize = True
        Me.lblUnit.Location = New Point(12, 219)
        Me.lblUnit.Text = "Unit"
        '
        'cboUnit
        '
        Me.cboUnit.Location = New Point(100, 216)
        Me.cboUnit.Size = New Size(200, 21)
        '
        'txtUnit
        '
        Me.txtUnit.Location = New Point(310, 216)
        Me.txtUnit.Size = New Size(40, 20)
        '
        'frmVTT01Tool
        '
        Me.ClientSize = New Size(410, 250)
        Me.Controls.AddRange(New Control() {Me.lblPort, Me.txtPort, Me.btnOpen, Me.btnClose, Me.lblPortState, _
            Me.lblFrame, Me.txtFrame, Me.lblLength, Me.txtLength, Me.btnSend, Me.lblReply, Me.txtReply, _
            Me.lblSensor, Me.cboSensor, Me.txtSensor, Me.lblWires, Me.cboWires, Me.txtWires, _
            Me.lblUnit, Me.cboUnit, Me.txtUnit})
        Me.Text = "VTT01 Tool"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lblPort As Label
    Friend WithEvents txtPort As TextBox
    Friend WithEvents btnOpen As Button
    Friend WithEvents btnClose As Button
    Friend WithEvents lblPortState As Label
    Friend WithEvents lblFrame As Label
    Friend WithEvents txtFrame As TextBox
    Friend WithEvents lblLength As Label
    Friend WithEvents txtLength As TextBox
    Friend WithEvents btnSend As Button
    Friend WithEvents lblReply As Label
    Friend WithEvents txtReply As TextBox
    Friend WithEvents lblSensor As Label
    Friend WithEvents cboSensor As ComboBox
    Friend WithEvents txtSensor As TextBox
    Friend WithEvents lblWires As Label
    Friend WithEvents cboWires As ComboBox
    Friend WithEvents txtWires As TextBox
    Friend WithEvents lblUnit As Label
    Friend WithEvents cboUnit As ComboBox
    Friend WithEvents txtUnit As TextBox
End Class
