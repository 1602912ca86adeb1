<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class addPointForm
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
        Me.nameLbl = New System.Windows.Forms.Label()
        Me.nameTb = New System.Windows.Forms.TextBox()
        Me.xLbl = New System.Windows.Forms.Label()
        Me.xTb = New System.Windows.Forms.TextBox()
        Me.yLbl = New System.Windows.Forms.Label()
        Me.yTb = New System.Windows.Forms.TextBox()
        Me.zLbl = New System.Windows.Forms.Label()
        Me.zTb = New System.Windows.Forms.TextBox()
        Me.addBtn = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'nameLbl
        '
        Me.nameLbl.AutoSize = True
        Me.nameLbl.Location = New System.Drawing.Point(12, 15)
        Me.nameLbl.Name = "nameLbl"
        Me.nameLbl.Size = New System.Drawing.Size(40, 13)
        Me.nameLbl.TabIndex = 0
        Me.nameLbl.Text = "Nazwa"
        '
        'nameTb
        '
        Me.nameTb.Location = New System.Drawing.Point(60, 12)
        Me.nameTb.Name = "nameTb"
        Me.nameTb.Size = New System.Drawing.Size(125, 20)
        Me.nameTb.TabIndex = 1
        '
        'xLbl
        '
        Me.xLbl.AutoSize = True
        Me.xLbl.Location = New System.Drawing.Point(12, 41)
        Me.xLbl.Name = "xLbl"
        Me.xLbl.Size = New System.Drawing.Size(14, 13)
        Me.xLbl.TabIndex = 2
        Me.xLbl.Text = "X"
        '
        'xTb
        '
        Me.xTb.Location = New System.Drawing.Point(60, 38)
        Me.xTb.Name = "xTb"
        Me.xTb.Size = New System.Drawing.Size(125, 20)
        Me.xTb.TabIndex = 3
        '
        'yLbl
        '
        Me.yLbl.AutoSize = True
        Me.yLbl.Location = New System.Drawing.Point(12, 67)
        Me.yLbl.Name = "yLbl"
        Me.yLbl.Size = New System.Drawing.Size(14, 13)
        Me.yLbl.TabIndex = 4
        Me.yLbl.Text = "Y"
        '
        'yTb
        '
        Me.yTb.Location = New System.Drawing.Point(60, 64)
        Me.yTb.Name = "yTb"
        Me.yTb.Size = New System.Drawing.Size(125, 20)
        Me.yTb.TabIndex = 5
        '
        'zLbl
        '
        Me.zLbl.AutoSize = True
        Me.zLbl.Location = New System.Drawing.Point(12, 93)
        Me.zLbl.Name = "zLbl"
        Me.zLbl.Size = New System.Drawing.Size(14, 13)
        Me.zLbl.TabIndex = 6
        Me.zLbl.Text = "Z"
        '
        'zTb
        '
        Me.zTb.Location = New System.Drawing.Point(60, 90)
        Me.zTb.Name = "zTb"
        Me.zTb.Size = New System.Drawing.Size(125, 20)
        Me.zTb.TabIndex = 7
        '
        'addBtn
        '
        Me.addBtn.Location = New System.Drawing.Point(110, 116)
        Me.addBtn.Name = "addBtn"
        Me.addBtn.Size = New System.Drawing.Size(75, 23)
        Me.addBtn.TabIndex = 8
        Me.addBtn.Text = "Dodaj"
        Me.addBtn.UseVisualStyleBackColor = True
        '
        'addPointForm
        '
        Me.AcceptButton = Me.addBtn
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(200, 150)
        Me.Controls.Add(Me.addBtn)
        Me.Controls.Add(Me.zTb)
        Me.Controls.Add(Me.zLbl)
        Me.Controls.Add(Me.yTb)
        Me.Controls.Add(Me.yLbl)
        Me.Controls.Add(Me.xTb)
        Me.Controls.Add(Me.xLbl)
        Me.Controls.Add(Me.nameTb)
        Me.Controls.Add(Me.nameLbl)
        Me.Name = "addPointForm"
        Me.Text = "Dodaj punkt"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents nameLbl As Label
    Friend WithEvents nameTb As TextBox
    Friend WithEvents xLbl As Label
    Friend WithEvents xTb As TextBox
    Friend WithEvents yLbl As Label
    Friend WithEvents yTb As TextBox
    Friend WithEvents zLbl As Label
    Friend WithEvents zTb As TextBox
    Friend WithEvents addBtn As Button
End Class
