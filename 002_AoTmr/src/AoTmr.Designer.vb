<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AoTmr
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
        Me.txtAmp = New System.Windows.Forms.TextBox
        Me.txtPeriod = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtBdNo = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmdExit = New System.Windows.Forms.Button
        Me.cmdCloseDevice = New System.Windows.Forms.Button
        Me.cmdAoTmr = New System.Windows.Forms.Button
        Me.cmdLoadRun = New System.Windows.Forms.Button
        Me.cmdOpenDevice = New System.Windows.Forms.Button
        Me.lblStatus = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'txtAmp
        '
        Me.txtAmp.Location = New System.Drawing.Point(63, 151)
        Me.txtAmp.Name = "txtAmp"
        Me.txtAmp.Size = New System.Drawing.Size(81, 30)
        Me.txtAmp.TabIndex = 43
        Me.txtAmp.Text = "5.0"
        Me.txtAmp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPeriod
        '
        Me.txtPeriod.Location = New System.Drawing.Point(63, 89)
        Me.txtPeriod.Name = "txtPeriod"
        Me.txtPeriod.Size = New System.Drawing.Size(81, 30)
        Me.txtPeriod.TabIndex = 42
        Me.txtPeriod.Text = "100"
        Me.txtPeriod.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(20, 126)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(170, 22)
        Me.Label3.TabIndex = 39
        Me.Label3.Text = "Output Amplitude"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(140, 22)
        Me.Label1.TabIndex = 38
        Me.Label1.Text = "Output Period"
        '
        'txtBdNo
        '
        Me.txtBdNo.Font = New System.Drawing.Font("Consolas", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBdNo.Location = New System.Drawing.Point(236, 33)
        Me.txtBdNo.Name = "txtBdNo"
        Me.txtBdNo.Size = New System.Drawing.Size(77, 26)
        Me.txtBdNo.TabIndex = 36
        Me.txtBdNo.Text = "0"
        Me.txtBdNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(236, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 22)
        Me.Label2.TabIndex = 37
        Me.Label2.Text = "Board No."
        '
        'cmdExit
        '
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdExit.Location = New System.Drawing.Point(236, 196)
        Me.cmdExit.Margin = New System.Windows.Forms.Padding(5, 6, 5, 6)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(121, 25)
        Me.cmdExit.TabIndex = 35
        Me.cmdExit.Text = "EXIT"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'cmdCloseDevice
        '
        Me.cmdCloseDevice.Enabled = False
        Me.cmdCloseDevice.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCloseDevice.Location = New System.Drawing.Point(236, 164)
        Me.cmdCloseDevice.Margin = New System.Windows.Forms.Padding(5, 6, 5, 6)
        Me.cmdCloseDevice.Name = "cmdCloseDevice"
        Me.cmdCloseDevice.Size = New System.Drawing.Size(121, 25)
        Me.cmdCloseDevice.TabIndex = 34
        Me.cmdCloseDevice.Text = "CloseDevice"
        Me.cmdCloseDevice.UseVisualStyleBackColor = True
        '
        'cmdAoTmr
        '
        Me.cmdAoTmr.Enabled = False
        Me.cmdAoTmr.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdAoTmr.Location = New System.Drawing.Point(236, 132)
        Me.cmdAoTmr.Margin = New System.Windows.Forms.Padding(5, 6, 5, 6)
        Me.cmdAoTmr.Name = "cmdAoTmr"
        Me.cmdAoTmr.Size = New System.Drawing.Size(121, 25)
        Me.cmdAoTmr.TabIndex = 33
        Me.cmdAoTmr.Text = "AoTmr"
        Me.cmdAoTmr.UseVisualStyleBackColor = True
        '
        'cmdLoadRun
        '
        Me.cmdLoadRun.Enabled = False
        Me.cmdLoadRun.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdLoadRun.Location = New System.Drawing.Point(236, 100)
        Me.cmdLoadRun.Margin = New System.Windows.Forms.Padding(5, 6, 5, 6)
        Me.cmdLoadRun.Name = "cmdLoadRun"
        Me.cmdLoadRun.Size = New System.Drawing.Size(121, 25)
        Me.cmdLoadRun.TabIndex = 32
        Me.cmdLoadRun.Text = "Load && Run"
        Me.cmdLoadRun.UseVisualStyleBackColor = True
        '
        'cmdOpenDevice
        '
        Me.cmdOpenDevice.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOpenDevice.Location = New System.Drawing.Point(236, 68)
        Me.cmdOpenDevice.Margin = New System.Windows.Forms.Padding(5, 6, 5, 6)
        Me.cmdOpenDevice.Name = "cmdOpenDevice"
        Me.cmdOpenDevice.Size = New System.Drawing.Size(121, 25)
        Me.cmdOpenDevice.TabIndex = 31
        Me.cmdOpenDevice.Text = "OpenDevice"
        Me.cmdOpenDevice.UseVisualStyleBackColor = True
        '
        'lblStatus
        '
        Me.lblStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblStatus.Font = New System.Drawing.Font("Consolas", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.Location = New System.Drawing.Point(-5, 248)
        Me.lblStatus.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(369, 25)
        Me.lblStatus.TabIndex = 30
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(150, 92)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(70, 22)
        Me.Label4.TabIndex = 44
        Me.Label4.Text = "[usec]"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(150, 154)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 22)
        Me.Label5.TabIndex = 45
        Me.Label5.Text = "[V]"
        '
        'AoTmr
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(10.0!, 22.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(361, 273)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtAmp)
        Me.Controls.Add(Me.txtPeriod)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtBdNo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdCloseDevice)
        Me.Controls.Add(Me.cmdAoTmr)
        Me.Controls.Add(Me.cmdLoadRun)
        Me.Controls.Add(Me.cmdOpenDevice)
        Me.Controls.Add(Me.lblStatus)
        Me.Font = New System.Drawing.Font("Consolas", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(5, 6, 5, 6)
        Me.Name = "AoTmr"
        Me.Text = "AORpt"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtAmp As System.Windows.Forms.TextBox
    Friend WithEvents txtPeriod As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtBdNo As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents cmdCloseDevice As System.Windows.Forms.Button
    Friend WithEvents cmdAoTmr As System.Windows.Forms.Button
    Friend WithEvents cmdLoadRun As System.Windows.Forms.Button
    Friend WithEvents cmdOpenDevice As System.Windows.Forms.Button
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label

End Class
