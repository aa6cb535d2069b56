<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControllerUI
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ControllerUI))
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.picLimitDn = New System.Windows.Forms.PictureBox
        Me.picLimitUp = New System.Windows.Forms.PictureBox
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.btnJogRH = New Controller.TapButton
        Me.btnJogLH = New Controller.TapButton
        Me.btnSTART = New Controller.TapButton
        Me.btnStatus = New Controller.TapButton
        Me.btnSettings = New Controller.TapButton
        Me.btnReset = New Controller.TapButton
        Me.btnBack = New Controller.TapButton
        Me.btnMode = New Controller.TapButton
        Me.btnDirection = New Controller.TapButton
        Me.btnCount = New Controller.TapButton
        Me.Gauge1 = New Controller.Gauge
        Me.btnLimit = New Controller.TapButton
        Me.btnHighest = New Controller.TapButton
        Me.btnTorque = New Controller.TapButton
        Me.Panel1.SuspendLayout()
        CType(Me.picLimitDn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picLimitUp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 75
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Black
        Me.Panel1.Controls.Add(Me.picLimitDn)
        Me.Panel1.Controls.Add(Me.picLimitUp)
        Me.Panel1.Location = New System.Drawing.Point(160, 50)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(80, 145)
        Me.Panel1.TabIndex = 0
        Me.Panel1.Visible = False
        '
        'picLimitDn
        '
        Me.picLimitDn.BackColor = System.Drawing.Color.White
        Me.picLimitDn.Image = CType(resources.GetObject("picLimitDn.Image"), System.Drawing.Image)
        Me.picLimitDn.Location = New System.Drawing.Point(15, 55)
        Me.picLimitDn.Name = "picLimitDn"
        Me.picLimitDn.Size = New System.Drawing.Size(65, 65)
        Me.picLimitDn.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picLimitDn.TabIndex = 0
        Me.picLimitDn.TabStop = False
        '
        'picLimitUp
        '
        Me.picLimitUp.BackColor = System.Drawing.Color.White
        Me.picLimitUp.Image = CType(resources.GetObject("picLimitUp.Image"), System.Drawing.Image)
        Me.picLimitUp.Location = New System.Drawing.Point(20, 0)
        Me.picLimitUp.Name = "picLimitUp"
        Me.picLimitUp.Size = New System.Drawing.Size(60, 45)
        Me.picLimitUp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picLimitUp.TabIndex = 1
        Me.picLimitUp.TabStop = False
        '
        'Timer2
        '
        Me.Timer2.Interval = 2000
        '
        'btnJogRH
        '
        Me.btnJogRH.BackColor = System.Drawing.Color.White
        Me.btnJogRH.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.btnJogRH.Caption = "Jog RH"
        Me.btnJogRH.Color = System.Drawing.Color.White
        Me.btnJogRH.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.btnJogRH.Location = New System.Drawing.Point(145, 175)
        Me.btnJogRH.Name = "btnJogRH"
        Me.btnJogRH.Size = New System.Drawing.Size(95, 50)
        Me.btnJogRH.TabIndex = 19
        Me.btnJogRH.Value = ""
        '
        'btnJogLH
        '
        Me.btnJogLH.BackColor = System.Drawing.Color.White
        Me.btnJogLH.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.btnJogLH.Caption = "Jog LH"
        Me.btnJogLH.Color = System.Drawing.Color.White
        Me.btnJogLH.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.btnJogLH.Location = New System.Drawing.Point(145, 125)
        Me.btnJogLH.Name = "btnJogLH"
        Me.btnJogLH.Size = New System.Drawing.Size(95, 50)
        Me.btnJogLH.TabIndex = 18
        Me.btnJogLH.Value = ""
        '
        'btnSTART
        '
        Me.btnSTART.BackColor = System.Drawing.Color.White
        Me.btnSTART.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.btnSTART.Caption = "START"
        Me.btnSTART.Color = System.Drawing.Color.White
        Me.btnSTART.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.btnSTART.Location = New System.Drawing.Point(0, 125)
        Me.btnSTART.Name = "btnSTART"
        Me.btnSTART.Size = New System.Drawing.Size(145, 100)
        Me.btnSTART.TabIndex = 17
        Me.btnSTART.Value = ""
        '
        'btnStatus
        '
        Me.btnStatus.BackColor = System.Drawing.Color.White
        Me.btnStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.btnStatus.Caption = ""
        Me.btnStatus.Color = System.Drawing.Color.White
        Me.btnStatus.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnStatus.Location = New System.Drawing.Point(0, 275)
        Me.btnStatus.Name = "btnStatus"
        Me.btnStatus.Size = New System.Drawing.Size(240, 25)
        Me.btnStatus.TabIndex = 9
        Me.btnStatus.Value = ""
        '
        'btnSettings
        '
        Me.btnSettings.BackColor = System.Drawing.Color.White
        Me.btnSettings.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.btnSettings.Caption = "Settings"
        Me.btnSettings.Color = System.Drawing.Color.White
        Me.btnSettings.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnSettings.Location = New System.Drawing.Point(160, 225)
        Me.btnSettings.Name = "btnSettings"
        Me.btnSettings.Size = New System.Drawing.Size(80, 50)
        Me.btnSettings.TabIndex = 13
        Me.btnSettings.Value = ""
        '
        'btnReset
        '
        Me.btnReset.BackColor = System.Drawing.Color.White
        Me.btnReset.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.btnReset.Caption = "Reset"
        Me.btnReset.Color = System.Drawing.Color.White
        Me.btnReset.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnReset.Location = New System.Drawing.Point(80, 225)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(80, 50)
        Me.btnReset.TabIndex = 12
        Me.btnReset.Value = ""
        '
        'btnBack
        '
        Me.btnBack.BackColor = System.Drawing.Color.White
        Me.btnBack.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.btnBack.Caption = "Back"
        Me.btnBack.Color = System.Drawing.Color.White
        Me.btnBack.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnBack.Location = New System.Drawing.Point(0, 225)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(80, 50)
        Me.btnBack.TabIndex = 8
        Me.btnBack.Value = ""
        '
        'btnMode
        '
        Me.btnMode.BackColor = System.Drawing.Color.White
        Me.btnMode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.btnMode.Caption = "Mode"
        Me.btnMode.Color = System.Drawing.Color.White
        Me.btnMode.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnMode.Location = New System.Drawing.Point(160, 75)
        Me.btnMode.Name = "btnMode"
        Me.btnMode.Size = New System.Drawing.Size(80, 50)
        Me.btnMode.TabIndex = 7
        Me.btnMode.Value = "EXER"
        '
        'btnDirection
        '
        Me.btnDirection.BackColor = System.Drawing.Color.White
        Me.btnDirection.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.btnDirection.Caption = "Direction"
        Me.btnDirection.Color = System.Drawing.Color.White
        Me.btnDirection.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnDirection.Location = New System.Drawing.Point(80, 75)
        Me.btnDirection.Name = "btnDirection"
        Me.btnDirection.Size = New System.Drawing.Size(80, 50)
        Me.btnDirection.TabIndex = 6
        Me.btnDirection.Value = "?"
        '
        'btnCount
        '
        Me.btnCount.BackColor = System.Drawing.Color.White
        Me.btnCount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.btnCount.Caption = "Count"
        Me.btnCount.Color = System.Drawing.Color.White
        Me.btnCount.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnCount.Location = New System.Drawing.Point(0, 75)
        Me.btnCount.Name = "btnCount"
        Me.btnCount.Size = New System.Drawing.Size(80, 50)
        Me.btnCount.TabIndex = 5
        Me.btnCount.Value = "0.0"
        '
        'Gauge1
        '
        Me.Gauge1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Gauge1.Caption = Nothing
        Me.Gauge1.Limit = 200
        Me.Gauge1.Location = New System.Drawing.Point(0, 50)
        Me.Gauge1.Name = "Gauge1"
        Me.Gauge1.SetPt = 100
        Me.Gauge1.Size = New System.Drawing.Size(240, 25)
        Me.Gauge1.TabIndex = 4
        Me.Gauge1.Value = 50
        '
        'btnLimit
        '
        Me.btnLimit.BackColor = System.Drawing.Color.White
        Me.btnLimit.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.btnLimit.Caption = "Limit"
        Me.btnLimit.Color = System.Drawing.Color.White
        Me.btnLimit.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnLimit.Location = New System.Drawing.Point(160, 0)
        Me.btnLimit.Name = "btnLimit"
        Me.btnLimit.Size = New System.Drawing.Size(80, 50)
        Me.btnLimit.TabIndex = 2
        Me.btnLimit.Value = "0"
        '
        'btnHighest
        '
        Me.btnHighest.BackColor = System.Drawing.Color.White
        Me.btnHighest.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.btnHighest.Caption = "Highest"
        Me.btnHighest.Color = System.Drawing.Color.White
        Me.btnHighest.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnHighest.Location = New System.Drawing.Point(80, 0)
        Me.btnHighest.Name = "btnHighest"
        Me.btnHighest.Size = New System.Drawing.Size(80, 50)
        Me.btnHighest.TabIndex = 1
        Me.btnHighest.Value = "0"
        '
        'btnTorque
        '
        Me.btnTorque.BackColor = System.Drawing.Color.White
        Me.btnTorque.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.btnTorque.Caption = "Torque"
        Me.btnTorque.Color = System.Drawing.Color.White
        Me.btnTorque.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnTorque.Location = New System.Drawing.Point(0, 0)
        Me.btnTorque.Name = "btnTorque"
        Me.btnTorque.Size = New System.Drawing.Size(80, 50)
        Me.btnTorque.TabIndex = 0
        Me.btnTorque.Value = "0"
        '
        'ControllerUI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnJogRH)
        Me.Controls.Add(Me.btnJogLH)
        Me.Controls.Add(Me.btnSTART)
        Me.Controls.Add(Me.btnStatus)
        Me.Controls.Add(Me.btnSettings)
        Me.Controls.Add(Me.btnReset)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.btnMode)
        Me.Controls.Add(Me.btnDirection)
        Me.Controls.Add(Me.btnCount)
        Me.Controls.Add(Me.Gauge1)
        Me.Controls.Add(Me.btnLimit)
        Me.Controls.Add(Me.btnHighest)
        Me.Controls.Add(Me.btnTorque)
        Me.Name = "ControllerUI"
        Me.Size = New System.Drawing.Size(240, 300)
        Me.Panel1.ResumeLayout(False)
        CType(Me.picLimitDn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picLimitUp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnTorque As TapButton
    Friend WithEvents btnHighest As TapButton
    Friend WithEvents btnLimit As TapButton
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Gauge1 As Gauge
    Friend WithEvents btnMode As TapButton
    Friend WithEvents btnDirection As TapButton
    Friend WithEvents btnCount As TapButton
    Friend WithEvents btnBack As TapButton
    Friend WithEvents btnStatus As TapButton
    Friend WithEvents btnReset As TapButton
    Friend WithEvents btnSettings As TapButton
    Friend WithEvents btnSTART As TapButton
    Friend WithEvents btnJogLH As TapButton
    Friend WithEvents btnJogRH As TapButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents picLimitUp As System.Windows.Forms.PictureBox
    Friend WithEvents picLimitDn As System.Windows.Forms.PictureBox
    Friend WithEvents Timer2 As System.Windows.Forms.Timer

End Class
