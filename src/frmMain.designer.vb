<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.txtStatus = New System.Windows.Forms.TextBox()
        Me.grpDMM = New System.Windows.Forms.GroupBox()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnInit = New System.Windows.Forms.Button()
        Me.grpDAQ = New System.Windows.Forms.GroupBox()
        Me.UcDIORead4 = New EvtaLor.ucDIORead()
        Me.UcDIORead3 = New EvtaLor.ucDIORead()
        Me.UcDIORead2 = New EvtaLor.ucDIORead()
        Me.UcDIORead1 = New EvtaLor.ucDIORead()
        Me.DIOTimer = New System.Windows.Forms.Timer(Me.components)
        Me.grpDMM.SuspendLayout()
        Me.grpDAQ.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtStatus
        '
        Me.txtStatus.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStatus.Location = New System.Drawing.Point(12, 100)
        Me.txtStatus.Multiline = True
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.Size = New System.Drawing.Size(667, 363)
        Me.txtStatus.TabIndex = 1
        '
        'grpDMM
        '
        Me.grpDMM.Controls.Add(Me.btnClose)
        Me.grpDMM.Controls.Add(Me.btnInit)
        Me.grpDMM.Location = New System.Drawing.Point(12, 12)
        Me.grpDMM.Name = "grpDMM"
        Me.grpDMM.Size = New System.Drawing.Size(73, 82)
        Me.grpDMM.TabIndex = 5
        Me.grpDMM.TabStop = False
        Me.grpDMM.Text = "DMM"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(6, 44)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(57, 23)
        Me.btnClose.TabIndex = 8
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnInit
        '
        Me.btnInit.Location = New System.Drawing.Point(6, 19)
        Me.btnInit.Name = "btnInit"
        Me.btnInit.Size = New System.Drawing.Size(57, 23)
        Me.btnInit.TabIndex = 5
        Me.btnInit.Text = "Initialize"
        Me.btnInit.UseVisualStyleBackColor = True
        '
        'grpDAQ
        '
        Me.grpDAQ.Controls.Add(Me.UcDIORead4)
        Me.grpDAQ.Controls.Add(Me.UcDIORead3)
        Me.grpDAQ.Controls.Add(Me.UcDIORead2)
        Me.grpDAQ.Controls.Add(Me.UcDIORead1)
        Me.grpDAQ.Location = New System.Drawing.Point(91, 12)
        Me.grpDAQ.Name = "grpDAQ"
        Me.grpDAQ.Size = New System.Drawing.Size(588, 82)
        Me.grpDAQ.TabIndex = 10
        Me.grpDAQ.TabStop = False
        Me.grpDAQ.Text = "DAQ"
        '
        'UcDIORead4
        '
        Me.UcDIORead4.Location = New System.Drawing.Point(442, 12)
        Me.UcDIORead4.Name = "UcDIORead4"
        Me.UcDIORead4.Size = New System.Drawing.Size(140, 55)
        Me.UcDIORead4.TabIndex = 15
        '
        'UcDIORead3
        '
        Me.UcDIORead3.Location = New System.Drawing.Point(298, 12)
        Me.UcDIORead3.Name = "UcDIORead3"
        Me.UcDIORead3.Size = New System.Drawing.Size(140, 55)
        Me.UcDIORead3.TabIndex = 14
        '
        'UcDIORead2
        '
        Me.UcDIORead2.Location = New System.Drawing.Point(152, 12)
        Me.UcDIORead2.Name = "UcDIORead2"
        Me.UcDIORead2.Size = New System.Drawing.Size(140, 55)
        Me.UcDIORead2.TabIndex = 13
        '
        'UcDIORead1
        '
        Me.UcDIORead1.Location = New System.Drawing.Point(6, 12)
        Me.UcDIORead1.Name = "UcDIORead1"
        Me.UcDIORead1.Size = New System.Drawing.Size(140, 55)
        Me.UcDIORead1.TabIndex = 12
        '
        'DIOTimer
        '
        Me.DIOTimer.Enabled = True
        Me.DIOTimer.Interval = 250
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(691, 475)
        Me.Controls.Add(Me.grpDAQ)
        Me.Controls.Add(Me.grpDMM)
        Me.Controls.Add(Me.txtStatus)
        Me.MinimumSize = New System.Drawing.Size(707, 514)
        Me.Name = "frmMain"
        Me.Text = "Keithley 3706A"
        Me.grpDMM.ResumeLayout(False)
        Me.grpDAQ.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtStatus As System.Windows.Forms.TextBox
    Friend WithEvents grpDMM As System.Windows.Forms.GroupBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnInit As System.Windows.Forms.Button
    Friend WithEvents grpDAQ As System.Windows.Forms.GroupBox
    Friend WithEvents DIOTimer As System.Windows.Forms.Timer
    Friend WithEvents UcDIORead4 As ucDIORead
    Friend WithEvents UcDIORead3 As ucDIORead
    Friend WithEvents UcDIORead2 As ucDIORead
    Friend WithEvents UcDIORead1 As ucDIORead
End Class
