<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.status = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.updatelabel = New System.Windows.Forms.Label()
        Me.hverlabel = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImage = My.Resources.Resources.back
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox1.Location = New System.Drawing.Point(0, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(762, 112)
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.DimGray
        Me.PictureBox2.Location = New System.Drawing.Point(0, -5)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(771, 26)
        Me.PictureBox2.TabIndex = 3
        Me.PictureBox2.TabStop = False
        '
        'status
        '
        Me.status.Font = New System.Drawing.Font("Arial Black", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.status.Location = New System.Drawing.Point(1, 127)
        Me.status.Name = "status"
        Me.status.Size = New System.Drawing.Size(747, 28)
        Me.status.TabIndex = 5
        Me.status.Text = "Label1"
        Me.status.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.status.Visible = False
        '
        'Button2
        '
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button2.Location = New System.Drawing.Point(301, 183)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(143, 45)
        Me.Button2.TabIndex = 6
        Me.Button2.Text = "Thuiswerken"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'updatelabel
        '
        Me.updatelabel.BackColor = System.Drawing.Color.DimGray
        Me.updatelabel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.updatelabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.updatelabel.ForeColor = System.Drawing.Color.Yellow
        Me.updatelabel.Location = New System.Drawing.Point(-3, 257)
        Me.updatelabel.Name = "updatelabel"
        Me.updatelabel.Size = New System.Drawing.Size(750, 26)
        Me.updatelabel.TabIndex = 8
        Me.updatelabel.Text = "Label1"
        Me.updatelabel.Visible = False
        '
        'hverlabel
        '
        Me.hverlabel.BackColor = System.Drawing.Color.DimGray
        Me.hverlabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hverlabel.ForeColor = System.Drawing.Color.White
        Me.hverlabel.Location = New System.Drawing.Point(551, 0)
        Me.hverlabel.Name = "hverlabel"
        Me.hverlabel.Size = New System.Drawing.Size(190, 20)
        Me.hverlabel.TabIndex = 9
        Me.hverlabel.Text = "Label1"
        Me.hverlabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.hverlabel.Visible = False
        '
        'Button3
        '
        Me.Button3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button3.Location = New System.Drawing.Point(87, 183)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(143, 45)
        Me.Button3.TabIndex = 10
        Me.Button3.Text = "Update"
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Visible = False
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.DimGray
        Me.PictureBox3.Cursor = System.Windows.Forms.Cursors.Default
        Me.PictureBox3.Location = New System.Drawing.Point(0, 257)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(747, 26)
        Me.PictureBox3.TabIndex = 4
        Me.PictureBox3.TabStop = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(744, 281)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.hverlabel)
        Me.Controls.Add(Me.updatelabel)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.status)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.Text = "Voorbeeldschool - Thuiswerken"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents status As Label
    Friend WithEvents Button2 As Button
    Friend WithEvents updatelabel As Label
    Friend WithEvents hverlabel As Label
    Friend WithEvents Button3 As Button
    Friend WithEvents PictureBox3 As PictureBox
End Class
