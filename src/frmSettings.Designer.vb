<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettings))
        Me.gbxLeagues = New System.Windows.Forms.GroupBox()
        Me.txtSelectedLeagueID = New System.Windows.Forms.TextBox()
        Me.dgvLeagues = New System.Windows.Forms.DataGridView()
        Me.btnFindLeagues = New System.Windows.Forms.Button()
        Me.gbxTeams = New System.Windows.Forms.GroupBox()
        Me.txtSelectedTeamID = New System.Windows.Forms.TextBox()
        Me.dgvTeams = New System.Windows.Forms.DataGridView()
        Me.btnFindTeams = New System.Windows.Forms.Button()
        Me.gbxSeasons = New System.Windows.Forms.GroupBox()
        Me.txtSelectedSeasonID = New System.Windows.Forms.TextBox()
        Me.dgvSeasons = New System.Windows.Forms.DataGridView()
        Me.btnFindSeasonID = New System.Windows.Forms.Button()
        Me.gbxGames = New System.Windows.Forms.GroupBox()
        Me.txtSelectedGameID = New System.Windows.Forms.TextBox()
        Me.dgvGames = New System.Windows.Forms.DataGridView()
        Me.btnFindGames = New System.Windows.Forms.Button()
        Me.btnSaveClose = New System.Windows.Forms.Button()
        Me.chkDebug = New System.Windows.Forms.CheckBox()
        Me.gbxLeagues.SuspendLayout()
        CType(Me.dgvLeagues, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxTeams.SuspendLayout()
        CType(Me.dgvTeams, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxSeasons.SuspendLayout()
        CType(Me.dgvSeasons, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxGames.SuspendLayout()
        CType(Me.dgvGames, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbxLeagues
        '
        Me.gbxLeagues.Controls.Add(Me.txtSelectedLeagueID)
        Me.gbxLeagues.Controls.Add(Me.dgvLeagues)
        Me.gbxLeagues.Controls.Add(Me.btnFindLeagues)
        Me.gbxLeagues.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.gbxLeagues.Location = New System.Drawing.Point(1, 13)
        Me.gbxLeagues.Name = "gbxLeagues"
        Me.gbxLeagues.Size = New System.Drawing.Size(552, 197)
        Me.gbxLeagues.TabIndex = 0
        Me.gbxLeagues.TabStop = False
        Me.gbxLeagues.Text = "Leagues"
        '
        'txtSelectedLeagueID
        '
        Me.txtSelectedLeagueID.Location = New System.Drawing.Point(77, 156)
        Me.txtSelectedLeagueID.Name = "txtSelectedLeagueID"
        Me.txtSelectedLeagueID.Size = New System.Drawing.Size(464, 20)
        Me.txtSelectedLeagueID.TabIndex = 2
        '
        'dgvLeagues
        '
        Me.dgvLeagues.AllowUserToAddRows = False
        Me.dgvLeagues.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvLeagues.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvLeagues.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvLeagues.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvLeagues.Location = New System.Drawing.Point(77, 20)
        Me.dgvLeagues.Name = "dgvLeagues"
        Me.dgvLeagues.ReadOnly = True
        Me.dgvLeagues.RowHeadersVisible = False
        Me.dgvLeagues.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvLeagues.Size = New System.Drawing.Size(464, 129)
        Me.dgvLeagues.TabIndex = 1
        '
        'btnFindLeagues
        '
        Me.btnFindLeagues.ForeColor = System.Drawing.Color.Black
        Me.btnFindLeagues.Location = New System.Drawing.Point(11, 20)
        Me.btnFindLeagues.Name = "btnFindLeagues"
        Me.btnFindLeagues.Size = New System.Drawing.Size(60, 129)
        Me.btnFindLeagues.TabIndex = 0
        Me.btnFindLeagues.Text = "Find League ID"
        Me.btnFindLeagues.UseVisualStyleBackColor = True
        '
        'gbxTeams
        '
        Me.gbxTeams.Controls.Add(Me.txtSelectedTeamID)
        Me.gbxTeams.Controls.Add(Me.dgvTeams)
        Me.gbxTeams.Controls.Add(Me.btnFindTeams)
        Me.gbxTeams.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.gbxTeams.Location = New System.Drawing.Point(1, 216)
        Me.gbxTeams.Name = "gbxTeams"
        Me.gbxTeams.Size = New System.Drawing.Size(552, 197)
        Me.gbxTeams.TabIndex = 1
        Me.gbxTeams.TabStop = False
        Me.gbxTeams.Text = "Teams"
        '
        'txtSelectedTeamID
        '
        Me.txtSelectedTeamID.Location = New System.Drawing.Point(77, 156)
        Me.txtSelectedTeamID.Name = "txtSelectedTeamID"
        Me.txtSelectedTeamID.Size = New System.Drawing.Size(464, 20)
        Me.txtSelectedTeamID.TabIndex = 3
        '
        'dgvTeams
        '
        Me.dgvTeams.AllowUserToAddRows = False
        Me.dgvTeams.AllowUserToDeleteRows = False
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvTeams.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvTeams.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvTeams.DefaultCellStyle = DataGridViewCellStyle4
        Me.dgvTeams.Location = New System.Drawing.Point(77, 20)
        Me.dgvTeams.Name = "dgvTeams"
        Me.dgvTeams.ReadOnly = True
        Me.dgvTeams.RowHeadersVisible = False
        Me.dgvTeams.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvTeams.Size = New System.Drawing.Size(464, 129)
        Me.dgvTeams.TabIndex = 1
        '
        'btnFindTeams
        '
        Me.btnFindTeams.ForeColor = System.Drawing.Color.Black
        Me.btnFindTeams.Location = New System.Drawing.Point(11, 20)
        Me.btnFindTeams.Name = "btnFindTeams"
        Me.btnFindTeams.Size = New System.Drawing.Size(60, 129)
        Me.btnFindTeams.TabIndex = 0
        Me.btnFindTeams.Text = "Find Team IDs"
        Me.btnFindTeams.UseVisualStyleBackColor = True
        '
        'gbxSeasons
        '
        Me.gbxSeasons.Controls.Add(Me.txtSelectedSeasonID)
        Me.gbxSeasons.Controls.Add(Me.dgvSeasons)
        Me.gbxSeasons.Controls.Add(Me.btnFindSeasonID)
        Me.gbxSeasons.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.gbxSeasons.Location = New System.Drawing.Point(1, 420)
        Me.gbxSeasons.Name = "gbxSeasons"
        Me.gbxSeasons.Size = New System.Drawing.Size(552, 197)
        Me.gbxSeasons.TabIndex = 2
        Me.gbxSeasons.TabStop = False
        Me.gbxSeasons.Text = "Seasons"
        '
        'txtSelectedSeasonID
        '
        Me.txtSelectedSeasonID.Location = New System.Drawing.Point(77, 156)
        Me.txtSelectedSeasonID.Name = "txtSelectedSeasonID"
        Me.txtSelectedSeasonID.Size = New System.Drawing.Size(464, 20)
        Me.txtSelectedSeasonID.TabIndex = 3
        '
        'dgvSeasons
        '
        Me.dgvSeasons.AllowUserToAddRows = False
        Me.dgvSeasons.AllowUserToDeleteRows = False
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSeasons.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.dgvSeasons.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvSeasons.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgvSeasons.Location = New System.Drawing.Point(77, 20)
        Me.dgvSeasons.Name = "dgvSeasons"
        Me.dgvSeasons.ReadOnly = True
        Me.dgvSeasons.RowHeadersVisible = False
        Me.dgvSeasons.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSeasons.Size = New System.Drawing.Size(464, 129)
        Me.dgvSeasons.TabIndex = 1
        '
        'btnFindSeasonID
        '
        Me.btnFindSeasonID.ForeColor = System.Drawing.Color.Black
        Me.btnFindSeasonID.Location = New System.Drawing.Point(11, 20)
        Me.btnFindSeasonID.Name = "btnFindSeasonID"
        Me.btnFindSeasonID.Size = New System.Drawing.Size(60, 129)
        Me.btnFindSeasonID.TabIndex = 0
        Me.btnFindSeasonID.Text = "Find Season IDs"
        Me.btnFindSeasonID.UseVisualStyleBackColor = True
        '
        'gbxGames
        '
        Me.gbxGames.Controls.Add(Me.txtSelectedGameID)
        Me.gbxGames.Controls.Add(Me.dgvGames)
        Me.gbxGames.Controls.Add(Me.btnFindGames)
        Me.gbxGames.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.gbxGames.Location = New System.Drawing.Point(1, 624)
        Me.gbxGames.Name = "gbxGames"
        Me.gbxGames.Size = New System.Drawing.Size(552, 197)
        Me.gbxGames.TabIndex = 3
        Me.gbxGames.TabStop = False
        Me.gbxGames.Text = "Games"
        '
        'txtSelectedGameID
        '
        Me.txtSelectedGameID.Location = New System.Drawing.Point(77, 156)
        Me.txtSelectedGameID.Name = "txtSelectedGameID"
        Me.txtSelectedGameID.Size = New System.Drawing.Size(464, 20)
        Me.txtSelectedGameID.TabIndex = 3
        '
        'dgvGames
        '
        Me.dgvGames.AllowUserToAddRows = False
        Me.dgvGames.AllowUserToDeleteRows = False
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvGames.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgvGames.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvGames.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgvGames.Location = New System.Drawing.Point(77, 20)
        Me.dgvGames.Name = "dgvGames"
        Me.dgvGames.ReadOnly = True
        Me.dgvGames.RowHeadersVisible = False
        Me.dgvGames.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvGames.Size = New System.Drawing.Size(464, 129)
        Me.dgvGames.TabIndex = 1
        '
        'btnFindGames
        '
        Me.btnFindGames.ForeColor = System.Drawing.Color.Black
        Me.btnFindGames.Location = New System.Drawing.Point(11, 20)
        Me.btnFindGames.Name = "btnFindGames"
        Me.btnFindGames.Size = New System.Drawing.Size(60, 129)
        Me.btnFindGames.TabIndex = 0
        Me.btnFindGames.Text = "Find Game IDs"
        Me.btnFindGames.UseVisualStyleBackColor = True
        '
        'btnSaveClose
        '
        Me.btnSaveClose.Location = New System.Drawing.Point(180, 838)
        Me.btnSaveClose.Name = "btnSaveClose"
        Me.btnSaveClose.Size = New System.Drawing.Size(161, 25)
        Me.btnSaveClose.TabIndex = 4
        Me.btnSaveClose.Text = "Save and Close"
        Me.btnSaveClose.UseVisualStyleBackColor = True
        '
        'chkDebug
        '
        Me.chkDebug.AutoSize = True
        Me.chkDebug.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.chkDebug.Location = New System.Drawing.Point(11, 843)
        Me.chkDebug.Name = "chkDebug"
        Me.chkDebug.Size = New System.Drawing.Size(62, 18)
        Me.chkDebug.TabIndex = 5
        Me.chkDebug.Text = "Debug"
        Me.chkDebug.UseVisualStyleBackColor = True
        '
        'frmSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(590, 891)
        Me.Controls.Add(Me.chkDebug)
        Me.Controls.Add(Me.btnSaveClose)
        Me.Controls.Add(Me.gbxGames)
        Me.Controls.Add(Me.gbxSeasons)
        Me.Controls.Add(Me.gbxTeams)
        Me.Controls.Add(Me.gbxLeagues)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSettings"
        Me.Text = "Settings"
        Me.gbxLeagues.ResumeLayout(False)
        Me.gbxLeagues.PerformLayout()
        CType(Me.dgvLeagues, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxTeams.ResumeLayout(False)
        Me.gbxTeams.PerformLayout()
        CType(Me.dgvTeams, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxSeasons.ResumeLayout(False)
        Me.gbxSeasons.PerformLayout()
        CType(Me.dgvSeasons, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxGames.ResumeLayout(False)
        Me.gbxGames.PerformLayout()
        CType(Me.dgvGames, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents gbxLeagues As GroupBox
    Friend WithEvents btnFindLeagues As Button
    Friend WithEvents dgvLeagues As DataGridView
    Friend WithEvents LeagueName As DataGridViewTextBoxColumn
    Friend WithEvents LeagueGUID As DataGridViewTextBoxColumn
    Friend WithEvents TeamCount As DataGridViewTextBoxColumn
    Friend WithEvents gbxTeams As GroupBox
    Friend WithEvents dgvTeams As DataGridView
    Friend WithEvents btnFindTeams As Button
    Friend WithEvents gbxSeasons As GroupBox
    Friend WithEvents dgvSeasons As DataGridView
    Friend WithEvents btnFindSeasonID As Button
    Friend WithEvents gbxGames As GroupBox
    Friend WithEvents dgvGames As DataGridView
    Friend WithEvents btnFindGames As Button
    Friend WithEvents txtSelectedLeagueID As TextBox
    Friend WithEvents txtSelectedTeamID As TextBox
    Friend WithEvents txtSelectedSeasonID As TextBox
    Friend WithEvents txtSelectedGameID As TextBox
    Friend WithEvents btnSaveClose As Button
    Friend WithEvents chkDebug As CheckBox
End Class
