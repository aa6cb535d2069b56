<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Gauge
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
        Me.lblCaption = New System.Windows.Forms.Label()
        Me.pnlSetPt = New System.Windows.Forms.Panel()
        Me.pnlValue = New System.Windows.Forms.Panel()
        Me.SuspendLayout()
        '
        'lblCaption
        '
        Me.lblCaption.BackColor = System.Drawing.Color.Black
        Me.lblCaption.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCaption.ForeColor = System.Drawing.Color.White
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.TabIndex = 2
        Me.lblCaption.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblCaption.Visible = False
        '
        'pnlSetPt
        '
        Me.pnlSetPt.BackColor = System.Drawing.Color.Blue
        Me.pnlSetPt.Location = New System.Drawing.Point(118, 0)
        Me.pnlSetPt.Name = "pnlSetPt"
        Me.pnlSetPt.Size = New System.Drawing.Size(4, 25)
        Me.pnlSetPt.TabIndex = 1
        '
        'pnlValue
        '
        Me.pnlValue.BackColor = System.Drawing.Color.LimeGreen
        Me.pnlValue.Location = New System.Drawing.Point(0, 0)
        Me.pnlValue.Name = "pnlValue"
        Me.pnlValue.Size = New System.Drawing.Size(60, 25)
        Me.pnlValue.TabIndex = 0
        '
        'Gauge
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.lblCaption)
        Me.Controls.Add(Me.pnlSetPt)
        Me.Controls.Add(Me.pnlValue)
        Me.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Name = "Gauge"
        Me.Size = New System.Drawing.Size(240, 25)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblCaption As System.Windows.Forms.Label
    Friend WithEvents pnlSetPt As System.Windows.Forms.Panel
    Friend WithEvents pnlValue As System.Windows.Forms.Panel

End Class
