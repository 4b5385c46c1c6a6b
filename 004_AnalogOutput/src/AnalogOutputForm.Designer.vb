<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AnalogOutputForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtAO3 = New System.Windows.Forms.TextBox
        Me.txtAO2 = New System.Windows.Forms.TextBox
        Me.txtAO1 = New System.Windows.Forms.TextBox
        Me.txtAO0 = New System.Windows.Forms.TextBox
        Me.lblAIO3 = New System.Windows.Forms.Label
        Me.lblAIO2 = New System.Windows.Forms.Label
        Me.lblAIO1 = New System.Windows.Forms.Label
        Me.lblAIO0 = New System.Windows.Forms.Label
        Me.txtBdNo = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmdExit = New System.Windows.Forms.Button
        Me.cmdCloseDevice = New System.Windows.Forms.Button
        Me.cmdAo = New System.Windows.Forms.Button
        Me.cmdLoadRun = New System.Windows.Forms.Button
        Me.cmdOpenDevice = New System.Windows.Forms.Button
        Me.lblStatus = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'txtAO3
        '
        Me.txtAO3.Location = New System.Drawing.Point(135, 155)
        Me.txtAO3.Name = "txtAO3"
        Me.txtAO3.Size = New System.Drawing.Size(81, 30)
        Me.txtAO3.TabIndex = 45
        Me.txtAO3.Text = "0.000"
        Me.txtAO3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtAO2
        '
        Me.txtAO2.Location = New System.Drawing.Point(135, 125)
        Me.txtAO2.Name = "txtAO2"
        Me.txtAO2.Size = New System.Drawing.Size(81, 30)
        Me.txtAO2.TabIndex = 44
        Me.txtAO2.Text = "0.000"
        Me.txtAO2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtAO1
        '
        Me.txtAO1.Location = New System.Drawing.Point(135, 95)
        Me.txtAO1.Name = "txtAO1"
        Me.txtAO1.Size = New System.Drawing.Size(81, 30)
        Me.txtAO1.TabIndex = 43
        Me.txtAO1.Text = "0.000"
        Me.txtAO1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtAO0
        '
        Me.txtAO0.Location = New System.Drawing.Point(135, 65)
        Me.txtAO0.Name = "txtAO0"
        Me.txtAO0.Size = New System.Drawing.Size(81, 30)
        Me.txtAO0.TabIndex = 42
        Me.txtAO0.Text = "0.000"
        Me.txtAO0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblAIO3
        '
        Me.lblAIO3.Location = New System.Drawing.Point(16, 158)
        Me.lblAIO3.Name = "lblAIO3"
        Me.lblAIO3.Size = New System.Drawing.Size(220, 24)
        Me.lblAIO3.TabIndex = 41
        Me.lblAIO3.Text = "Channel 3 =         V"
        '
        'lblAIO2
        '
        Me.lblAIO2.Location = New System.Drawing.Point(16, 128)
        Me.lblAIO2.Name = "lblAIO2"
        Me.lblAIO2.Size = New System.Drawing.Size(220, 24)
        Me.lblAIO2.TabIndex = 40
        Me.lblAIO2.Text = "Channel 2 =         V"
        '
        'lblAIO1
        '
        Me.lblAIO1.Location = New System.Drawing.Point(16, 98)
        Me.lblAIO1.Name = "lblAIO1"
        Me.lblAIO1.Size = New System.Drawing.Size(220, 24)
        Me.lblAIO1.TabIndex = 39
        Me.lblAIO1.Text = "Channel 1 =         V"
        '
        'lblAIO0
        '
        Me.lblAIO0.Location = New System.Drawing.Point(16, 68)
        Me.lblAIO0.Name = "lblAIO0"
        Me.lblAIO0.Size = New System.Drawing.Size(220, 24)
        Me.lblAIO0.TabIndex = 38
        Me.lblAIO0.Text = "Channel 0 =         V"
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
        'cmdAo
        '
        Me.cmdAo.Enabled = False
        Me.cmdAo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdAo.Location = New System.Drawing.Point(236, 132)
        Me.cmdAo.Margin = New System.Windows.Forms.Padding(5, 6, 5, 6)
        Me.cmdAo.Name = "cmdAo"
        Me.cmdAo.Size = New System.Drawing.Size(121, 25)
        Me.cmdAo.TabIndex = 33
        Me.cmdAo.Text = "Ao"
        Me.cmdAo.UseVisualStyleBackColor = True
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
        Me.lblStatus.Location = New System.Drawing.Point(-4, 248)
        Me.lblStatus.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(369, 25)
        Me.lblStatus.TabIndex = 30
        '
        'Ao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(10.0!, 22.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(361, 273)
        Me.Controls.Add(Me.txtAO3)
        Me.Controls.Add(Me.txtAO2)
        Me.Controls.Add(Me.txtAO1)
        Me.Controls.Add(Me.txtAO0)
        Me.Controls.Add(Me.lblAIO3)
        Me.Controls.Add(Me.lblAIO2)
        Me.Controls.Add(Me.lblAIO1)
        Me.Controls.Add(Me.lblAIO0)
        Me.Controls.Add(Me.txtBdNo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdCloseDevice)
        Me.Controls.Add(Me.cmdAo)
        Me.Controls.Add(Me.cmdLoadRun)
        Me.Controls.Add(Me.cmdOpenDevice)
        Me.Controls.Add(Me.lblStatus)
        Me.Font = New System.Drawing.Font("Consolas", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(5, 6, 5, 6)
        Me.Name = "Ao"
        Me.Text = "Ao"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtAO3 As System.Windows.Forms.TextBox
    Friend WithEvents txtAO2 As System.Windows.Forms.TextBox
    Friend WithEvents txtAO1 As System.Windows.Forms.TextBox
    Friend WithEvents txtAO0 As System.Windows.Forms.TextBox
    Friend WithEvents lblAIO3 As System.Windows.Forms.Label
    Friend WithEvents lblAIO2 As System.Windows.Forms.Label
    Friend WithEvents lblAIO1 As System.Windows.Forms.Label
    Friend WithEvents lblAIO0 As System.Windows.Forms.Label
    Friend WithEvents txtBdNo As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents cmdCloseDevice As System.Windows.Forms.Button
    Friend WithEvents cmdAo As System.Windows.Forms.Button
    Friend WithEvents cmdLoadRun As System.Windows.Forms.Button
    Friend WithEvents cmdOpenDevice As System.Windows.Forms.Button
    Friend WithEvents lblStatus As System.Windows.Forms.Label

End Class
