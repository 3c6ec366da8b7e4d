<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStart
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStart))
        Me.lblLeague = New System.Windows.Forms.Label()
        Me.lblLastLeague = New System.Windows.Forms.Label()
        Me.lblLastSeason = New System.Windows.Forms.Label()
        Me.lblSeason = New System.Windows.Forms.Label()
        Me.lblLastTeam = New System.Windows.Forms.Label()
        Me.lblTeam = New System.Windows.Forms.Label()
        Me.lblLastGame = New System.Windows.Forms.Label()
        Me.lblGame = New System.Windows.Forms.Label()
        Me.btnContinue = New System.Windows.Forms.Button()
        Me.bntEdit = New System.Windows.Forms.Button()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblLeague
        '
        Me.lblLeague.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblLeague.Location = New System.Drawing.Point(13, 9)
        Me.lblLeague.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLeague.Name = "lblLeague"
        Me.lblLeague.Size = New System.Drawing.Size(278, 32)
        Me.lblLeague.TabIndex = 0
        Me.lblLeague.Text = "Last used League Name..."
        Me.lblLeague.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblLastLeague
        '
        Me.lblLastLeague.BackColor = System.Drawing.Color.White
        Me.lblLastLeague.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastLeague.Location = New System.Drawing.Point(13, 27)
        Me.lblLastLeague.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLastLeague.Name = "lblLastLeague"
        Me.lblLastLeague.Size = New System.Drawing.Size(278, 32)
        Me.lblLastLeague.TabIndex = 1
        Me.lblLastLeague.Text = "..."
        '
        'lblLastSeason
        '
        Me.lblLastSeason.BackColor = System.Drawing.Color.White
        Me.lblLastSeason.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastSeason.Location = New System.Drawing.Point(12, 105)
        Me.lblLastSeason.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLastSeason.Name = "lblLastSeason"
        Me.lblLastSeason.Size = New System.Drawing.Size(278, 32)
        Me.lblLastSeason.TabIndex = 3
        Me.lblLastSeason.Text = "..."
        '
        'lblSeason
        '
        Me.lblSeason.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblSeason.Location = New System.Drawing.Point(13, 87)
        Me.lblSeason.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSeason.Name = "lblSeason"
        Me.lblSeason.Size = New System.Drawing.Size(278, 32)
        Me.lblSeason.TabIndex = 2
        Me.lblSeason.Text = "Last used Season.."
        Me.lblSeason.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblLastTeam
        '
        Me.lblLastTeam.BackColor = System.Drawing.Color.White
        Me.lblLastTeam.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastTeam.Location = New System.Drawing.Point(12, 183)
        Me.lblLastTeam.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLastTeam.Name = "lblLastTeam"
        Me.lblLastTeam.Size = New System.Drawing.Size(278, 32)
        Me.lblLastTeam.TabIndex = 5
        Me.lblLastTeam.Text = "..."
        '
        'lblTeam
        '
        Me.lblTeam.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblTeam.Location = New System.Drawing.Point(13, 165)
        Me.lblTeam.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTeam.Name = "lblTeam"
        Me.lblTeam.Size = New System.Drawing.Size(278, 32)
        Me.lblTeam.TabIndex = 4
        Me.lblTeam.Text = "Last used Team Name..."
        Me.lblTeam.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblLastGame
        '
        Me.lblLastGame.BackColor = System.Drawing.Color.White
        Me.lblLastGame.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastGame.Location = New System.Drawing.Point(12, 262)
        Me.lblLastGame.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLastGame.Name = "lblLastGame"
        Me.lblLastGame.Size = New System.Drawing.Size(278, 32)
        Me.lblLastGame.TabIndex = 7
        Me.lblLastGame.Text = "..."
        '
        'lblGame
        '
        Me.lblGame.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblGame.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblGame.Location = New System.Drawing.Point(13, 243)
        Me.lblGame.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblGame.Name = "lblGame"
        Me.lblGame.Size = New System.Drawing.Size(278, 32)
        Me.lblGame.TabIndex = 6
        Me.lblGame.Text = "Last used Game..."
        Me.lblGame.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnContinue
        '
        Me.btnContinue.Location = New System.Drawing.Point(44, 338)
        Me.btnContinue.Name = "btnContinue"
        Me.btnContinue.Size = New System.Drawing.Size(211, 23)
        Me.btnContinue.TabIndex = 8
        Me.btnContinue.Text = "Continue .."
        Me.btnContinue.UseVisualStyleBackColor = True
        '
        'bntEdit
        '
        Me.bntEdit.Location = New System.Drawing.Point(44, 377)
        Me.bntEdit.Name = "bntEdit"
        Me.bntEdit.Size = New System.Drawing.Size(211, 23)
        Me.bntEdit.TabIndex = 9
        Me.bntEdit.Text = "Edit.."
        Me.bntEdit.UseVisualStyleBackColor = True
        '
        'lblVersion
        '
        Me.lblVersion.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Location = New System.Drawing.Point(123, 450)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(50, 16)
        Me.lblVersion.TabIndex = 10
        Me.lblVersion.Text = "Version"
        '
        'frmStart
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(307, 475)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.bntEdit)
        Me.Controls.Add(Me.btnContinue)
        Me.Controls.Add(Me.lblLastGame)
        Me.Controls.Add(Me.lblGame)
        Me.Controls.Add(Me.lblLastTeam)
        Me.Controls.Add(Me.lblTeam)
        Me.Controls.Add(Me.lblLastSeason)
        Me.Controls.Add(Me.lblSeason)
        Me.Controls.Add(Me.lblLastLeague)
        Me.Controls.Add(Me.lblLeague)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmStart"
        Me.Text = "Startup"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblLeague As Label
    Friend WithEvents lblLastLeague As Label
    Friend WithEvents lblLastSeason As Label
    Friend WithEvents lblSeason As Label
    Friend WithEvents lblLastTeam As Label
    Friend WithEvents lblTeam As Label
    Friend WithEvents lblLastGame As Label
    Friend WithEvents lblGame As Label
    Friend WithEvents btnContinue As Button
    Friend WithEvents bntEdit As Button
    Friend WithEvents lblVersion As Label
End Class
