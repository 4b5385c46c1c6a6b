<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AiExtClk
    Inherits System.Windows.Forms.Form

    'Form はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblAinData5 = New System.Windows.Forms.Label
        Me.lblAinData4 = New System.Windows.Forms.Label
        Me.lblAinData3 = New System.Windows.Forms.Label
        Me.lblAinData2 = New System.Windows.Forms.Label
        Me.lblAinData1 = New System.Windows.Forms.Label
        Me.lblAinData0 = New System.Windows.Forms.Label
        Me.txtBdNo = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmdExit = New System.Windows.Forms.Button
        Me.cmdCloseDevice = New System.Windows.Forms.Button
        Me.cmdAiExtClk = New System.Windows.Forms.Button
        Me.cmdLoadRun = New System.Windows.Forms.Button
        Me.cmdOpenDevice = New System.Windows.Forms.Button
        Me.lblStatus = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lblAinData5
        '
        Me.lblAinData5.Location = New System.Drawing.Point(16, 188)
        Me.lblAinData5.Name = "lblAinData5"
        Me.lblAinData5.Size = New System.Drawing.Size(213, 24)
        Me.lblAinData5.TabIndex = 58
        Me.lblAinData5.Text = "Channel 5 = 0000h"
        '
        'lblAinData4
        '
        Me.lblAinData4.Location = New System.Drawing.Point(16, 164)
        Me.lblAinData4.Name = "lblAinData4"
        Me.lblAinData4.Size = New System.Drawing.Size(213, 24)
        Me.lblAinData4.TabIndex = 57
        Me.lblAinData4.Text = "Channel 4 = 0000h"
        '
        'lblAinData3
        '
        Me.lblAinData3.Location = New System.Drawing.Point(16, 140)
        Me.lblAinData3.Name = "lblAinData3"
        Me.lblAinData3.Size = New System.Drawing.Size(213, 24)
        Me.lblAinData3.TabIndex = 56
        Me.lblAinData3.Text = "Channel 3 = 0000h"
        '
        'lblAinData2
        '
        Me.lblAinData2.Location = New System.Drawing.Point(16, 116)
        Me.lblAinData2.Name = "lblAinData2"
        Me.lblAinData2.Size = New System.Drawing.Size(213, 24)
        Me.lblAinData2.TabIndex = 55
        Me.lblAinData2.Text = "Channel 2 = 0000h"
        '
        'lblAinData1
        '
        Me.lblAinData1.Location = New System.Drawing.Point(16, 92)
        Me.lblAinData1.Name = "lblAinData1"
        Me.lblAinData1.Size = New System.Drawing.Size(213, 24)
        Me.lblAinData1.TabIndex = 54
        Me.lblAinData1.Text = "Channel 1 = 0000h"
        '
        'lblAinData0
        '
        Me.lblAinData0.Location = New System.Drawing.Point(16, 68)
        Me.lblAinData0.Name = "lblAinData0"
        Me.lblAinData0.Size = New System.Drawing.Size(213, 24)
        Me.lblAinData0.TabIndex = 53
        Me.lblAinData0.Text = "Channel 0 = 0000h"
        '
        'txtBdNo
        '
        Me.txtBdNo.Font = New System.Drawing.Font("Consolas", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBdNo.Location = New System.Drawing.Point(236, 33)
        Me.txtBdNo.Name = "txtBdNo"
        Me.txtBdNo.Size = New System.Drawing.Size(77, 30)
        Me.txtBdNo.TabIndex = 51
        Me.txtBdNo.Text = "0"
        Me.txtBdNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(236, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 22)
        Me.Label2.TabIndex = 52
        Me.Label2.Text = "Board No."
        '
        'cmdExit
        '
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdExit.Location = New System.Drawing.Point(236, 196)
        Me.cmdExit.Margin = New System.Windows.Forms.Padding(5, 6, 5, 6)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(121, 25)
        Me.cmdExit.TabIndex = 50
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
        Me.cmdCloseDevice.TabIndex = 49
        Me.cmdCloseDevice.Text = "CloseDevice"
        Me.cmdCloseDevice.UseVisualStyleBackColor = True
        '
        'cmdAiExtClk
        '
        Me.cmdAiExtClk.Enabled = False
        Me.cmdAiExtClk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdAiExtClk.Location = New System.Drawing.Point(236, 132)
        Me.cmdAiExtClk.Margin = New System.Windows.Forms.Padding(5, 6, 5, 6)
        Me.cmdAiExtClk.Name = "cmdAiExtClk"
        Me.cmdAiExtClk.Size = New System.Drawing.Size(121, 25)
        Me.cmdAiExtClk.TabIndex = 48
        Me.cmdAiExtClk.Text = "AiExtClk"
        Me.cmdAiExtClk.UseVisualStyleBackColor = True
        '
        'cmdLoadRun
        '
        Me.cmdLoadRun.Enabled = False
        Me.cmdLoadRun.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdLoadRun.Location = New System.Drawing.Point(236, 100)
        Me.cmdLoadRun.Margin = New System.Windows.Forms.Padding(5, 6, 5, 6)
        Me.cmdLoadRun.Name = "cmdLoadRun"
        Me.cmdLoadRun.Size = New System.Drawing.Size(121, 25)
        Me.cmdLoadRun.TabIndex = 47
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
        Me.cmdOpenDevice.TabIndex = 46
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
        Me.lblStatus.TabIndex = 45
        '
        'AiExtClk
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(10.0!, 22.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(361, 273)
        Me.Controls.Add(Me.lblAinData5)
        Me.Controls.Add(Me.lblAinData4)
        Me.Controls.Add(Me.lblAinData3)
        Me.Controls.Add(Me.lblAinData2)
        Me.Controls.Add(Me.lblAinData1)
        Me.Controls.Add(Me.lblAinData0)
        Me.Controls.Add(Me.txtBdNo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdCloseDevice)
        Me.Controls.Add(Me.cmdAiExtClk)
        Me.Controls.Add(Me.cmdLoadRun)
        Me.Controls.Add(Me.cmdOpenDevice)
        Me.Controls.Add(Me.lblStatus)
        Me.Font = New System.Drawing.Font("Consolas", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(5, 6, 5, 6)
        Me.Name = "AiExtClk"
        Me.Text = "AiExtClk"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblAinData5 As System.Windows.Forms.Label
    Friend WithEvents lblAinData4 As System.Windows.Forms.Label
    Friend WithEvents lblAinData3 As System.Windows.Forms.Label
    Friend WithEvents lblAinData2 As System.Windows.Forms.Label
    Friend WithEvents lblAinData1 As System.Windows.Forms.Label
    Friend WithEvents lblAinData0 As System.Windows.Forms.Label
    Friend WithEvents txtBdNo As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents cmdCloseDevice As System.Windows.Forms.Button
    Friend WithEvents cmdAiExtClk As System.Windows.Forms.Button
    Friend WithEvents cmdLoadRun As System.Windows.Forms.Button
    Friend WithEvents cmdOpenDevice As System.Windows.Forms.Button
    Friend WithEvents lblStatus As System.Windows.Forms.Label

End Class
