<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class flipping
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(flipping))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.WidthLbl = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.flipYCB = New System.Windows.Forms.CheckBox()
        Me.flipXCB = New System.Windows.Forms.CheckBox()
        Me.UpdateBtn = New System.Windows.Forms.Button()
        Me.refreshBtn = New System.Windows.Forms.Button()
        Me.previewBtn = New System.Windows.Forms.Button()
        Me.connectBtn = New System.Windows.Forms.Button()
        Me.widthTB = New System.Windows.Forms.TextBox()
        Me.heightTB = New System.Windows.Forms.TextBox()
        Me.xOffsetTB = New System.Windows.Forms.TextBox()
        Me.yOffsetTB = New System.Windows.Forms.TextBox()
        Me.exposureTB = New System.Windows.Forms.TextBox()
        Me.gainTB = New System.Windows.Forms.TextBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Location = New System.Drawing.Point(195, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(478, 405)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'WidthLbl
        '
        Me.WidthLbl.AutoSize = True
        Me.WidthLbl.Location = New System.Drawing.Point(8, 15)
        Me.WidthLbl.Name = "WidthLbl"
        Me.WidthLbl.Size = New System.Drawing.Size(35, 13)
        Me.WidthLbl.TabIndex = 1
        Me.WidthLbl.Text = "Width"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Height"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(14, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "X"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 93)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(14, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Y"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 119)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(73, 13)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Exposure (ms)"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(8, 145)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(29, 13)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Gain"
        '
        'flipYCB
        '
        Me.flipYCB.AutoSize = True
        Me.flipYCB.Location = New System.Drawing.Point(85, 193)
        Me.flipYCB.Name = "flipYCB"
        Me.flipYCB.Size = New System.Drawing.Size(52, 17)
        Me.flipYCB.TabIndex = 7
        Me.flipYCB.Text = "Flip Y"
        Me.flipYCB.UseVisualStyleBackColor = True
        '
        'flipXCB
        '
        Me.flipXCB.AutoSize = True
        Me.flipXCB.Location = New System.Drawing.Point(4, 193)
        Me.flipXCB.Name = "flipXCB"
        Me.flipXCB.Size = New System.Drawing.Size(52, 17)
        Me.flipXCB.TabIndex = 8
        Me.flipXCB.Text = "Flip X"
        Me.flipXCB.UseVisualStyleBackColor = True
        '
        'UpdateBtn
        '
        Me.UpdateBtn.Location = New System.Drawing.Point(85, 164)
        Me.UpdateBtn.Name = "UpdateBtn"
        Me.UpdateBtn.Size = New System.Drawing.Size(75, 23)
        Me.UpdateBtn.TabIndex = 9
        Me.UpdateBtn.Text = "Update"
        Me.UpdateBtn.UseVisualStyleBackColor = True
        '
        'refreshBtn
        '
        Me.refreshBtn.Location = New System.Drawing.Point(4, 164)
        Me.refreshBtn.Name = "refreshBtn"
        Me.refreshBtn.Size = New System.Drawing.Size(75, 23)
        Me.refreshBtn.TabIndex = 10
        Me.refreshBtn.Text = "Refresh"
        Me.refreshBtn.UseVisualStyleBackColor = True
        '
        'previewBtn
        '
        Me.previewBtn.Location = New System.Drawing.Point(85, 216)
        Me.previewBtn.Name = "previewBtn"
        Me.previewBtn.Size = New System.Drawing.Size(75, 23)
        Me.previewBtn.TabIndex = 11
        Me.previewBtn.Text = "Preview"
        Me.previewBtn.UseVisualStyleBackColor = True
        '
        'connectBtn
        '
        Me.connectBtn.Location = New System.Drawing.Point(4, 216)
        Me.connectBtn.Name = "connectBtn"
        Me.connectBtn.Size = New System.Drawing.Size(75, 23)
        Me.connectBtn.TabIndex = 12
        Me.connectBtn.Text = "Connect"
        Me.connectBtn.UseVisualStyleBackColor = True
        '
        'widthTB
        '
        Me.widthTB.Location = New System.Drawing.Point(85, 8)
        Me.widthTB.Name = "widthTB"
        Me.widthTB.Size = New System.Drawing.Size(100, 20)
        Me.widthTB.TabIndex = 13
        Me.widthTB.Text = "640"
        '
        'heightTB
        '
        Me.heightTB.Location = New System.Drawing.Point(85, 34)
        Me.heightTB.Name = "heightTB"
        Me.heightTB.Size = New System.Drawing.Size(100, 20)
        Me.heightTB.TabIndex = 14
        Me.heightTB.Text = "480"
        '
        'xOffsetTB
        '
        Me.xOffsetTB.Location = New System.Drawing.Point(85, 60)
        Me.xOffsetTB.Name = "xOffsetTB"
        Me.xOffsetTB.Size = New System.Drawing.Size(100, 20)
        Me.xOffsetTB.TabIndex = 15
        Me.xOffsetTB.Text = "320"
        '
        'yOffsetTB
        '
        Me.yOffsetTB.Location = New System.Drawing.Point(85, 86)
        Me.yOffsetTB.Name = "yOffsetTB"
        Me.yOffsetTB.Size = New System.Drawing.Size(100, 20)
        Me.yOffsetTB.TabIndex = 16
        Me.yOffsetTB.Text = "240"
        '
        'exposureTB
        '
        Me.exposureTB.Location = New System.Drawing.Point(85, 112)
        Me.exposureTB.Name = "exposureTB"
        Me.exposureTB.Size = New System.Drawing.Size(100, 20)
        Me.exposureTB.TabIndex = 17
        Me.exposureTB.Text = "50"
        '
        'gainTB
        '
        Me.gainTB.Location = New System.Drawing.Point(85, 138)
        Me.gainTB.Name = "gainTB"
        Me.gainTB.Size = New System.Drawing.Size(100, 20)
        Me.gainTB.TabIndex = 18
        Me.gainTB.Text = "1.5"
        '
        'flipping
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(685, 425)
        Me.Controls.Add(Me.gainTB)
        Me.Controls.Add(Me.exposureTB)
        Me.Controls.Add(Me.yOffsetTB)
        Me.Controls.Add(Me.xOffsetTB)
        Me.Controls.Add(Me.heightTB)
        Me.Controls.Add(Me.widthTB)
        Me.Controls.Add(Me.connectBtn)
        Me.Controls.Add(Me.previewBtn)
        Me.Controls.Add(Me.refreshBtn)
        Me.Controls.Add(Me.UpdateBtn)
        Me.Controls.Add(Me.flipXCB)
        Me.Controls.Add(Me.flipYCB)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.WidthLbl)
        Me.Controls.Add(Me.PictureBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "flipping"
        Me.Text = "Picture Flip"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents WidthLbl As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents flipYCB As System.Windows.Forms.CheckBox
    Friend WithEvents flipXCB As System.Windows.Forms.CheckBox
    Friend WithEvents UpdateBtn As System.Windows.Forms.Button
    Friend WithEvents refreshBtn As System.Windows.Forms.Button
    Friend WithEvents previewBtn As System.Windows.Forms.Button
    Friend WithEvents connectBtn As System.Windows.Forms.Button
    Friend WithEvents widthTB As System.Windows.Forms.TextBox
    Friend WithEvents heightTB As System.Windows.Forms.TextBox
    Friend WithEvents xOffsetTB As System.Windows.Forms.TextBox
    Friend WithEvents yOffsetTB As System.Windows.Forms.TextBox
    Friend WithEvents exposureTB As System.Windows.Forms.TextBox
    Friend WithEvents gainTB As System.Windows.Forms.TextBox

End Class
