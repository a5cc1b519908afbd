<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReports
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReports))
        Me.lstReport = New System.Windows.Forms.ListView()
        Me.hdrID = New System.Windows.Forms.ColumnHeader()
        Me.hdrDate = New System.Windows.Forms.ColumnHeader()
        Me.hdrPlayer = New System.Windows.Forms.ColumnHeader()
        Me.hdrPlyrTeam = New System.Windows.Forms.ColumnHeader()
        Me.hdrPitcher = New System.Windows.Forms.ColumnHeader()
        Me.hdrPitcherTeam = New System.Windows.Forms.ColumnHeader()
        Me.hdrInning = New System.Windows.Forms.ColumnHeader()
        Me.hdrOn = New System.Windows.Forms.ColumnHeader()
        Me.hdrOut = New System.Windows.Forms.ColumnHeader()
        Me.hdrVenue = New System.Windows.Forms.ColumnHeader()
        Me.hdrStadium = New System.Windows.Forms.ColumnHeader()
        Me.cmbPlayers = New System.Windows.Forms.ComboBox()
        Me.cmdPlayerGenerate = New System.Windows.Forms.Button()
        Me.cmdHTML = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmdGenerateAllHTML = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cmdCreateTeamHTML = New System.Windows.Forms.Button()
        Me.cmdGenerateTeam = New System.Windows.Forms.Button()
        Me.cmbTeams = New System.Windows.Forms.ComboBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.cmdGenerateAllFranchise = New System.Windows.Forms.Button()
        Me.cmdGenerateFranchise = New System.Windows.Forms.Button()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstReport
        '
        Me.lstReport.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.hdrID, Me.hdrDate, Me.hdrPlayer, Me.hdrPlyrTeam, Me.hdrPitcher, Me.hdrPitcherTeam, Me.hdrInning, Me.hdrOn, Me.hdrOut, Me.hdrVenue, Me.hdrStadium})
        Me.lstReport.Location = New System.Drawing.Point(12, 138)
        Me.lstReport.Name = "lstReport"
        Me.lstReport.Size = New System.Drawing.Size(684, 171)
        Me.lstReport.TabIndex = 0
        Me.lstReport.UseCompatibleStateImageBehavior = False
        Me.lstReport.View = System.Windows.Forms.View.Details
        '
        'hdrID
        '
        Me.hdrID.Text = "HR #"
        Me.hdrID.Width = 45
        '
        'hdrDate
        '
        Me.hdrDate.Text = "Date"
        '
        'hdrPlayer
        '
        Me.hdrPlayer.Text = "Hitter"
        '
        'hdrPlyrTeam
        '
        Me.hdrPlyrTeam.Text = "Team"
        '
        'hdrPitcher
        '
        Me.hdrPitcher.Text = "Pitcher"
        '
        'hdrPitcherTeam
        '
        Me.hdrPitcherTeam.Text = "Team"
        '
        'hdrInning
        '
        Me.hdrInning.Text = "Inning"
        '
        'hdrOn
        '
        Me.hdrOn.Text = "On"
        '
        'hdrOut
        '
        Me.hdrOut.Text = "Out"
        '
        'hdrVenue
        '
        Me.hdrVenue.Text = "Venue"
        '
        'hdrStadium
        '
        Me.hdrStadium.Text = "Stadium"
        '
        'cmbPlayers
        '
        Me.cmbPlayers.FormattingEnabled = True
        Me.cmbPlayers.Location = New System.Drawing.Point(6, 19)
        Me.cmbPlayers.Name = "cmbPlayers"
        Me.cmbPlayers.Size = New System.Drawing.Size(158, 21)
        Me.cmbPlayers.Sorted = True
        Me.cmbPlayers.TabIndex = 1
        Me.cmbPlayers.Text = "Player"
        '
        'cmdPlayerGenerate
        '
        Me.cmdPlayerGenerate.Location = New System.Drawing.Point(6, 62)
        Me.cmdPlayerGenerate.Name = "cmdPlayerGenerate"
        Me.cmdPlayerGenerate.Size = New System.Drawing.Size(59, 23)
        Me.cmdPlayerGenerate.TabIndex = 2
        Me.cmdPlayerGenerate.Text = "Generate"
        Me.cmdPlayerGenerate.UseVisualStyleBackColor = True
        '
        'cmdHTML
        '
        Me.cmdHTML.Location = New System.Drawing.Point(77, 62)
        Me.cmdHTML.Name = "cmdHTML"
        Me.cmdHTML.Size = New System.Drawing.Size(87, 23)
        Me.cmdHTML.TabIndex = 3
        Me.cmdHTML.Text = "Create HTML"
        Me.cmdHTML.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmdGenerateAllHTML)
        Me.GroupBox1.Controls.Add(Me.cmbPlayers)
        Me.GroupBox1.Controls.Add(Me.cmdHTML)
        Me.GroupBox1.Controls.Add(Me.cmdPlayerGenerate)
        Me.GroupBox1.Location = New System.Drawing.Point(99, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(170, 120)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "By Player"
        '
        'cmdGenerateAllHTML
        '
        Me.cmdGenerateAllHTML.Location = New System.Drawing.Point(6, 91)
        Me.cmdGenerateAllHTML.Name = "cmdGenerateAllHTML"
        Me.cmdGenerateAllHTML.Size = New System.Drawing.Size(158, 23)
        Me.cmdGenerateAllHTML.TabIndex = 4
        Me.cmdGenerateAllHTML.Text = "Generate All"
        Me.cmdGenerateAllHTML.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cmdCreateTeamHTML)
        Me.GroupBox2.Controls.Add(Me.cmdGenerateTeam)
        Me.GroupBox2.Controls.Add(Me.cmbTeams)
        Me.GroupBox2.Location = New System.Drawing.Point(275, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(170, 120)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "By Team - Year"
        '
        'cmdCreateTeamHTML
        '
        Me.cmdCreateTeamHTML.Location = New System.Drawing.Point(77, 62)
        Me.cmdCreateTeamHTML.Name = "cmdCreateTeamHTML"
        Me.cmdCreateTeamHTML.Size = New System.Drawing.Size(87, 23)
        Me.cmdCreateTeamHTML.TabIndex = 4
        Me.cmdCreateTeamHTML.Text = "Create HTML"
        Me.cmdCreateTeamHTML.UseVisualStyleBackColor = True
        '
        'cmdGenerateTeam
        '
        Me.cmdGenerateTeam.Location = New System.Drawing.Point(6, 62)
        Me.cmdGenerateTeam.Name = "cmdGenerateTeam"
        Me.cmdGenerateTeam.Size = New System.Drawing.Size(59, 23)
        Me.cmdGenerateTeam.TabIndex = 1
        Me.cmdGenerateTeam.Text = "Generate"
        Me.cmdGenerateTeam.UseVisualStyleBackColor = True
        '
        'cmbTeams
        '
        Me.cmbTeams.FormattingEnabled = True
        Me.cmbTeams.Location = New System.Drawing.Point(6, 19)
        Me.cmbTeams.Name = "cmbTeams"
        Me.cmbTeams.Size = New System.Drawing.Size(158, 21)
        Me.cmbTeams.Sorted = True
        Me.cmbTeams.TabIndex = 0
        Me.cmbTeams.Text = "Team"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cmdGenerateAllFranchise)
        Me.GroupBox3.Controls.Add(Me.cmdGenerateFranchise)
        Me.GroupBox3.Controls.Add(Me.ComboBox1)
        Me.GroupBox3.Enabled = False
        Me.GroupBox3.Location = New System.Drawing.Point(451, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(170, 120)
        Me.GroupBox3.TabIndex = 6
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "By Franchise (Coming Soon!)"
        '
        'cmdGenerateAllFranchise
        '
        Me.cmdGenerateAllFranchise.Location = New System.Drawing.Point(6, 90)
        Me.cmdGenerateAllFranchise.Name = "cmdGenerateAllFranchise"
        Me.cmdGenerateAllFranchise.Size = New System.Drawing.Size(158, 23)
        Me.cmdGenerateAllFranchise.TabIndex = 2
        Me.cmdGenerateAllFranchise.Text = "Generate All"
        Me.cmdGenerateAllFranchise.UseVisualStyleBackColor = True
        '
        'cmdGenerateFranchise
        '
        Me.cmdGenerateFranchise.Location = New System.Drawing.Point(6, 62)
        Me.cmdGenerateFranchise.Name = "cmdGenerateFranchise"
        Me.cmdGenerateFranchise.Size = New System.Drawing.Size(158, 22)
        Me.cmdGenerateFranchise.TabIndex = 1
        Me.cmdGenerateFranchise.Text = "Generate"
        Me.cmdGenerateFranchise.UseVisualStyleBackColor = True
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(6, 19)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(158, 21)
        Me.ComboBox1.TabIndex = 0
        Me.ComboBox1.Text = "Franchise"
        '
        'frmReports
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(708, 321)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lstReport)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReports"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Reports Generator"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstReport As System.Windows.Forms.ListView
    Friend WithEvents cmbPlayers As System.Windows.Forms.ComboBox
    Friend WithEvents hdrID As System.Windows.Forms.ColumnHeader
    Friend WithEvents hdrDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents hdrPlayer As System.Windows.Forms.ColumnHeader
    Friend WithEvents hdrPlyrTeam As System.Windows.Forms.ColumnHeader
    Friend WithEvents hdrPitcher As System.Windows.Forms.ColumnHeader
    Friend WithEvents hdrPitcherTeam As System.Windows.Forms.ColumnHeader
    Friend WithEvents hdrInning As System.Windows.Forms.ColumnHeader
    Friend WithEvents hdrOn As System.Windows.Forms.ColumnHeader
    Friend WithEvents hdrOut As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdPlayerGenerate As System.Windows.Forms.Button
    Friend WithEvents cmdHTML As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents hdrVenue As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdGenerateAllHTML As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbTeams As System.Windows.Forms.ComboBox
    Friend WithEvents cmdGenerateTeam As System.Windows.Forms.Button
    Friend WithEvents cmdCreateTeamHTML As System.Windows.Forms.Button
    Friend WithEvents hdrStadium As System.Windows.Forms.ColumnHeader
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents cmdGenerateAllFranchise As System.Windows.Forms.Button
    Friend WithEvents cmdGenerateFranchise As System.Windows.Forms.Button
End Class
