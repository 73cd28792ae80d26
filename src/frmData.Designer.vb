<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmData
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmData))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblFltID = New System.Windows.Forms.Label()
        Me.lblUserID = New System.Windows.Forms.Label()
        Me.lblModelNum = New System.Windows.Forms.Label()
        Me.lblSwVersion = New System.Windows.Forms.Label()
        Me.lblFltDateTime = New System.Windows.Forms.Label()
        Me.lblDuration = New System.Windows.Forms.Label()
        Me.lblInterval = New System.Windows.Forms.Label()
        Me.lblEngUnit = New System.Windows.Forms.Label()
        Me.lblOatUnit = New System.Windows.Forms.Label()
        Me.lblFFUnit = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        Me.GroupBox1.Controls.Add(Me.lblFltID)
        Me.GroupBox1.Controls.Add(Me.lblUserID)
        Me.GroupBox1.Controls.Add(Me.lblModelNum)
        Me.GroupBox1.Controls.Add(Me.lblSwVersion)
        Me.GroupBox1.Controls.Add(Me.lblFltDateTime)
        Me.GroupBox1.Controls.Add(Me.lblDuration)
        Me.GroupBox1.Controls.Add(Me.lblInterval)
        Me.GroupBox1.Controls.Add(Me.lblEngUnit)
        Me.GroupBox1.Controls.Add(Me.lblOatUnit)
        Me.GroupBox1.Controls.Add(Me.lblFFUnit)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.White
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(736, 146)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Flight"
        '
        'lblFltID
        '
        Me.lblFltID.AutoSize = True
        Me.lblFltID.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFltID.Location = New System.Drawing.Point(12, 20)
        Me.lblFltID.Name = "lblFltID"
        Me.lblFltID.TabIndex = 0
        '
        'lblUserID
        '
        Me.lblUserID.AutoSize = True
        Me.lblUserID.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserID.Location = New System.Drawing.Point(12, 44)
        Me.lblUserID.Name = "lblUserID"
        Me.lblUserID.TabIndex = 1
        '
        'lblModelNum
        '
        Me.lblModelNum.AutoSize = True
        Me.lblModelNum.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblModelNum.Location = New System.Drawing.Point(12, 68)
        Me.lblModelNum.Name = "lblModelNum"
        Me.lblModelNum.TabIndex = 2
        '
        'lblSwVersion
        '
        Me.lblSwVersion.AutoSize = True
        Me.lblSwVersion.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSwVersion.Location = New System.Drawing.Point(12, 92)
        Me.lblSwVersion.Name = "lblSwVersion"
        Me.lblSwVersion.TabIndex = 3
        '
        'lblFltDateTime
        '
        Me.lblFltDateTime.AutoSize = True
        Me.lblFltDateTime.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFltDateTime.Location = New System.Drawing.Point(12, 116)
        Me.lblFltDateTime.Name = "lblFltDateTime"
        Me.lblFltDateTime.TabIndex = 4
        '
        'lblDuration
        '
        Me.lblDuration.AutoSize = True
        Me.lblDuration.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDuration.Location = New System.Drawing.Point(300, 20)
        Me.lblDuration.Name = "lblDuration"
        Me.lblDuration.TabIndex = 5
        '
        'lblInterval
        '
        Me.lblInterval.AutoSize = True
        Me.lblInterval.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInterval.Location = New System.Drawing.Point(300, 44)
        Me.lblInterval.Name = "lblInterval"
        Me.lblInterval.TabIndex = 6
        '
        'lblEngUnit
        '
        Me.lblEngUnit.AutoSize = True
        Me.lblEngUnit.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEngUnit.Location = New System.Drawing.Point(300, 68)
        Me.lblEngUnit.Name = "lblEngUnit"
        Me.lblEngUnit.TabIndex = 7
        '
        'lblOatUnit
        '
        Me.lblOatUnit.AutoSize = True
        Me.lblOatUnit.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOatUnit.Location = New System.Drawing.Point(300, 92)
        Me.lblOatUnit.Name = "lblOatUnit"
        Me.lblOatUnit.TabIndex = 8
        '
        'lblFFUnit
        '
        Me.lblFFUnit.AutoSize = True
        Me.lblFFUnit.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFFUnit.Location = New System.Drawing.Point(300, 116)
        Me.lblFFUnit.Name = "lblFFUnit"
        Me.lblFFUnit.TabIndex = 9
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(12, 170)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.Size = New System.Drawing.Size(736, 338)
        Me.DataGridView1.TabIndex = 1
        '
        'frmData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Teal
        Me.ClientSize = New System.Drawing.Size(760, 520)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmData"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Flight Data"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblFltID As System.Windows.Forms.Label
    Friend WithEvents lblUserID As System.Windows.Forms.Label
    Friend WithEvents lblModelNum As System.Windows.Forms.Label
    Friend WithEvents lblSwVersion As System.Windows.Forms.Label
    Friend WithEvents lblFltDateTime As System.Windows.Forms.Label
    Friend WithEvents lblDuration As System.Windows.Forms.Label
    Friend WithEvents lblInterval As System.Windows.Forms.Label
    Friend WithEvents lblEngUnit As System.Windows.Forms.Label
    Friend WithEvents lblOatUnit As System.Windows.Forms.Label
    Friend WithEvents lblFFUnit As System.Windows.Forms.Label
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
End Class
