<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmUpdate
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmUpdate))
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblSoftName = New System.Windows.Forms.Label
        Me.lblOldVerID = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblNewVerID = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.lblFileCount = New System.Windows.Forms.Label
        Me.btnUpdate = New System.Windows.Forms.Button
        Me.btnExit = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.dbgFile = New System.Windows.Forms.DataGridView
        Me.FileID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FileName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FileVer = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FileStatus = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FileURL = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SavePath = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblDownLoadMsg = New System.Windows.Forms.Label
        Me.pbDownLoad = New System.Windows.Forms.ProgressBar
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dbgFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(205, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 12)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "软件名称:"
        '
        'lblSoftName
        '
        Me.lblSoftName.AutoSize = True
        Me.lblSoftName.ForeColor = System.Drawing.Color.Blue
        Me.lblSoftName.Location = New System.Drawing.Point(265, 13)
        Me.lblSoftName.Name = "lblSoftName"
        Me.lblSoftName.Size = New System.Drawing.Size(0, 12)
        Me.lblSoftName.TabIndex = 2
        '
        'lblOldVerID
        '
        Me.lblOldVerID.AutoSize = True
        Me.lblOldVerID.ForeColor = System.Drawing.Color.Blue
        Me.lblOldVerID.Location = New System.Drawing.Point(473, 13)
        Me.lblOldVerID.Name = "lblOldVerID"
        Me.lblOldVerID.Size = New System.Drawing.Size(0, 12)
        Me.lblOldVerID.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(412, 13)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(59, 12)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "当前版本:"
        '
        'lblNewVerID
        '
        Me.lblNewVerID.AutoSize = True
        Me.lblNewVerID.ForeColor = System.Drawing.Color.Blue
        Me.lblNewVerID.Location = New System.Drawing.Point(265, 37)
        Me.lblNewVerID.Name = "lblNewVerID"
        Me.lblNewVerID.Size = New System.Drawing.Size(0, 12)
        Me.lblNewVerID.TabIndex = 7
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(205, 37)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(59, 12)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "最新版本:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(400, 37)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(71, 12)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "更新文件数:"
        '
        'lblFileCount
        '
        Me.lblFileCount.AutoSize = True
        Me.lblFileCount.ForeColor = System.Drawing.Color.Blue
        Me.lblFileCount.Location = New System.Drawing.Point(473, 37)
        Me.lblFileCount.Name = "lblFileCount"
        Me.lblFileCount.Size = New System.Drawing.Size(11, 12)
        Me.lblFileCount.TabIndex = 9
        Me.lblFileCount.Text = "0"
        '
        'btnUpdate
        '
        Me.btnUpdate.Location = New System.Drawing.Point(202, 350)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(83, 32)
        Me.btnUpdate.TabIndex = 11
        Me.btnUpdate.Text = "更新(&U)"
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(542, 350)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(82, 32)
        Me.btnExit.TabIndex = 12
        Me.btnExit.Text = "退出(&X)"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Enabled = False
        Me.btnCancel.Location = New System.Drawing.Point(290, 350)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(83, 32)
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Text = "取消(&C)"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.BackgroundImage = My.Resources.Resources.back2
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox1.Image = My.Resources.Resources.download_mb5ucom
        Me.PictureBox1.Location = New System.Drawing.Point(6, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(188, 369)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'dbgFile
        '
        Me.dbgFile.AllowUserToAddRows = False
        Me.dbgFile.AllowUserToDeleteRows = False
        Me.dbgFile.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dbgFile.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dbgFile.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dbgFile.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.FileID, Me.FileName, Me.FileVer, Me.FileStatus, Me.FileURL, Me.SavePath})
        Me.dbgFile.Location = New System.Drawing.Point(207, 65)
        Me.dbgFile.Name = "dbgFile"
        Me.dbgFile.ReadOnly = True
        Me.dbgFile.RowHeadersVisible = False
        Me.dbgFile.RowTemplate.Height = 23
        Me.dbgFile.Size = New System.Drawing.Size(417, 203)
        Me.dbgFile.TabIndex = 14
        '
        'FileID
        '
        Me.FileID.HeaderText = "序号"
        Me.FileID.Name = "FileID"
        Me.FileID.ReadOnly = True
        Me.FileID.Width = 40
        '
        'FileName
        '
        Me.FileName.HeaderText = "文件名称"
        Me.FileName.Name = "FileName"
        Me.FileName.ReadOnly = True
        Me.FileName.Width = 150
        '
        'FileVer
        '
        Me.FileVer.HeaderText = "版本号"
        Me.FileVer.Name = "FileVer"
        Me.FileVer.ReadOnly = True
        Me.FileVer.Width = 120
        '
        'FileStatus
        '
        Me.FileStatus.HeaderText = "状态"
        Me.FileStatus.Name = "FileStatus"
        Me.FileStatus.ReadOnly = True
        Me.FileStatus.Width = 80
        '
        'FileURL
        '
        Me.FileURL.HeaderText = "下载地址"
        Me.FileURL.Name = "FileURL"
        Me.FileURL.ReadOnly = True
        Me.FileURL.Visible = False
        '
        'SavePath
        '
        Me.SavePath.HeaderText = "保存路径"
        Me.SavePath.Name = "SavePath"
        Me.SavePath.ReadOnly = True
        Me.SavePath.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblDownLoadMsg)
        Me.GroupBox1.Controls.Add(Me.pbDownLoad)
        Me.GroupBox1.Location = New System.Drawing.Point(207, 274)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(417, 70)
        Me.GroupBox1.TabIndex = 15
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "完成进度"
        '
        'lblDownLoadMsg
        '
        Me.lblDownLoadMsg.AutoSize = True
        Me.lblDownLoadMsg.ForeColor = System.Drawing.Color.Blue
        Me.lblDownLoadMsg.Location = New System.Drawing.Point(32, 21)
        Me.lblDownLoadMsg.Name = "lblDownLoadMsg"
        Me.lblDownLoadMsg.Size = New System.Drawing.Size(59, 12)
        Me.lblDownLoadMsg.TabIndex = 1
        Me.lblDownLoadMsg.Text = "正在下载:"
        '
        'pbDownLoad
        '
        Me.pbDownLoad.Location = New System.Drawing.Point(12, 39)
        Me.pbDownLoad.Name = "pbDownLoad"
        Me.pbDownLoad.Size = New System.Drawing.Size(396, 16)
        Me.pbDownLoad.TabIndex = 0
        '
        'FrmUpdate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(636, 390)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.dbgFile)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnUpdate)
        Me.Controls.Add(Me.lblFileCount)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lblNewVerID)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lblOldVerID)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblSoftName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmUpdate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "宇通软件更新程序"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dbgFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblSoftName As System.Windows.Forms.Label
    Friend WithEvents lblOldVerID As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblNewVerID As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblFileCount As System.Windows.Forms.Label
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents dbgFile As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents pbDownLoad As System.Windows.Forms.ProgressBar
    Friend WithEvents lblDownLoadMsg As System.Windows.Forms.Label
    Friend WithEvents FileID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FileName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FileVer As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FileStatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FileURL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SavePath As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
