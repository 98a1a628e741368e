<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAboutUs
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
        Me.lblname = New System.Windows.Forms.Label
        Me.lblversion = New System.Windows.Forms.Label
        Me.cmdok = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblname
        '
        Me.lblname.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblname.ForeColor = System.Drawing.Color.Purple
        Me.lblname.Location = New System.Drawing.Point(12, 20)
        Me.lblname.Name = "lblname"
        Me.lblname.Size = New System.Drawing.Size(280, 25)
        Me.lblname.TabIndex = 1
        Me.lblname.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblversion
        '
        Me.lblversion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblversion.Location = New System.Drawing.Point(12, 55)
        Me.lblversion.Name = "lblversion"
        Me.lblversion.Size = New System.Drawing.Size(280, 22)
        Me.lblversion.TabIndex = 2
        Me.lblversion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdok
        '
        Me.cmdok.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DarkKhaki
        Me.cmdok.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdok.Location = New System.Drawing.Point(111, 92)
        Me.cmdok.Margin = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.cmdok.Name = "cmdok"
        Me.cmdok.Size = New System.Drawing.Size(83, 29)
        Me.cmdok.TabIndex = 0
        Me.cmdok.Text = "Ok"
        '
        'frmAboutUs
        '
        Me.AcceptButton = Me.cmdok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AntiqueWhite
        Me.ClientSize = New System.Drawing.Size(304, 136)
        Me.Controls.Add(Me.cmdok)
        Me.Controls.Add(Me.lblversion)
        Me.Controls.Add(Me.lblname)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAboutUs"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "About Us"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblname As System.Windows.Forms.Label
    Friend WithEvents lblversion As System.Windows.Forms.Label
    Friend WithEvents cmdok As System.Windows.Forms.Button
End Class
