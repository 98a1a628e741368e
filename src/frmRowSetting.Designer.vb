<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRowSetting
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
        Me.chklst1 = New System.Windows.Forms.CheckedListBox
        Me.cmdok = New System.Windows.Forms.Button
        Me.cmdclose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'chklst1
        '
        Me.chklst1.CheckOnClick = True
        Me.chklst1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chklst1.FormattingEnabled = True
        Me.chklst1.Location = New System.Drawing.Point(20, 15)
        Me.chklst1.Name = "chklst1"
        Me.chklst1.Size = New System.Drawing.Size(244, 277)
        Me.chklst1.TabIndex = 0
        '
        'cmdok
        '
        Me.cmdok.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkKhaki
        Me.cmdok.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdok.Location = New System.Drawing.Point(45, 302)
        Me.cmdok.Margin = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.cmdok.Name = "cmdok"
        Me.cmdok.Size = New System.Drawing.Size(83, 29)
        Me.cmdok.TabIndex = 1
        Me.cmdok.Text = "Ok"
        '
        'cmdclose
        '
        Me.cmdclose.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkKhaki
        Me.cmdclose.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdclose.Location = New System.Drawing.Point(156, 302)
        Me.cmdclose.Margin = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.cmdclose.Name = "cmdclose"
        Me.cmdclose.Size = New System.Drawing.Size(83, 29)
        Me.cmdclose.TabIndex = 2
        Me.cmdclose.Text = "Close"
        '
        'frmRowSetting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.SeaShell
        Me.ClientSize = New System.Drawing.Size(284, 345)
        Me.Controls.Add(Me.cmdclose)
        Me.Controls.Add(Me.cmdok)
        Me.Controls.Add(Me.chklst1)
        Me.Name = "frmRowSetting"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Select Script"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chklst1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents cmdok As System.Windows.Forms.Button
    Friend WithEvents cmdclose As System.Windows.Forms.Button
End Class
