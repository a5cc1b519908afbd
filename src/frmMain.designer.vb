<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.cmdUpdate = New System.Windows.Forms.Button
        Me.mnuStrip = New System.Windows.Forms.MenuStrip
        Me.mnuOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOpenDatabase = New System.Windows.Forms.ToolStripMenuItem
        Me.cDialogOpen = New System.Windows.Forms.SaveFileDialog
        Me.cmdReports = New System.Windows.Forms.Button
        Me.lbl2 = New System.Windows.Forms.Label
        Me.cDialogOpenDatabase = New System.Windows.Forms.OpenFileDialog
        Me.cmbLeague = New System.Windows.Forms.ComboBox
        Me.mnuStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdUpdate
        '
        Me.cmdUpdate.Enabled = False
        Me.cmdUpdate.Location = New System.Drawing.Point(12, 88)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(67, 23)
        Me.cmdUpdate.TabIndex = 1
        Me.cmdUpdate.Text = "Update"
        Me.cmdUpdate.UseVisualStyleBackColor = True
        '
        'mnuStrip
        '
        Me.mnuStrip.BackColor = System.Drawing.SystemColors.Control
        Me.mnuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOpen, Me.mnuOpenDatabase})
        Me.mnuStrip.Location = New System.Drawing.Point(0, 0)
        Me.mnuStrip.Name = "mnuStrip"
        Me.mnuStrip.Size = New System.Drawing.Size(290, 24)
        Me.mnuStrip.TabIndex = 3
        '
        'mnuOpen
        '
        Me.mnuOpen.Name = "mnuOpen"
        Me.mnuOpen.Size = New System.Drawing.Size(103, 20)
        Me.mnuOpen.Text = "Update Database"
        '
        'mnuOpenDatabase
        '
        Me.mnuOpenDatabase.Name = "mnuOpenDatabase"
        Me.mnuOpenDatabase.Size = New System.Drawing.Size(94, 20)
        Me.mnuOpenDatabase.Text = "Open Database"
        '
        'cDialogOpen
        '
        Me.cDialogOpen.InitialDirectory = "C:\Program Files\Sports Interactive\OOTP Baseball 2006"
        Me.cDialogOpen.RestoreDirectory = True
        '
        'cmdReports
        '
        Me.cmdReports.Enabled = False
        Me.cmdReports.Location = New System.Drawing.Point(208, 89)
        Me.cmdReports.Name = "cmdReports"
        Me.cmdReports.Size = New System.Drawing.Size(70, 22)
        Me.cmdReports.TabIndex = 8
        Me.cmdReports.Text = "Reports"
        Me.cmdReports.UseVisualStyleBackColor = True
        '
        'lbl2
        '
        Me.lbl2.AutoSize = True
        Me.lbl2.Location = New System.Drawing.Point(12, 33)
        Me.lbl2.Name = "lbl2"
        Me.lbl2.Size = New System.Drawing.Size(43, 13)
        Me.lbl2.TabIndex = 10
        Me.lbl2.Text = "League"
        '
        'cDialogOpenDatabase
        '
        Me.cDialogOpenDatabase.FileName = "OpenFileDialog1"
        '
        'cmbLeague
        '
        Me.cmbLeague.Enabled = False
        Me.cmbLeague.FormattingEnabled = True
        Me.cmbLeague.Location = New System.Drawing.Point(12, 49)
        Me.cmbLeague.Name = "cmbLeague"
        Me.cmbLeague.Size = New System.Drawing.Size(202, 21)
        Me.cmbLeague.TabIndex = 12
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(290, 117)
        Me.Controls.Add(Me.cmbLeague)
        Me.Controls.Add(Me.lbl2)
        Me.Controls.Add(Me.cmdReports)
        Me.Controls.Add(Me.cmdUpdate)
        Me.Controls.Add(Me.mnuStrip)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "OOTP Home Run Log Generator"
        Me.mnuStrip.ResumeLayout(False)
        Me.mnuStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdUpdate As System.Windows.Forms.Button
    Friend WithEvents mnuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cDialogOpen As System.Windows.Forms.SaveFileDialog
    Friend WithEvents cmdReports As System.Windows.Forms.Button
    Friend WithEvents lbl2 As System.Windows.Forms.Label
    Friend WithEvents mnuOpenDatabase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cDialogOpenDatabase As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cmbLeague As System.Windows.Forms.ComboBox

End Class
