<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class renamePointForm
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
        Me.oldNameLbl = New System.Windows.Forms.Label()
        Me.renamePointtb1 = New System.Windows.Forms.TextBox()
        Me.newNameLbl = New System.Windows.Forms.Label()
        Me.renamePointtb2 = New System.Windows.Forms.TextBox()
        Me.okBtn = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'oldNameLbl
        '
        Me.oldNameLbl.AutoSize = True
        Me.oldNameLbl.Location = New System.Drawing.Point(12, 15)
        Me.oldNameLbl.Name = "oldNameLbl"
        Me.oldNameLbl.Size = New System.Drawing.Size(65, 13)
        Me.oldNameLbl.TabIndex = 0
        Me.oldNameLbl.Text = "Stara nazwa"
        '
        'renamePointtb1
        '
        Me.renamePointtb1.Location = New System.Drawing.Point(90, 12)
        Me.renamePointtb1.Name = "renamePointtb1"
        Me.renamePointtb1.ReadOnly = True
        Me.renamePointtb1.TabStop = False
        Me.renamePointtb1.Size = New System.Drawing.Size(125, 20)
        Me.renamePointtb1.TabIndex = 1
        '
        'newNameLbl
        '
        Me.newNameLbl.AutoSize = True
        Me.newNameLbl.Location = New System.Drawing.Point(12, 41)
        Me.newNameLbl.Name = "newNameLbl"
        Me.newNameLbl.Size = New System.Drawing.Size(65, 13)
        Me.newNameLbl.TabIndex = 2
        Me.newNameLbl.Text = "Nowa nazwa"
        '
        'renamePointtb2
        '
        Me.renamePointtb2.Location = New System.Drawing.Point(90, 38)
        Me.renamePointtb2.Name = "renamePointtb2"
        Me.renamePointtb2.Size = New System.Drawing.Size(125, 20)
        Me.renamePointtb2.TabIndex = 3
        '
        'okBtn
        '
        Me.okBtn.Location = New System.Drawing.Point(140, 64)
        Me.okBtn.Name = "okBtn"
        Me.okBtn.Size = New System.Drawing.Size(75, 23)
        Me.okBtn.TabIndex = 4
        Me.okBtn.Text = "OK"
        Me.okBtn.UseVisualStyleBackColor = True
        '
        'renamePointForm
        '
        Me.AcceptButton = Me.okBtn
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(230, 98)
        Me.Controls.Add(Me.okBtn)
        Me.Controls.Add(Me.renamePointtb2)
        Me.Controls.Add(Me.newNameLbl)
        Me.Controls.Add(Me.renamePointtb1)
        Me.Controls.Add(Me.oldNameLbl)
        Me.Name = "renamePointForm"
        Me.Text = "Zmień nazwę"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents oldNameLbl As Label
    Friend WithEvents renamePointtb1 As TextBox
    Friend WithEvents newNameLbl As Label
    Friend WithEvents renamePointtb2 As TextBox
    Friend WithEvents okBtn As Button
End Class
