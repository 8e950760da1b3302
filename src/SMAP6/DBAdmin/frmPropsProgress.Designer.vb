Namespace SMAP6.DBAdmin
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPropsProgress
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
		components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPropsProgress))
		Me.prbProps = New System.Windows.Forms.ProgressBar()
		Me.pcbIcon = New System.Windows.Forms.PictureBox()
		Me.lblText = New System.Windows.Forms.Label()
		Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
		CType(Me.pcbIcon, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'prbProps
		'
		Me.prbProps.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.prbProps.Location = New System.Drawing.Point(12, 56)
		Me.prbProps.Maximum = 10
		Me.prbProps.Name = "prbProps"
		Me.prbProps.Size = New System.Drawing.Size(372, 23)
		Me.prbProps.Step = 1
		Me.prbProps.TabIndex = 5
		'
		'pcbIcon
		'
		Me.pcbIcon.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.pcbIcon.Image = CType(resources.GetObject("pcbIcon.Image"), System.Drawing.Image)
		Me.pcbIcon.Location = New System.Drawing.Point(12, 12)
		Me.pcbIcon.Name = "pcbIcon"
		Me.pcbIcon.Size = New System.Drawing.Size(32, 32)
		Me.pcbIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
		Me.pcbIcon.TabIndex = 4
		Me.pcbIcon.TabStop = False
		'
		'lblText
		'
		Me.lblText.BackColor = System.Drawing.Color.White
		Me.lblText.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.lblText.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
		Me.lblText.Location = New System.Drawing.Point(52, 16)
		Me.lblText.Name = "lblText"
		Me.lblText.Size = New System.Drawing.Size(324, 28)
		Me.lblText.TabIndex = 3
		Me.lblText.Text = "Please wait. The process can take several minutes."
		Me.lblText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'frmPropsProgress
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.White
		Me.ClientSize = New System.Drawing.Size(394, 90)
		Me.ControlBox = False
		Me.Controls.Add(Me.prbProps)
		Me.Controls.Add(Me.pcbIcon)
		Me.Controls.Add(Me.lblText)
		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
		Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
		Me.Name = "frmPropsProgress"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Adding new custom properties ..."
		Me.TopMost = True
		CType(Me.pcbIcon, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents prbProps As System.Windows.Forms.ProgressBar
	Friend WithEvents pcbIcon As System.Windows.Forms.PictureBox
	Friend WithEvents lblText As System.Windows.Forms.Label
	Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
End Namespace
