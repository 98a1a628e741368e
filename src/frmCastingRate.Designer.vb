<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCastingRate
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCastingRate))
        Me.txtitem2 = New System.Windows.Forms.TextBox
        Me.txtitem1 = New System.Windows.Forms.TextBox
        Me.cmdsave = New System.Windows.Forms.Button
        Me.cmdclose = New System.Windows.Forms.Button
        Me.txtitem4 = New System.Windows.Forms.TextBox
        Me.txtitem3 = New System.Windows.Forms.TextBox
        Me.txtitem6 = New System.Windows.Forms.TextBox
        Me.txtitem5 = New System.Windows.Forms.TextBox
        Me.txtval1 = New System.Windows.Forms.TextBox
        Me.txtitem7 = New System.Windows.Forms.TextBox
        Me.txtval7 = New System.Windows.Forms.TextBox
        Me.txtval6 = New System.Windows.Forms.TextBox
        Me.txtval5 = New System.Windows.Forms.TextBox
        Me.txtval4 = New System.Windows.Forms.TextBox
        Me.txtval3 = New System.Windows.Forms.TextBox
        Me.txtval2 = New System.Windows.Forms.TextBox
        Me.chk1 = New System.Windows.Forms.CheckBox
        Me.chk2 = New System.Windows.Forms.CheckBox
        Me.chk3 = New System.Windows.Forms.CheckBox
        Me.chk4 = New System.Windows.Forms.CheckBox
        Me.chk5 = New System.Windows.Forms.CheckBox
        Me.chk6 = New System.Windows.Forms.CheckBox
        Me.chk7 = New System.Windows.Forms.CheckBox
        Me.cmbitem1 = New System.Windows.Forms.ComboBox
        Me.cmbitem2 = New System.Windows.Forms.ComboBox
        Me.cmbitem3 = New System.Windows.Forms.ComboBox
        Me.cmbitem6 = New System.Windows.Forms.ComboBox
        Me.cmbitem5 = New System.Windows.Forms.ComboBox
        Me.cmbitem4 = New System.Windows.Forms.ComboBox
        Me.cmbitem7 = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtitem2
        '
        Me.txtitem2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtitem2.Location = New System.Drawing.Point(148, 1)
        Me.txtitem2.Margin = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.txtitem2.Name = "txtitem2"
        Me.txtitem2.Size = New System.Drawing.Size(77, 22)
        Me.txtitem2.TabIndex = 2
        '
        'txtitem1
        '
        Me.txtitem1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtitem1.Location = New System.Drawing.Point(148, 1)
        Me.txtitem1.Margin = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.txtitem1.Name = "txtitem1"
        Me.txtitem1.Size = New System.Drawing.Size(77, 22)
        Me.txtitem1.TabIndex = 1
        '
        'cmdsave
        '
        Me.cmdsave.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkKhaki
        Me.cmdsave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdsave.Location = New System.Drawing.Point(76, 252)
        Me.cmdsave.Margin = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.cmdsave.Name = "cmdsave"
        Me.cmdsave.Size = New System.Drawing.Size(83, 29)
        Me.cmdsave.TabIndex = 14
        Me.cmdsave.Text = "Save"
        '
        'cmdclose
        '
        Me.cmdclose.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkKhaki
        Me.cmdclose.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdclose.Location = New System.Drawing.Point(207, 252)
        Me.cmdclose.Margin = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.cmdclose.Name = "cmdclose"
        Me.cmdclose.Size = New System.Drawing.Size(83, 29)
        Me.cmdclose.TabIndex = 15
        Me.cmdclose.Text = "Close"
        '
        'txtitem4
        '
        Me.txtitem4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtitem4.Location = New System.Drawing.Point(148, 1)
        Me.txtitem4.Margin = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.txtitem4.Name = "txtitem4"
        Me.txtitem4.Size = New System.Drawing.Size(77, 22)
        Me.txtitem4.TabIndex = 6
        '
        'txtitem3
        '
        Me.txtitem3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtitem3.Location = New System.Drawing.Point(148, 1)
        Me.txtitem3.Margin = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.txtitem3.Name = "txtitem3"
        Me.txtitem3.Size = New System.Drawing.Size(77, 22)
        Me.txtitem3.TabIndex = 5
        '
        'txtitem6
        '
        Me.txtitem6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtitem6.Location = New System.Drawing.Point(148, 1)
        Me.txtitem6.Margin = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.txtitem6.Name = "txtitem6"
        Me.txtitem6.Size = New System.Drawing.Size(77, 22)
        Me.txtitem6.TabIndex = 8
        '
        'txtitem5
        '
        Me.txtitem5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtitem5.Location = New System.Drawing.Point(148, 1)
        Me.txtitem5.Margin = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.txtitem5.Name = "txtitem5"
        Me.txtitem5.Size = New System.Drawing.Size(77, 22)
        Me.txtitem5.TabIndex = 7
        '
        'txtval1
        '
        Me.txtval1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtval1.Location = New System.Drawing.Point(235, 1)
        Me.txtval1.Margin = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.txtval1.Name = "txtval1"
        Me.txtval1.Size = New System.Drawing.Size(77, 22)
        Me.txtval1.TabIndex = 10
        '
        'txtitem7
        '
        Me.txtitem7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtitem7.Location = New System.Drawing.Point(148, 1)
        Me.txtitem7.Margin = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.txtitem7.Name = "txtitem7"
        Me.txtitem7.Size = New System.Drawing.Size(77, 22)
        Me.txtitem7.TabIndex = 9
        '
        'txtval7
        '
        Me.txtval7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtval7.Location = New System.Drawing.Point(235, 1)
        Me.txtval7.Margin = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.txtval7.Name = "txtval7"
        Me.txtval7.Size = New System.Drawing.Size(77, 22)
        Me.txtval7.TabIndex = 16
        '
        'txtval6
        '
        Me.txtval6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtval6.Location = New System.Drawing.Point(235, 1)
        Me.txtval6.Margin = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.txtval6.Name = "txtval6"
        Me.txtval6.Size = New System.Drawing.Size(77, 22)
        Me.txtval6.TabIndex = 15
        '
        'txtval5
        '
        Me.txtval5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtval5.Location = New System.Drawing.Point(235, 1)
        Me.txtval5.Margin = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.txtval5.Name = "txtval5"
        Me.txtval5.Size = New System.Drawing.Size(77, 22)
        Me.txtval5.TabIndex = 14
        '
        'txtval4
        '
        Me.txtval4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtval4.Location = New System.Drawing.Point(235, 1)
        Me.txtval4.Margin = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.txtval4.Name = "txtval4"
        Me.txtval4.Size = New System.Drawing.Size(77, 22)
        Me.txtval4.TabIndex = 13
        '
        'txtval3
        '
        Me.txtval3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtval3.Location = New System.Drawing.Point(235, 1)
        Me.txtval3.Margin = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.txtval3.Name = "txtval3"
        Me.txtval3.Size = New System.Drawing.Size(77, 22)
        Me.txtval3.TabIndex = 12
        '
        'txtval2
        '
        Me.txtval2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtval2.Location = New System.Drawing.Point(235, 1)
        Me.txtval2.Margin = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.txtval2.Name = "txtval2"
        Me.txtval2.Size = New System.Drawing.Size(77, 22)
        Me.txtval2.TabIndex = 11
        '
        'chk1
        '
        Me.chk1.AutoSize = True
        Me.chk1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk1.Location = New System.Drawing.Point(10, 31)
        Me.chk1.Name = "chk1"
        Me.chk1.Size = New System.Drawing.Size(15, 14)
        Me.chk1.TabIndex = 0
        Me.chk1.UseVisualStyleBackColor = True
        '
        'chk2
        '
        Me.chk2.AutoSize = True
        Me.chk2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk2.Location = New System.Drawing.Point(10, 63)
        Me.chk2.Name = "chk2"
        Me.chk2.Size = New System.Drawing.Size(15, 14)
        Me.chk2.TabIndex = 2
        Me.chk2.UseVisualStyleBackColor = True
        '
        'chk3
        '
        Me.chk3.AutoSize = True
        Me.chk3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk3.Location = New System.Drawing.Point(10, 95)
        Me.chk3.Name = "chk3"
        Me.chk3.Size = New System.Drawing.Size(15, 14)
        Me.chk3.TabIndex = 4
        Me.chk3.UseVisualStyleBackColor = True
        '
        'chk4
        '
        Me.chk4.AutoSize = True
        Me.chk4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk4.Location = New System.Drawing.Point(10, 127)
        Me.chk4.Name = "chk4"
        Me.chk4.Size = New System.Drawing.Size(15, 14)
        Me.chk4.TabIndex = 6
        Me.chk4.UseVisualStyleBackColor = True
        '
        'chk5
        '
        Me.chk5.AutoSize = True
        Me.chk5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk5.Location = New System.Drawing.Point(10, 159)
        Me.chk5.Name = "chk5"
        Me.chk5.Size = New System.Drawing.Size(15, 14)
        Me.chk5.TabIndex = 8
        Me.chk5.UseVisualStyleBackColor = True
        '
        'chk6
        '
        Me.chk6.AutoSize = True
        Me.chk6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk6.Location = New System.Drawing.Point(10, 191)
        Me.chk6.Name = "chk6"
        Me.chk6.Size = New System.Drawing.Size(15, 14)
        Me.chk6.TabIndex = 10
        Me.chk6.UseVisualStyleBackColor = True
        '
        'chk7
        '
        Me.chk7.AutoSize = True
        Me.chk7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk7.Location = New System.Drawing.Point(10, 223)
        Me.chk7.Name = "chk7"
        Me.chk7.Size = New System.Drawing.Size(15, 14)
        Me.chk7.TabIndex = 12
        Me.chk7.UseVisualStyleBackColor = True
        '
        'cmbitem1
        '
        Me.cmbitem1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbitem1.FormattingEnabled = True
        Me.cmbitem1.Location = New System.Drawing.Point(4, 1)
        Me.cmbitem1.Name = "cmbitem1"
        Me.cmbitem1.Size = New System.Drawing.Size(135, 24)
        Me.cmbitem1.TabIndex = 23
        '
        'cmbitem2
        '
        Me.cmbitem2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbitem2.FormattingEnabled = True
        Me.cmbitem2.Location = New System.Drawing.Point(4, 1)
        Me.cmbitem2.Name = "cmbitem2"
        Me.cmbitem2.Size = New System.Drawing.Size(135, 24)
        Me.cmbitem2.TabIndex = 24
        '
        'cmbitem3
        '
        Me.cmbitem3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbitem3.FormattingEnabled = True
        Me.cmbitem3.Location = New System.Drawing.Point(4, 1)
        Me.cmbitem3.Name = "cmbitem3"
        Me.cmbitem3.Size = New System.Drawing.Size(135, 24)
        Me.cmbitem3.TabIndex = 25
        '
        'cmbitem6
        '
        Me.cmbitem6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbitem6.FormattingEnabled = True
        Me.cmbitem6.Location = New System.Drawing.Point(4, 1)
        Me.cmbitem6.Name = "cmbitem6"
        Me.cmbitem6.Size = New System.Drawing.Size(135, 24)
        Me.cmbitem6.TabIndex = 28
        '
        'cmbitem5
        '
        Me.cmbitem5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbitem5.FormattingEnabled = True
        Me.cmbitem5.Location = New System.Drawing.Point(4, 1)
        Me.cmbitem5.Name = "cmbitem5"
        Me.cmbitem5.Size = New System.Drawing.Size(135, 24)
        Me.cmbitem5.TabIndex = 27
        '
        'cmbitem4
        '
        Me.cmbitem4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbitem4.FormattingEnabled = True
        Me.cmbitem4.Location = New System.Drawing.Point(4, 1)
        Me.cmbitem4.Name = "cmbitem4"
        Me.cmbitem4.Size = New System.Drawing.Size(135, 24)
        Me.cmbitem4.TabIndex = 26
        '
        'cmbitem7
        '
        Me.cmbitem7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbitem7.FormattingEnabled = True
        Me.cmbitem7.Location = New System.Drawing.Point(4, 1)
        Me.cmbitem7.Name = "cmbitem7"
        Me.cmbitem7.Size = New System.Drawing.Size(135, 24)
        Me.cmbitem7.TabIndex = 29
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(259, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(31, 15)
        Me.Label1.TabIndex = 30
        Me.Label1.Text = "Cost"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(172, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(73, 15)
        Me.Label2.TabIndex = 31
        Me.Label2.Text = "Display Text"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(29, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 15)
        Me.Label3.TabIndex = 32
        Me.Label3.Text = "Select Item"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cmbitem1)
        Me.Panel1.Controls.Add(Me.txtitem1)
        Me.Panel1.Controls.Add(Me.txtval1)
        Me.Panel1.Location = New System.Drawing.Point(31, 25)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(332, 29)
        Me.Panel1.TabIndex = 1
        Me.Panel1.Visible = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.txtval2)
        Me.Panel2.Controls.Add(Me.txtitem2)
        Me.Panel2.Controls.Add(Me.cmbitem2)
        Me.Panel2.Location = New System.Drawing.Point(31, 57)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(332, 29)
        Me.Panel2.TabIndex = 3
        Me.Panel2.Visible = False
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.txtval3)
        Me.Panel3.Controls.Add(Me.txtitem3)
        Me.Panel3.Controls.Add(Me.cmbitem3)
        Me.Panel3.Location = New System.Drawing.Point(31, 89)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(332, 29)
        Me.Panel3.TabIndex = 5
        Me.Panel3.Visible = False
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.cmbitem4)
        Me.Panel4.Controls.Add(Me.txtitem4)
        Me.Panel4.Controls.Add(Me.txtval4)
        Me.Panel4.Location = New System.Drawing.Point(31, 121)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(332, 29)
        Me.Panel4.TabIndex = 7
        Me.Panel4.Visible = False
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.cmbitem5)
        Me.Panel5.Controls.Add(Me.txtitem5)
        Me.Panel5.Controls.Add(Me.txtval5)
        Me.Panel5.Location = New System.Drawing.Point(31, 153)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(332, 29)
        Me.Panel5.TabIndex = 9
        Me.Panel5.Visible = False
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.cmbitem6)
        Me.Panel6.Controls.Add(Me.txtitem6)
        Me.Panel6.Controls.Add(Me.txtval6)
        Me.Panel6.Location = New System.Drawing.Point(31, 185)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(332, 29)
        Me.Panel6.TabIndex = 11
        Me.Panel6.Visible = False
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.cmbitem7)
        Me.Panel7.Controls.Add(Me.txtitem7)
        Me.Panel7.Controls.Add(Me.txtval7)
        Me.Panel7.Location = New System.Drawing.Point(31, 217)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(332, 29)
        Me.Panel7.TabIndex = 13
        Me.Panel7.Visible = False
        '
        'frmCastingRate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AntiqueWhite
        Me.ClientSize = New System.Drawing.Size(374, 288)
        Me.Controls.Add(Me.Panel7)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chk7)
        Me.Controls.Add(Me.chk6)
        Me.Controls.Add(Me.chk5)
        Me.Controls.Add(Me.chk4)
        Me.Controls.Add(Me.chk3)
        Me.Controls.Add(Me.chk2)
        Me.Controls.Add(Me.cmdclose)
        Me.Controls.Add(Me.cmdsave)
        Me.Controls.Add(Me.chk1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCastingRate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Costing Rate Setting"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtitem2 As System.Windows.Forms.TextBox
    Friend WithEvents txtitem1 As System.Windows.Forms.TextBox
    Friend WithEvents cmdsave As System.Windows.Forms.Button
    Friend WithEvents cmdclose As System.Windows.Forms.Button
    Friend WithEvents txtitem4 As System.Windows.Forms.TextBox
    Friend WithEvents txtitem3 As System.Windows.Forms.TextBox
    Friend WithEvents txtitem6 As System.Windows.Forms.TextBox
    Friend WithEvents txtitem5 As System.Windows.Forms.TextBox
    Friend WithEvents txtval1 As System.Windows.Forms.TextBox
    Friend WithEvents txtitem7 As System.Windows.Forms.TextBox
    Friend WithEvents txtval7 As System.Windows.Forms.TextBox
    Friend WithEvents txtval6 As System.Windows.Forms.TextBox
    Friend WithEvents txtval5 As System.Windows.Forms.TextBox
    Friend WithEvents txtval4 As System.Windows.Forms.TextBox
    Friend WithEvents txtval3 As System.Windows.Forms.TextBox
    Friend WithEvents txtval2 As System.Windows.Forms.TextBox
    Friend WithEvents chk1 As System.Windows.Forms.CheckBox
    Friend WithEvents chk2 As System.Windows.Forms.CheckBox
    Friend WithEvents chk3 As System.Windows.Forms.CheckBox
    Friend WithEvents chk4 As System.Windows.Forms.CheckBox
    Friend WithEvents chk5 As System.Windows.Forms.CheckBox
    Friend WithEvents chk6 As System.Windows.Forms.CheckBox
    Friend WithEvents chk7 As System.Windows.Forms.CheckBox
    Friend WithEvents cmbitem1 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbitem2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbitem3 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbitem6 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbitem5 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbitem4 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbitem7 As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
End Class
