<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form3
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form3))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.OpenFile1 = New System.Windows.Forms.OpenFileDialog()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.開啟OToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.儲存SToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.重讀ToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.PicSize = New System.Windows.Forms.Label()
        Me.HScrollBar1 = New System.Windows.Forms.HScrollBar()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(0, 0)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 187
        Me.PictureBox1.TabStop = False
        '
        'OpenFile1
        '
        Me.OpenFile1.Filter = "支援的檔案|*.BMP;*.JPG;*.GIF;*.PNG|BMP|*.BMP|JPG|*.JPG|GIF|*.GIF|PNG|*.PNG"
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 25)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(832, 619)
        Me.Panel1.TabIndex = 200
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.開啟OToolStripButton, Me.儲存SToolStripButton, Me.toolStripSeparator, Me.重讀ToolStripButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(832, 25)
        Me.ToolStrip1.TabIndex = 199
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        '開啟OToolStripButton
        '
        Me.開啟OToolStripButton.Image = CType(resources.GetObject("開啟OToolStripButton.Image"), System.Drawing.Image)
        Me.開啟OToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.開啟OToolStripButton.Name = "開啟OToolStripButton"
        Me.開啟OToolStripButton.Size = New System.Drawing.Size(70, 22)
        Me.開啟OToolStripButton.Text = "開啟(&O)"
        '
        '儲存SToolStripButton
        '
        Me.儲存SToolStripButton.Enabled = False
        Me.儲存SToolStripButton.Image = CType(resources.GetObject("儲存SToolStripButton.Image"), System.Drawing.Image)
        Me.儲存SToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.儲存SToolStripButton.Name = "儲存SToolStripButton"
        Me.儲存SToolStripButton.Size = New System.Drawing.Size(67, 22)
        Me.儲存SToolStripButton.Text = "儲存(&S)"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(6, 25)
        '
        '重讀ToolStripButton
        '
        Me.重讀ToolStripButton.Enabled = False
        Me.重讀ToolStripButton.Image = CType(resources.GetObject("重讀ToolStripButton.Image"), System.Drawing.Image)
        Me.重讀ToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.重讀ToolStripButton.Name = "重讀ToolStripButton"
        Me.重讀ToolStripButton.Size = New System.Drawing.Size(52, 22)
        Me.重讀ToolStripButton.Text = "重讀"
        '
        'PicSize
        '
        Me.PicSize.BackColor = System.Drawing.SystemColors.Control
        Me.PicSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PicSize.Cursor = System.Windows.Forms.Cursors.Default
        Me.PicSize.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PicSize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PicSize.Location = New System.Drawing.Point(0, 644)
        Me.PicSize.Name = "PicSize"
        Me.PicSize.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.PicSize.Size = New System.Drawing.Size(832, 22)
        Me.PicSize.TabIndex = 198
        Me.PicSize.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'HScrollBar1
        '
        Me.HScrollBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.HScrollBar1.Enabled = False
        Me.HScrollBar1.LargeChange = 1
        Me.HScrollBar1.Location = New System.Drawing.Point(0, 666)
        Me.HScrollBar1.Maximum = 4000
        Me.HScrollBar1.Name = "HScrollBar1"
        Me.HScrollBar1.Size = New System.Drawing.Size(832, 20)
        Me.HScrollBar1.TabIndex = 197
        '
        'Form3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(832, 686)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.PicSize)
        Me.Controls.Add(Me.HScrollBar1)
        Me.Name = "Form3"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "頭像生成"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents OpenFile1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents PicSize As System.Windows.Forms.Label
    Friend WithEvents HScrollBar1 As System.Windows.Forms.HScrollBar
    Friend WithEvents 開啟OToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents 儲存SToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 重讀ToolStripButton As System.Windows.Forms.ToolStripButton
End Class
