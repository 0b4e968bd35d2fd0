Option Strict On
Option Explicit On


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DTX2BMP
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DTX2BMP))
        Me.btnSelect = New System.Windows.Forms.Button
        Me.btnConvert = New System.Windows.Forms.Button
        Me.btnDisplay = New System.Windows.Forms.Button
        Me.btnFinish = New System.Windows.Forms.Button
        Me.lblLoad = New System.Windows.Forms.Label
        Me.txtLoad = New System.Windows.Forms.TextBox
        Me.txtSave = New System.Windows.Forms.TextBox
        Me.lblSave = New System.Windows.Forms.Label
        Me.picDisplay = New System.Windows.Forms.PictureBox
        Me.pnlDisplay = New System.Windows.Forms.Panel
        Me.dlgLoad = New System.Windows.Forms.OpenFileDialog
        Me.dlgSave = New System.Windows.Forms.SaveFileDialog
        CType(Me.picDisplay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDisplay.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnSelect
        '
        Me.btnSelect.Font = New System.Drawing.Font("ＭＳ 明朝", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSelect.Location = New System.Drawing.Point(31, 24)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(149, 50)
        Me.btnSelect.TabIndex = 0
        Me.btnSelect.Text = "選択"
        Me.btnSelect.UseVisualStyleBackColor = True
        '
        'btnConvert
        '
        Me.btnConvert.Font = New System.Drawing.Font("ＭＳ 明朝", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnConvert.Location = New System.Drawing.Point(194, 24)
        Me.btnConvert.Name = "btnConvert"
        Me.btnConvert.Size = New System.Drawing.Size(149, 50)
        Me.btnConvert.TabIndex = 1
        Me.btnConvert.Text = "変換"
        Me.btnConvert.UseVisualStyleBackColor = True
        '
        'btnDisplay
        '
        Me.btnDisplay.Font = New System.Drawing.Font("ＭＳ 明朝", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnDisplay.Location = New System.Drawing.Point(357, 24)
        Me.btnDisplay.Name = "btnDisplay"
        Me.btnDisplay.Size = New System.Drawing.Size(149, 50)
        Me.btnDisplay.TabIndex = 2
        Me.btnDisplay.Text = "表示"
        Me.btnDisplay.UseVisualStyleBackColor = True
        '
        'btnFinish
        '
        Me.btnFinish.Font = New System.Drawing.Font("ＭＳ 明朝", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnFinish.Location = New System.Drawing.Point(520, 24)
        Me.btnFinish.Name = "btnFinish"
        Me.btnFinish.Size = New System.Drawing.Size(149, 50)
        Me.btnFinish.TabIndex = 3
        Me.btnFinish.Text = "終了"
        Me.btnFinish.UseVisualStyleBackColor = True
        '
        'lblLoad
        '
        Me.lblLoad.Font = New System.Drawing.Font("ＭＳ 明朝", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLoad.Location = New System.Drawing.Point(26, 95)
        Me.lblLoad.Name = "lblLoad"
        Me.lblLoad.Size = New System.Drawing.Size(126, 15)
        Me.lblLoad.TabIndex = 4
        Me.lblLoad.Text = "変換元ファイル"
        '
        'txtLoad
        '
        Me.txtLoad.Font = New System.Drawing.Font("ＭＳ 明朝", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtLoad.Location = New System.Drawing.Point(157, 95)
        Me.txtLoad.Name = "txtLoad"
        Me.txtLoad.Size = New System.Drawing.Size(514, 20)
        Me.txtLoad.TabIndex = 5
        '
        'txtSave
        '
        Me.txtSave.Font = New System.Drawing.Font("ＭＳ 明朝", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSave.Location = New System.Drawing.Point(157, 121)
        Me.txtSave.Name = "txtSave"
        Me.txtSave.Size = New System.Drawing.Size(514, 20)
        Me.txtSave.TabIndex = 7
        '
        'lblSave
        '
        Me.lblSave.Font = New System.Drawing.Font("ＭＳ 明朝", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSave.Location = New System.Drawing.Point(28, 122)
        Me.lblSave.Name = "lblSave"
        Me.lblSave.Size = New System.Drawing.Size(126, 15)
        Me.lblSave.TabIndex = 6
        Me.lblSave.Text = "変換先ファイル"
        '
        'picDisplay
        '
        Me.picDisplay.BackColor = System.Drawing.Color.White
        Me.picDisplay.Location = New System.Drawing.Point(0, 0)
        Me.picDisplay.Name = "picDisplay"
        Me.picDisplay.Size = New System.Drawing.Size(480, 320)
        Me.picDisplay.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picDisplay.TabIndex = 8
        Me.picDisplay.TabStop = False
        '
        'pnlDisplay
        '
        Me.pnlDisplay.AutoScroll = True
        Me.pnlDisplay.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.pnlDisplay.Controls.Add(Me.picDisplay)
        Me.pnlDisplay.Location = New System.Drawing.Point(31, 159)
        Me.pnlDisplay.Name = "pnlDisplay"
        Me.pnlDisplay.Size = New System.Drawing.Size(640, 400)
        Me.pnlDisplay.TabIndex = 9
        '
        'DTX2BMP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(699, 590)
        Me.Controls.Add(Me.pnlDisplay)
        Me.Controls.Add(Me.txtSave)
        Me.Controls.Add(Me.lblSave)
        Me.Controls.Add(Me.txtLoad)
        Me.Controls.Add(Me.lblLoad)
        Me.Controls.Add(Me.btnFinish)
        Me.Controls.Add(Me.btnDisplay)
        Me.Controls.Add(Me.btnConvert)
        Me.Controls.Add(Me.btnSelect)
        Me.Font = New System.Drawing.Font("ＭＳ 明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "DTX2BMP"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DTX → BMP"
        CType(Me.picDisplay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDisplay.ResumeLayout(False)
        Me.pnlDisplay.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnSelect As System.Windows.Forms.Button
    Friend WithEvents btnConvert As System.Windows.Forms.Button
    Friend WithEvents btnDisplay As System.Windows.Forms.Button
    Friend WithEvents btnFinish As System.Windows.Forms.Button
    Friend WithEvents lblLoad As System.Windows.Forms.Label
    Friend WithEvents txtLoad As System.Windows.Forms.TextBox
    Friend WithEvents txtSave As System.Windows.Forms.TextBox
    Friend WithEvents lblSave As System.Windows.Forms.Label
    Friend WithEvents picDisplay As System.Windows.Forms.PictureBox
    Friend WithEvents pnlDisplay As System.Windows.Forms.Panel
    Friend WithEvents dlgLoad As System.Windows.Forms.OpenFileDialog
    Friend WithEvents dlgSave As System.Windows.Forms.SaveFileDialog

End Class
