<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStatusReport
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStatusReport))
		Me.txtStatus = New System.Windows.Forms.TextBox()
		Me.btnOKButton = New System.Windows.Forms.Button()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.btnSaveReport = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		'
		'txtStatus
		'
		Me.txtStatus.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtStatus.Location = New System.Drawing.Point(4, 5)
		Me.txtStatus.Multiline = True
		Me.txtStatus.Name = "txtStatus"
		Me.txtStatus.ScrollBars = System.Windows.Forms.ScrollBars.Both
		Me.txtStatus.Size = New System.Drawing.Size(449, 256)
		Me.txtStatus.TabIndex = 51
		'
		'btnOKButton
		'
		Me.btnOKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnOKButton.BackColor = System.Drawing.SystemColors.Control
		Me.btnOKButton.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnOKButton.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.btnOKButton.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnOKButton.Location = New System.Drawing.Point(381, 269)
		Me.btnOKButton.Name = "btnOKButton"
		Me.btnOKButton.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnOKButton.Size = New System.Drawing.Size(68, 25)
		Me.btnOKButton.TabIndex = 49
		Me.btnOKButton.Text = "&OK"
		Me.btnOKButton.UseVisualStyleBackColor = True
		'
		'btnSaveReport
		'
		Me.btnSaveReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnSaveReport.BackColor = System.Drawing.SystemColors.Control
		Me.btnSaveReport.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnSaveReport.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.btnSaveReport.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnSaveReport.Location = New System.Drawing.Point(297, 269)
		Me.btnSaveReport.Name = "btnSaveReport"
		Me.btnSaveReport.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnSaveReport.Size = New System.Drawing.Size(68, 25)
		Me.btnSaveReport.TabIndex = 50
		Me.btnSaveReport.Text = "&Speichern"
		Me.ToolTip1.SetToolTip(Me.btnSaveReport, "Save Report")
		Me.btnSaveReport.UseVisualStyleBackColor = True
		'
		'frmStatusReport
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(456, 298)
		Me.Controls.Add(Me.txtStatus)
		Me.Controls.Add(Me.btnOKButton)
		Me.Controls.Add(Me.btnSaveReport)
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Name = "frmStatusReport"
		Me.Text = "Status-Report"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents txtStatus As System.Windows.Forms.TextBox
	Public WithEvents btnOKButton As System.Windows.Forms.Button
    Public WithEvents btnSaveReport As System.Windows.Forms.Button
#End Region
End Class
