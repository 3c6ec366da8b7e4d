<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form1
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
        Me.lblEnvironment = New System.Windows.Forms.Label()
        Me.cboEnvironment = New System.Windows.Forms.ComboBox()
        Me.lblEndpoint = New System.Windows.Forms.Label()
        Me.cboEndpoint = New System.Windows.Forms.ComboBox()
        Me.lblPath = New System.Windows.Forms.Label()
        Me.txtPath = New System.Windows.Forms.TextBox()
        Me.btnSend = New System.Windows.Forms.Button()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.lblResponse = New System.Windows.Forms.Label()
        Me.txtResponse = New System.Windows.Forms.TextBox()
        Me.chkPretty = New System.Windows.Forms.CheckBox()
        Me.btnCopy = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblEnvironment
        '
        Me.lblEnvironment.AutoSize = True
        Me.lblEnvironment.Location = New System.Drawing.Point(12, 15)
        Me.lblEnvironment.Name = "lblEnvironment"
        Me.lblEnvironment.Size = New System.Drawing.Size(72, 13)
        Me.lblEnvironment.TabIndex = 0
        Me.lblEnvironment.Text = "Environment:"
        '
        'cboEnvironment
        '
        Me.cboEnvironment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEnvironment.FormattingEnabled = True
        Me.cboEnvironment.Location = New System.Drawing.Point(95, 12)
        Me.cboEnvironment.Name = "cboEnvironment"
        Me.cboEnvironment.Size = New System.Drawing.Size(150, 21)
        Me.cboEnvironment.TabIndex = 1
        '
        'lblEndpoint
        '
        Me.lblEndpoint.AutoSize = True
        Me.lblEndpoint.Location = New System.Drawing.Point(12, 45)
        Me.lblEndpoint.Name = "lblEndpoint"
        Me.lblEndpoint.Size = New System.Drawing.Size(55, 13)
        Me.lblEndpoint.TabIndex = 2
        Me.lblEndpoint.Text = "Endpoint:"
        '
        'cboEndpoint
        '
        Me.cboEndpoint.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEndpoint.FormattingEnabled = True
        Me.cboEndpoint.Location = New System.Drawing.Point(95, 42)
        Me.cboEndpoint.Name = "cboEndpoint"
        Me.cboEndpoint.Size = New System.Drawing.Size(680, 21)
        Me.cboEndpoint.TabIndex = 3
        '
        'lblPath
        '
        Me.lblPath.AutoSize = True
        Me.lblPath.Location = New System.Drawing.Point(12, 75)
        Me.lblPath.Name = "lblPath"
        Me.lblPath.Size = New System.Drawing.Size(76, 13)
        Me.lblPath.TabIndex = 4
        Me.lblPath.Text = "Path / Query:"
        '
        'txtPath
        '
        Me.txtPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPath.Font = New System.Drawing.Font("Consolas", 9.0!)
        Me.txtPath.Location = New System.Drawing.Point(95, 72)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.Size = New System.Drawing.Size(599, 22)
        Me.txtPath.TabIndex = 5
        '
        'btnSend
        '
        Me.btnSend.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSend.Location = New System.Drawing.Point(700, 71)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(75, 25)
        Me.btnSend.TabIndex = 6
        Me.btnSend.Text = "Send"
        Me.btnSend.UseVisualStyleBackColor = True
        '
        'lblStatus
        '
        Me.lblStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblStatus.AutoEllipsis = True
        Me.lblStatus.Location = New System.Drawing.Point(12, 105)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(763, 18)
        Me.lblStatus.TabIndex = 7
        Me.lblStatus.Text = "Ready."
        '
        'lblResponse
        '
        Me.lblResponse.AutoSize = True
        Me.lblResponse.Location = New System.Drawing.Point(12, 130)
        Me.lblResponse.Name = "lblResponse"
        Me.lblResponse.Size = New System.Drawing.Size(58, 13)
        Me.lblResponse.TabIndex = 8
        Me.lblResponse.Text = "Response:"
        '
        'chkPretty
        '
        Me.chkPretty.AutoSize = True
        Me.chkPretty.Checked = True
        Me.chkPretty.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPretty.Location = New System.Drawing.Point(95, 129)
        Me.chkPretty.Name = "chkPretty"
        Me.chkPretty.Size = New System.Drawing.Size(120, 17)
        Me.chkPretty.TabIndex = 9
        Me.chkPretty.Text = "Pretty-print JSON"
        Me.chkPretty.UseVisualStyleBackColor = True
        '
        'btnCopy
        '
        Me.btnCopy.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCopy.Location = New System.Drawing.Point(700, 125)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(75, 23)
        Me.btnCopy.TabIndex = 10
        Me.btnCopy.Text = "Copy"
        Me.btnCopy.UseVisualStyleBackColor = True
        '
        'txtResponse
        '
        Me.txtResponse.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtResponse.Font = New System.Drawing.Font("Consolas", 9.0!)
        Me.txtResponse.Location = New System.Drawing.Point(12, 155)
        Me.txtResponse.Multiline = True
        Me.txtResponse.Name = "txtResponse"
        Me.txtResponse.ReadOnly = True
        Me.txtResponse.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtResponse.Size = New System.Drawing.Size(763, 405)
        Me.txtResponse.TabIndex = 11
        Me.txtResponse.WordWrap = False
        '
        'Form1
        '
        Me.AcceptButton = Me.btnSend
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(787, 572)
        Me.Controls.Add(Me.txtResponse)
        Me.Controls.Add(Me.btnCopy)
        Me.Controls.Add(Me.chkPretty)
        Me.Controls.Add(Me.lblResponse)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.btnSend)
        Me.Controls.Add(Me.txtPath)
        Me.Controls.Add(Me.lblPath)
        Me.Controls.Add(Me.cboEndpoint)
        Me.Controls.Add(Me.lblEndpoint)
        Me.Controls.Add(Me.cboEnvironment)
        Me.Controls.Add(Me.lblEnvironment)
        Me.MinimumSize = New System.Drawing.Size(640, 400)
        Me.Name = "Form1"
        Me.Text = "gartaNo API Test"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblEnvironment As Label
    Friend WithEvents cboEnvironment As ComboBox
    Friend WithEvents lblEndpoint As Label
    Friend WithEvents cboEndpoint As ComboBox
    Friend WithEvents lblPath As Label
    Friend WithEvents txtPath As TextBox
    Friend WithEvents btnSend As Button
    Friend WithEvents lblStatus As Label
    Friend WithEvents lblResponse As Label
    Friend WithEvents txtResponse As TextBox
    Friend WithEvents chkPretty As CheckBox
    Friend WithEvents btnCopy As Button
End Class
