<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmPolling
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPolling))
        Me.lblDebug = New System.Windows.Forms.Label()
        Me.txtDebug = New System.Windows.Forms.TextBox()
        Me.btnClearDebug = New System.Windows.Forms.Button()
        Me.tmrPoll = New System.Windows.Forms.Timer(Me.components)
        Me.notifyIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.btnOpenExport = New System.Windows.Forms.Button()
        Me.btnPauseResumeTimer = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblDebug
        '
        Me.lblDebug.AutoSize = True
        Me.lblDebug.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblDebug.Location = New System.Drawing.Point(14, 6)
        Me.lblDebug.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDebug.Name = "lblDebug"
        Me.lblDebug.Size = New System.Drawing.Size(48, 16)
        Me.lblDebug.TabIndex = 6
        Me.lblDebug.Text = "Debug:"
        '
        'txtDebug
        '
        Me.txtDebug.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtDebug.BackColor = System.Drawing.Color.Black
        Me.txtDebug.Font = New System.Drawing.Font("Consolas", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDebug.ForeColor = System.Drawing.Color.Lime
        Me.txtDebug.Location = New System.Drawing.Point(14, 31)
        Me.txtDebug.Margin = New System.Windows.Forms.Padding(4)
        Me.txtDebug.Multiline = True
        Me.txtDebug.Name = "txtDebug"
        Me.txtDebug.ReadOnly = True
        Me.txtDebug.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDebug.Size = New System.Drawing.Size(749, 463)
        Me.txtDebug.TabIndex = 7
        Me.txtDebug.WordWrap = False
        '
        'btnClearDebug
        '
        Me.btnClearDebug.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClearDebug.Location = New System.Drawing.Point(583, 511)
        Me.btnClearDebug.Margin = New System.Windows.Forms.Padding(4)
        Me.btnClearDebug.Name = "btnClearDebug"
        Me.btnClearDebug.Size = New System.Drawing.Size(180, 28)
        Me.btnClearDebug.TabIndex = 8
        Me.btnClearDebug.Text = "Clear Log"
        Me.btnClearDebug.UseVisualStyleBackColor = True
        '
        'tmrPoll
        '
        Me.tmrPoll.Interval = 5000
        '
        'notifyIcon
        '
        Me.notifyIcon.Icon = CType(resources.GetObject("notifyIcon.Icon"), System.Drawing.Icon)
        Me.notifyIcon.Text = "gartaNo Polling"
        '
        'btnOpenExport
        '
        Me.btnOpenExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOpenExport.Location = New System.Drawing.Point(17, 511)
        Me.btnOpenExport.Margin = New System.Windows.Forms.Padding(4)
        Me.btnOpenExport.Name = "btnOpenExport"
        Me.btnOpenExport.Size = New System.Drawing.Size(180, 28)
        Me.btnOpenExport.TabIndex = 9
        Me.btnOpenExport.Text = "Open Export Folder"
        Me.btnOpenExport.UseVisualStyleBackColor = True
        '
        'btnPauseResumeTimer
        '
        Me.btnPauseResumeTimer.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnPauseResumeTimer.Location = New System.Drawing.Point(296, 511)
        Me.btnPauseResumeTimer.Margin = New System.Windows.Forms.Padding(4)
        Me.btnPauseResumeTimer.Name = "btnPauseResumeTimer"
        Me.btnPauseResumeTimer.Size = New System.Drawing.Size(180, 28)
        Me.btnPauseResumeTimer.TabIndex = 10
        Me.btnPauseResumeTimer.Text = "Pause - Resume Polling"
        Me.btnPauseResumeTimer.UseVisualStyleBackColor = True
        '
        'frmPolling
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(776, 554)
        Me.Controls.Add(Me.btnPauseResumeTimer)
        Me.Controls.Add(Me.btnOpenExport)
        Me.Controls.Add(Me.btnClearDebug)
        Me.Controls.Add(Me.txtDebug)
        Me.Controls.Add(Me.lblDebug)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "frmPolling"
        Me.Text = "Polling"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblDebug As Label
    Friend WithEvents txtDebug As TextBox
    Friend WithEvents btnClearDebug As Button
    Friend WithEvents tmrPoll As Timer
    Friend WithEvents notifyIcon As NotifyIcon
    Friend WithEvents btnOpenExport As Button
    Friend WithEvents btnPauseResumeTimer As Button
End Class
