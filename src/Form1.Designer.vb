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
        Me.components = New System.ComponentModel.Container()
        Me.SS = New System.Windows.Forms.StatusStrip()
        Me.TS1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.pb = New System.Windows.Forms.PictureBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.lb1 = New System.Windows.Forms.ListBox()
        Me.pointsContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ZmieńNazwęToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UsuńToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.lb2 = New System.Windows.Forms.ListBox()
        Me.edgeContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.saveBtn = New System.Windows.Forms.Button()
        Me.loadBtn = New System.Windows.Forms.Button()
        Me.expBtn = New System.Windows.Forms.Button()
        Me.imgBtn1 = New System.Windows.Forms.Button()
        Me.img1Path = New System.Windows.Forms.TextBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.loadProjectBtn = New System.Windows.Forms.Button()
        Me.saveProjectBtn = New System.Windows.Forms.Button()
        Me.img2ViewBtn = New System.Windows.Forms.Button()
        Me.img1ViewBtn = New System.Windows.Forms.Button()
        Me.img2Coords2 = New System.Windows.Forms.TextBox()
        Me.img1Coords2 = New System.Windows.Forms.TextBox()
        Me.readyBtn = New System.Windows.Forms.Button()
        Me.img2Coords = New System.Windows.Forms.TextBox()
        Me.img1Coords = New System.Windows.Forms.TextBox()
        Me.imgBtn2 = New System.Windows.Forms.Button()
        Me.img2Path = New System.Windows.Forms.TextBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.addPointBtn = New System.Windows.Forms.Button()
        Me.validateBtn = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lb3 = New System.Windows.Forms.ListBox()
        Me.SS.SuspendLayout()
        CType(Me.pb, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pointsContextMenuStrip1.SuspendLayout()
        Me.edgeContextMenuStrip1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'SS
        '
        Me.SS.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TS1})
        Me.SS.Location = New System.Drawing.Point(0, 780)
        Me.SS.Name = "SS"
        Me.SS.Size = New System.Drawing.Size(1007, 22)
        Me.SS.TabIndex = 1
        Me.SS.Text = "StatusStrip1"
        '
        'TS1
        '
        Me.TS1.Name = "TS1"
        Me.TS1.Size = New System.Drawing.Size(120, 17)
        Me.TS1.Text = "ToolStripStatusLabel1"
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(0, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(190, 780)
        Me.Splitter1.TabIndex = 2
        Me.Splitter1.TabStop = False
        '
        'pb
        '
        Me.pb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pb.Location = New System.Drawing.Point(190, 0)
        Me.pb.Name = "pb"
        Me.pb.Size = New System.Drawing.Size(817, 780)
        Me.pb.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb.TabIndex = 3
        Me.pb.TabStop = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(18, 67)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(147, 29)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'lb1
        '
        Me.lb1.ContextMenuStrip = Me.pointsContextMenuStrip1
        Me.lb1.FormattingEnabled = True
        Me.lb1.Location = New System.Drawing.Point(18, 186)
        Me.lb1.Name = "lb1"
        Me.lb1.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lb1.Size = New System.Drawing.Size(147, 147)
        Me.lb1.TabIndex = 5
        '
        'pointsContextMenuStrip1
        '
        Me.pointsContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ZmieńNazwęToolStripMenuItem, Me.UsuńToolStripMenuItem})
        Me.pointsContextMenuStrip1.Name = "pointsContextMenuStrip1"
        Me.pointsContextMenuStrip1.Size = New System.Drawing.Size(145, 48)
        '
        'ZmieńNazwęToolStripMenuItem
        '
        Me.ZmieńNazwęToolStripMenuItem.Name = "ZmieńNazwęToolStripMenuItem"
        Me.ZmieńNazwęToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.ZmieńNazwęToolStripMenuItem.Text = "Zmień nazwę"
        '
        'UsuńToolStripMenuItem
        '
        Me.UsuńToolStripMenuItem.Name = "UsuńToolStripMenuItem"
        Me.UsuńToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.UsuńToolStripMenuItem.Text = "Usuń"
        '
        'lb2
        '
        Me.lb2.ContextMenuStrip = Me.edgeContextMenuStrip1
        Me.lb2.FormattingEnabled = True
        Me.lb2.Location = New System.Drawing.Point(18, 339)
        Me.lb2.Name = "lb2"
        Me.lb2.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lb2.Size = New System.Drawing.Size(147, 108)
        Me.lb2.TabIndex = 6
        '
        'edgeContextMenuStrip1
        '
        Me.edgeContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1})
        Me.edgeContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.edgeContextMenuStrip1.Size = New System.Drawing.Size(102, 26)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(101, 22)
        Me.ToolStripMenuItem1.Text = "Usuń"
        '
        'saveBtn
        '
        Me.saveBtn.Location = New System.Drawing.Point(18, 6)
        Me.saveBtn.Name = "saveBtn"
        Me.saveBtn.Size = New System.Drawing.Size(66, 22)
        Me.saveBtn.TabIndex = 7
        Me.saveBtn.Text = "Zapisz..."
        Me.saveBtn.UseVisualStyleBackColor = True
        '
        'loadBtn
        '
        Me.loadBtn.Location = New System.Drawing.Point(99, 7)
        Me.loadBtn.Name = "loadBtn"
        Me.loadBtn.Size = New System.Drawing.Size(75, 21)
        Me.loadBtn.TabIndex = 8
        Me.loadBtn.Text = "Wczytaj..."
        Me.loadBtn.UseVisualStyleBackColor = True
        '
        'expBtn
        '
        Me.expBtn.Location = New System.Drawing.Point(18, 34)
        Me.expBtn.Name = "expBtn"
        Me.expBtn.Size = New System.Drawing.Size(145, 27)
        Me.expBtn.TabIndex = 9
        Me.expBtn.Text = "Eksportuj def XML"
        Me.expBtn.UseVisualStyleBackColor = True
        '
        'imgBtn1
        '
        Me.imgBtn1.Location = New System.Drawing.Point(8, 6)
        Me.imgBtn1.Name = "imgBtn1"
        Me.imgBtn1.Size = New System.Drawing.Size(68, 24)
        Me.imgBtn1.TabIndex = 10
        Me.imgBtn1.Text = "Obrazek1..."
        Me.imgBtn1.UseVisualStyleBackColor = True
        '
        'img1Path
        '
        Me.img1Path.Location = New System.Drawing.Point(8, 36)
        Me.img1Path.Name = "img1Path"
        Me.img1Path.Size = New System.Drawing.Size(150, 20)
        Me.img1Path.TabIndex = 11
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(190, 780)
        Me.TabControl1.TabIndex = 12
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.loadProjectBtn)
        Me.TabPage1.Controls.Add(Me.saveProjectBtn)
        Me.TabPage1.Controls.Add(Me.img2ViewBtn)
        Me.TabPage1.Controls.Add(Me.img1ViewBtn)
        Me.TabPage1.Controls.Add(Me.img2Coords2)
        Me.TabPage1.Controls.Add(Me.img1Coords2)
        Me.TabPage1.Controls.Add(Me.readyBtn)
        Me.TabPage1.Controls.Add(Me.img2Coords)
        Me.TabPage1.Controls.Add(Me.img1Coords)
        Me.TabPage1.Controls.Add(Me.imgBtn2)
        Me.TabPage1.Controls.Add(Me.imgBtn1)
        Me.TabPage1.Controls.Add(Me.img2Path)
        Me.TabPage1.Controls.Add(Me.img1Path)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(176, 534)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'loadProjectBtn
        '
        Me.loadProjectBtn.Location = New System.Drawing.Point(9, 405)
        Me.loadProjectBtn.Name = "loadProjectBtn"
        Me.loadProjectBtn.Size = New System.Drawing.Size(147, 23)
        Me.loadProjectBtn.TabIndex = 17
        Me.loadProjectBtn.Text = "Wczytaj Projekt"
        Me.loadProjectBtn.UseVisualStyleBackColor = True
        '
        'saveProjectBtn
        '
        Me.saveProjectBtn.Location = New System.Drawing.Point(9, 375)
        Me.saveProjectBtn.Name = "saveProjectBtn"
        Me.saveProjectBtn.Size = New System.Drawing.Size(147, 23)
        Me.saveProjectBtn.TabIndex = 16
        Me.saveProjectBtn.Text = "Zapisz Projekt"
        Me.saveProjectBtn.UseVisualStyleBackColor = True
        '
        'img2ViewBtn
        '
        Me.img2ViewBtn.Location = New System.Drawing.Point(83, 140)
        Me.img2ViewBtn.Name = "img2ViewBtn"
        Me.img2ViewBtn.Size = New System.Drawing.Size(37, 23)
        Me.img2ViewBtn.TabIndex = 15
        Me.img2ViewBtn.Text = "[^^]"
        Me.img2ViewBtn.UseVisualStyleBackColor = True
        '
        'img1ViewBtn
        '
        Me.img1ViewBtn.Location = New System.Drawing.Point(82, 7)
        Me.img1ViewBtn.Name = "img1ViewBtn"
        Me.img1ViewBtn.Size = New System.Drawing.Size(37, 23)
        Me.img1ViewBtn.TabIndex = 15
        Me.img1ViewBtn.Text = "[^^]"
        Me.img1ViewBtn.UseVisualStyleBackColor = True
        '
        'img2Coords2
        '
        Me.img2Coords2.Location = New System.Drawing.Point(7, 222)
        Me.img2Coords2.Name = "img2Coords2"
        Me.img2Coords2.Size = New System.Drawing.Size(149, 20)
        Me.img2Coords2.TabIndex = 14
        '
        'img1Coords2
        '
        Me.img1Coords2.Location = New System.Drawing.Point(9, 90)
        Me.img1Coords2.Name = "img1Coords2"
        Me.img1Coords2.Size = New System.Drawing.Size(149, 20)
        Me.img1Coords2.TabIndex = 14
        '
        'readyBtn
        '
        Me.readyBtn.Location = New System.Drawing.Point(8, 299)
        Me.readyBtn.Name = "readyBtn"
        Me.readyBtn.Size = New System.Drawing.Size(149, 30)
        Me.readyBtn.TabIndex = 13
        Me.readyBtn.Text = "Gotowe"
        Me.readyBtn.UseVisualStyleBackColor = True
        '
        'img2Coords
        '
        Me.img2Coords.Location = New System.Drawing.Point(7, 196)
        Me.img2Coords.Name = "img2Coords"
        Me.img2Coords.Size = New System.Drawing.Size(149, 20)
        Me.img2Coords.TabIndex = 12
        '
        'img1Coords
        '
        Me.img1Coords.Location = New System.Drawing.Point(9, 63)
        Me.img1Coords.Name = "img1Coords"
        Me.img1Coords.Size = New System.Drawing.Size(149, 20)
        Me.img1Coords.TabIndex = 12
        '
        'imgBtn2
        '
        Me.imgBtn2.Location = New System.Drawing.Point(9, 140)
        Me.imgBtn2.Name = "imgBtn2"
        Me.imgBtn2.Size = New System.Drawing.Size(68, 24)
        Me.imgBtn2.TabIndex = 10
        Me.imgBtn2.Text = "Obrazek2..."
        Me.imgBtn2.UseVisualStyleBackColor = True
        '
        'img2Path
        '
        Me.img2Path.Location = New System.Drawing.Point(6, 170)
        Me.img2Path.Name = "img2Path"
        Me.img2Path.Size = New System.Drawing.Size(150, 20)
        Me.img2Path.TabIndex = 11
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.lb3)
        Me.TabPage2.Controls.Add(Me.TextBox1)
        Me.TabPage2.Controls.Add(Me.addPointBtn)
        Me.TabPage2.Controls.Add(Me.validateBtn)
        Me.TabPage2.Controls.Add(Me.saveBtn)
        Me.TabPage2.Controls.Add(Me.lb2)
        Me.TabPage2.Controls.Add(Me.expBtn)
        Me.TabPage2.Controls.Add(Me.lb1)
        Me.TabPage2.Controls.Add(Me.loadBtn)
        Me.TabPage2.Controls.Add(Me.Button1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(182, 754)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(18, 163)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(145, 20)
        Me.TextBox1.TabIndex = 12
        '
        'addPointBtn
        '
        Me.addPointBtn.Location = New System.Drawing.Point(18, 133)
        Me.addPointBtn.Name = "addPointBtn"
        Me.addPointBtn.Size = New System.Drawing.Size(145, 23)
        Me.addPointBtn.TabIndex = 11
        Me.addPointBtn.Text = "Dodaj punkt"
        Me.addPointBtn.UseVisualStyleBackColor = True
        '
        'validateBtn
        '
        Me.validateBtn.Location = New System.Drawing.Point(18, 103)
        Me.validateBtn.Name = "validateBtn"
        Me.validateBtn.Size = New System.Drawing.Size(147, 23)
        Me.validateBtn.TabIndex = 10
        Me.validateBtn.Text = "Walidacja"
        Me.validateBtn.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'lb3
        '
        Me.lb3.FormattingEnabled = True
        Me.lb3.Location = New System.Drawing.Point(18, 454)
        Me.lb3.Name = "lb3"
        Me.lb3.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lb3.Size = New System.Drawing.Size(147, 277)
        Me.lb3.TabIndex = 13
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(1007, 802)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.pb)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.SS)
        Me.Name = "Form1"
        Me.Text = "pathMapper"
        Me.SS.ResumeLayout(False)
        Me.SS.PerformLayout()
        CType(Me.pb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pointsContextMenuStrip1.ResumeLayout(False)
        Me.edgeContextMenuStrip1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents SS As StatusStrip
    Friend WithEvents TS1 As ToolStripStatusLabel
    Friend WithEvents Splitter1 As Splitter
    Friend WithEvents pb As PictureBox
    Friend WithEvents Button1 As Button
    Friend WithEvents lb1 As ListBox
    Friend WithEvents lb2 As ListBox
    Friend WithEvents saveBtn As Button
    Friend WithEvents loadBtn As Button
    Friend WithEvents expBtn As Button
    Friend WithEvents imgBtn1 As Button
    Friend WithEvents img1Path As TextBox
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents img1Coords As TextBox
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents img2Coords As TextBox
    Friend WithEvents imgBtn2 As Button
    Friend WithEvents img2Path As TextBox
    Friend WithEvents readyBtn As Button
    Friend WithEvents img1Coords2 As TextBox
    Friend WithEvents img2Coords2 As TextBox
    Friend WithEvents img1ViewBtn As Button
    Friend WithEvents img2ViewBtn As Button
    Friend WithEvents saveProjectBtn As Button
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents loadProjectBtn As Button
    Friend WithEvents edgeContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents validateBtn As Button
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents addPointBtn As Button
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents pointsContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents ZmieńNazwęToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents UsuńToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents lb3 As ListBox
End Class
