<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucDIORead
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.DIOChannelGroup = New System.Windows.Forms.GroupBox()
        Me.Label0 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LED1 = New System.Windows.Forms.Panel()
        Me.LED7 = New System.Windows.Forms.Panel()
        Me.LED6 = New System.Windows.Forms.Panel()
        Me.LED5 = New System.Windows.Forms.Panel()
        Me.LED4 = New System.Windows.Forms.Panel()
        Me.LED3 = New System.Windows.Forms.Panel()
        Me.LED2 = New System.Windows.Forms.Panel()
        Me.LED0 = New System.Windows.Forms.Panel()
        Me.DIOChannelGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'DIOChannelGroup
        '
        Me.DIOChannelGroup.Controls.Add(Me.Label0)
        Me.DIOChannelGroup.Controls.Add(Me.Label7)
        Me.DIOChannelGroup.Controls.Add(Me.Label6)
        Me.DIOChannelGroup.Controls.Add(Me.Label5)
        Me.DIOChannelGroup.Controls.Add(Me.Label4)
        Me.DIOChannelGroup.Controls.Add(Me.Label3)
        Me.DIOChannelGroup.Controls.Add(Me.Label2)
        Me.DIOChannelGroup.Controls.Add(Me.Label1)
        Me.DIOChannelGroup.Controls.Add(Me.LED1)
        Me.DIOChannelGroup.Controls.Add(Me.LED7)
        Me.DIOChannelGroup.Controls.Add(Me.LED6)
        Me.DIOChannelGroup.Controls.Add(Me.LED5)
        Me.DIOChannelGroup.Controls.Add(Me.LED4)
        Me.DIOChannelGroup.Controls.Add(Me.LED3)
        Me.DIOChannelGroup.Controls.Add(Me.LED2)
        Me.DIOChannelGroup.Controls.Add(Me.LED0)
        Me.DIOChannelGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DIOChannelGroup.Location = New System.Drawing.Point(0, 0)
        Me.DIOChannelGroup.Name = "DIOChannelGroup"
        Me.DIOChannelGroup.Size = New System.Drawing.Size(140, 55)
        Me.DIOChannelGroup.TabIndex = 1
        Me.DIOChannelGroup.TabStop = False
        Me.DIOChannelGroup.Text = "1001"
        '
        'Label0
        '
        Me.Label0.AutoSize = True
        Me.Label0.Location = New System.Drawing.Point(120, 14)
        Me.Label0.Name = "Label0"
        Me.Label0.Size = New System.Drawing.Size(13, 13)
        Me.Label0.TabIndex = 69
        Me.Label0.Text = "0"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(8, 14)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(13, 13)
        Me.Label7.TabIndex = 68
        Me.Label7.Text = "7"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(24, 14)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(13, 13)
        Me.Label6.TabIndex = 67
        Me.Label6.Text = "6"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(40, 14)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(13, 13)
        Me.Label5.TabIndex = 66
        Me.Label5.Text = "5"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(56, 14)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(13, 13)
        Me.Label4.TabIndex = 65
        Me.Label4.Text = "4"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(72, 14)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(13, 13)
        Me.Label3.TabIndex = 64
        Me.Label3.Text = "3"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(88, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(13, 13)
        Me.Label2.TabIndex = 63
        Me.Label2.Text = "2"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(104, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(13, 13)
        Me.Label1.TabIndex = 62
        Me.Label1.Text = "1"
        '
        'LED1
        '
        Me.LED1.BackColor = System.Drawing.SystemColors.Control
        Me.LED1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LED1.Location = New System.Drawing.Point(102, 30)
        Me.LED1.Name = "LED1"
        Me.LED1.Size = New System.Drawing.Size(12, 12)
        Me.LED1.TabIndex = 38
        '
        'LED7
        '
        Me.LED7.BackColor = System.Drawing.SystemColors.Control
        Me.LED7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LED7.Location = New System.Drawing.Point(6, 30)
        Me.LED7.Name = "LED7"
        Me.LED7.Size = New System.Drawing.Size(12, 12)
        Me.LED7.TabIndex = 61
        '
        'LED6
        '
        Me.LED6.BackColor = System.Drawing.SystemColors.Control
        Me.LED6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LED6.Location = New System.Drawing.Point(22, 30)
        Me.LED6.Name = "LED6"
        Me.LED6.Size = New System.Drawing.Size(12, 12)
        Me.LED6.TabIndex = 60
        '
        'LED5
        '
        Me.LED5.BackColor = System.Drawing.SystemColors.Control
        Me.LED5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LED5.Location = New System.Drawing.Point(38, 30)
        Me.LED5.Name = "LED5"
        Me.LED5.Size = New System.Drawing.Size(12, 12)
        Me.LED5.TabIndex = 59
        '
        'LED4
        '
        Me.LED4.BackColor = System.Drawing.SystemColors.Control
        Me.LED4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LED4.Location = New System.Drawing.Point(54, 30)
        Me.LED4.Name = "LED4"
        Me.LED4.Size = New System.Drawing.Size(12, 12)
        Me.LED4.TabIndex = 58
        '
        'LED3
        '
        Me.LED3.BackColor = System.Drawing.SystemColors.Control
        Me.LED3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LED3.Location = New System.Drawing.Point(70, 30)
        Me.LED3.Name = "LED3"
        Me.LED3.Size = New System.Drawing.Size(12, 12)
        Me.LED3.TabIndex = 57
        '
        'LED2
        '
        Me.LED2.BackColor = System.Drawing.SystemColors.Control
        Me.LED2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LED2.Location = New System.Drawing.Point(86, 30)
        Me.LED2.Name = "LED2"
        Me.LED2.Size = New System.Drawing.Size(12, 12)
        Me.LED2.TabIndex = 56
        '
        'LED0
        '
        Me.LED0.BackColor = System.Drawing.SystemColors.Control
        Me.LED0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LED0.Location = New System.Drawing.Point(118, 30)
        Me.LED0.Name = "LED0"
        Me.LED0.Size = New System.Drawing.Size(12, 12)
        Me.LED0.TabIndex = 54
        '
        'ucDIORead
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.DIOChannelGroup)
        Me.Name = "ucDIORead"
        Me.Size = New System.Drawing.Size(140, 55)
        Me.DIOChannelGroup.ResumeLayout(False)
        Me.DIOChannelGroup.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents DIOChannelGroup As System.Windows.Forms.GroupBox
    Friend WithEvents Label0 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LED1 As System.Windows.Forms.Panel
    Friend WithEvents LED7 As System.Windows.Forms.Panel
    Friend WithEvents LED6 As System.Windows.Forms.Panel
    Friend WithEvents LED5 As System.Windows.Forms.Panel
    Friend WithEvents LED4 As System.Windows.Forms.Panel
    Friend WithEvents LED3 As System.Windows.Forms.Panel
    Friend WithEvents LED2 As System.Windows.Forms.Panel
    Friend WithEvents LED0 As System.Windows.Forms.Panel
End Class
