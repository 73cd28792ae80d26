<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDownload900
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDownload900))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblBaud = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.picEDM900 = New System.Windows.Forms.PictureBox
        Me.picVM = New System.Windows.Forms.PictureBox
        Me.TrackBar1 = New System.Windows.Forms.TrackBar
        Me.btnALL = New System.Windows.Forms.Button
        Me.btnNew = New System.Windows.Forms.Button
        Me.chbNegotiate = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.pnlDataFolder = New System.Windows.Forms.Panel
        Me.btnBacktoMain = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtDataFolder = New System.Windows.Forms.TextBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.lstStatus = New System.Windows.Forms.ListBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox1.SuspendLayout()
        CType(Me.picEDM900, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picVM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDataFolder.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblBaud)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.picEDM900)
        Me.GroupBox1.Controls.Add(Me.picVM)
        Me.GroupBox1.Controls.Add(Me.TrackBar1)
        Me.GroupBox1.Controls.Add(Me.btnALL)
        Me.GroupBox1.Controls.Add(Me.btnNew)
        Me.GroupBox1.Controls.Add(Me.chbNegotiate)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.White
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(526, 184)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Instructions"
        '
        'lblBaud
        '
        Me.lblBaud.AutoSize = True
        Me.lblBaud.BackColor = System.Drawing.Color.White
        Me.lblBaud.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBaud.ForeColor = System.Drawing.Color.Black
        Me.lblBaud.Location = New System.Drawing.Point(97, 96)
        Me.lblBaud.Name = "lblBaud"
        Me.lblBaud.Size = New System.Drawing.Size(45, 18)
        Me.lblBaud.TabIndex = 9
        Me.lblBaud.Text = "19200"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(161, 96)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 16)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "115200"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(37, 96)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(36, 16)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "4800"
        '
        'picEDM900
        '
        Me.picEDM900.Image = CType(resources.GetObject("picEDM900.Image"), System.Drawing.Image)
        Me.picEDM900.Location = New System.Drawing.Point(380, 32)
        Me.picEDM900.Name = "picEDM900"
        Me.picEDM900.Size = New System.Drawing.Size(130, 100)
        Me.picEDM900.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picEDM900.TabIndex = 6
        Me.picEDM900.TabStop = False
        '
        'picVM
        '
        Me.picVM.Image = CType(resources.GetObject("picVM.Image"), System.Drawing.Image)
        Me.picVM.Location = New System.Drawing.Point(394, 32)
        Me.picVM.Name = "picVM"
        Me.picVM.Size = New System.Drawing.Size(115, 100)
        Me.picVM.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picVM.TabIndex = 5
        Me.picVM.TabStop = False
        '
        'TrackBar1
        '
        Me.TrackBar1.LargeChange = 100
        Me.TrackBar1.Location = New System.Drawing.Point(35, 115)
        Me.TrackBar1.Maximum = 115200
        Me.TrackBar1.Minimum = 4800
        Me.TrackBar1.Name = "TrackBar1"
        Me.TrackBar1.Size = New System.Drawing.Size(160, 45)
        Me.TrackBar1.SmallChange = 10
        Me.TrackBar1.TabIndex = 4
        Me.TrackBar1.TickStyle = System.Windows.Forms.TickStyle.None
        Me.TrackBar1.Value = 19200
        '
        'btnALL
        '
        Me.btnALL.ForeColor = System.Drawing.Color.Black
        Me.btnALL.Location = New System.Drawing.Point(260, 99)
        Me.btnALL.Name = "btnALL"
        Me.btnALL.Size = New System.Drawing.Size(90, 28)
        Me.btnALL.TabIndex = 3
        Me.btnALL.Text = "Dump ALL"
        Me.btnALL.UseVisualStyleBackColor = True
        '
        'btnNew
        '
        Me.btnNew.ForeColor = System.Drawing.Color.Black
        Me.btnNew.Location = New System.Drawing.Point(260, 65)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(90, 28)
        Me.btnNew.TabIndex = 2
        Me.btnNew.Text = "Dump NEW"
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'chbNegotiate
        '
        Me.chbNegotiate.AutoSize = True
        Me.chbNegotiate.Checked = True
        Me.chbNegotiate.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chbNegotiate.Location = New System.Drawing.Point(40, 65)
        Me.chbNegotiate.Name = "chbNegotiate"
        Me.chbNegotiate.Size = New System.Drawing.Size(155, 20)
        Me.chbNegotiate.TabIndex = 1
        Me.chbNegotiate.Text = "Negotiate COM speed"
        Me.chbNegotiate.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(37, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(298, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Please Click ""Dump NEW"" or ""Dump ALL"" button."
        '
        'pnlDataFolder
        '
        Me.pnlDataFolder.Controls.Add(Me.btnBacktoMain)
        Me.pnlDataFolder.Controls.Add(Me.Label6)
        Me.pnlDataFolder.Controls.Add(Me.txtDataFolder)
        Me.pnlDataFolder.Controls.Add(Me.TextBox1)
        Me.pnlDataFolder.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlDataFolder.Location = New System.Drawing.Point(12, 211)
        Me.pnlDataFolder.Name = "pnlDataFolder"
        Me.pnlDataFolder.Size = New System.Drawing.Size(526, 178)
        Me.pnlDataFolder.TabIndex = 8
        '
        'btnBacktoMain
        '
        Me.btnBacktoMain.ForeColor = System.Drawing.Color.Black
        Me.btnBacktoMain.Location = New System.Drawing.Point(212, 86)
        Me.btnBacktoMain.Name = "btnBacktoMain"
        Me.btnBacktoMain.Size = New System.Drawing.Size(105, 23)
        Me.btnBacktoMain.TabIndex = 7
        Me.btnBacktoMain.Text = "Back to Main"
        Me.btnBacktoMain.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(3, 14)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(325, 16)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Data will be saved in a sub folder of the following folder:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'txtDataFolder
        '
        Me.txtDataFolder.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataFolder.Location = New System.Drawing.Point(6, 32)
        Me.txtDataFolder.Name = "txtDataFolder"
        Me.txtDataFolder.ReadOnly = True
        Me.txtDataFolder.Size = New System.Drawing.Size(515, 22)
        Me.txtDataFolder.TabIndex = 2
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.Teal
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.ForeColor = System.Drawing.Color.White
        Me.TextBox1.Location = New System.Drawing.Point(6, 67)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(515, 92)
        Me.TextBox1.TabIndex = 3
        Me.TextBox1.Text = "If you need to save data in another folder,  please go back to main menu page to " & _
            "click ""Change Data Folder""." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'lstStatus
        '
        Me.lstStatus.FormattingEnabled = True
        Me.lstStatus.Location = New System.Drawing.Point(462, 401)
        Me.lstStatus.Name = "lstStatus"
        Me.lstStatus.Size = New System.Drawing.Size(71, 17)
        Me.lstStatus.TabIndex = 9
        Me.lstStatus.Visible = False
        '
        'btnCancel
        '
        Me.btnCancel.ForeColor = System.Drawing.Color.Black
        Me.btnCancel.Location = New System.Drawing.Point(240, 395)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(67, 23)
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        Me.btnCancel.Visible = False
        '
        'SerialPort1
        '
        Me.SerialPort1.BaudRate = 19200
        Me.SerialPort1.ReadTimeout = 2000
        Me.SerialPort1.WriteBufferSize = 16384
        Me.SerialPort1.WriteTimeout = 5000
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'frmDownload900
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Teal
        Me.ClientSize = New System.Drawing.Size(550, 430)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lstStatus)
        Me.Controls.Add(Me.pnlDataFolder)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmDownload900"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmDownload900"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.picEDM900, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picVM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDataFolder.ResumeLayout(False)
        Me.pnlDataFolder.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TrackBar1 As System.Windows.Forms.TrackBar
    Friend WithEvents btnALL As System.Windows.Forms.Button
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents chbNegotiate As System.Windows.Forms.CheckBox
    Friend WithEvents picVM As System.Windows.Forms.PictureBox
    Friend WithEvents pnlDataFolder As System.Windows.Forms.Panel
    Friend WithEvents btnBacktoMain As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtDataFolder As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents lstStatus As System.Windows.Forms.ListBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents picEDM900 As System.Windows.Forms.PictureBox
    Friend WithEvents lblBaud As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
