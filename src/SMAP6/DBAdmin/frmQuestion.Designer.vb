Namespace SMAP6.DBAdmin
Partial Class frmQuestion
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

	'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Public WithEvents btnNoall As System.Windows.Forms.Button
    Public WithEvents btnNo As System.Windows.Forms.Button
    Public WithEvents btnYesAll As System.Windows.Forms.Button
    Public WithEvents btnYes As System.Windows.Forms.Button
    Public WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Public WithEvents lblText As System.Windows.Forms.Label
    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lrQuestion As AlleVia.Common.LangRes
    Friend WithEvents txtFile As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmQuestion))
		Me.btnNoall = New System.Windows.Forms.Button()
		Me.btnNo = New System.Windows.Forms.Button()
		Me.btnYesAll = New System.Windows.Forms.Button()
		Me.btnYes = New System.Windows.Forms.Button()
		Me.GroupBox1 = New System.Windows.Forms.GroupBox()
		Me.lblText = New System.Windows.Forms.Label()
		Me.GroupBox2 = New System.Windows.Forms.GroupBox()
		Me.txtFile = New System.Windows.Forms.TextBox()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.lrQuestion = New AlleVia.Common.LangRes(Me.components)
		Me.GroupBox1.SuspendLayout()
		Me.GroupBox2.SuspendLayout()
		CType(Me.lrQuestion, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'btnNoall
		'
		Me.btnNoall.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnNoall.DialogResult = System.Windows.Forms.DialogResult.Ignore
		Me.btnNoall.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.btnNoall.Location = New System.Drawing.Point(320, 148)
		Me.lrQuestion.SetLRSable(Me.btnNoall, AlleVia.Common.LRSOption.AUTO)
		Me.btnNoall.Name = "btnNoall"
		Me.btnNoall.Size = New System.Drawing.Size(96, 24)
		Me.btnNoall.TabIndex = 5
		Me.btnNoall.Text = "No to all"
		'
		'btnNo
		'
		Me.btnNo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnNo.DialogResult = System.Windows.Forms.DialogResult.No
		Me.btnNo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.btnNo.Location = New System.Drawing.Point(216, 148)
		Me.lrQuestion.SetLRSable(Me.btnNo, AlleVia.Common.LRSOption.AUTO)
		Me.btnNo.Name = "btnNo"
		Me.btnNo.Size = New System.Drawing.Size(96, 24)
		Me.btnNo.TabIndex = 4
		Me.btnNo.Text = "No"
		'
		'btnYesAll
		'
		Me.btnYesAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnYesAll.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.btnYesAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.btnYesAll.Location = New System.Drawing.Point(112, 148)
		Me.lrQuestion.SetLRSable(Me.btnYesAll, AlleVia.Common.LRSOption.AUTO)
		Me.btnYesAll.Name = "btnYesAll"
		Me.btnYesAll.Size = New System.Drawing.Size(96, 24)
		Me.btnYesAll.TabIndex = 3
		Me.btnYesAll.Text = "Yes to all"
		'
		'btnYes
		'
		Me.btnYes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnYes.DialogResult = System.Windows.Forms.DialogResult.Yes
		Me.btnYes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.btnYes.Location = New System.Drawing.Point(8, 148)
		Me.lrQuestion.SetLRSable(Me.btnYes, AlleVia.Common.LRSOption.AUTO)
		Me.btnYes.Name = "btnYes"
		Me.btnYes.Size = New System.Drawing.Size(96, 24)
		Me.btnYes.TabIndex = 2
		Me.btnYes.Text = "Yes"
		'
		'GroupBox1
		'
		Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
		Me.GroupBox1.Controls.Add(Me.lblText)
		Me.GroupBox1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.GroupBox1.Location = New System.Drawing.Point(8, 52)
		Me.lrQuestion.SetLRSable(Me.GroupBox1, AlleVia.Common.LRSOption.AUTO)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(406, 88)
		Me.GroupBox1.TabIndex = 1
		Me.GroupBox1.TabStop = False
		Me.GroupBox1.Text = "Warning"
		'
		'lblText
		'
		Me.lblText.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.lblText.BackColor = System.Drawing.SystemColors.Control
		Me.lblText.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblText.Location = New System.Drawing.Point(3, 17)
		Me.lrQuestion.SetLRSable(Me.lblText, AlleVia.Common.LRSOption.AUTO)
		Me.lblText.Name = "lblText"
		Me.lblText.Size = New System.Drawing.Size(400, 68)
		Me.lblText.TabIndex = 0
		Me.lblText.Text = "Jsi blbej nebo to jen delas? Chces fakt smazat harddisk C?"
		'
		'GroupBox2
		'
		Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.GroupBox2.BackColor = System.Drawing.SystemColors.Control
		Me.GroupBox2.Controls.Add(Me.txtFile)
		Me.GroupBox2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.GroupBox2.Location = New System.Drawing.Point(8, 8)
		Me.lrQuestion.SetLRSable(Me.GroupBox2, AlleVia.Common.LRSOption.AUTO)
		Me.GroupBox2.Name = "GroupBox2"
		Me.GroupBox2.Size = New System.Drawing.Size(406, 36)
		Me.GroupBox2.TabIndex = 0
		Me.GroupBox2.TabStop = False
		Me.GroupBox2.Text = "File"
		'
		'txtFile
		'
		Me.txtFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtFile.BackColor = System.Drawing.SystemColors.Control
		Me.txtFile.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.txtFile.Location = New System.Drawing.Point(3, 13)
		Me.lrQuestion.SetLRSable(Me.txtFile, AlleVia.Common.LRSOption.FALSE)
		Me.txtFile.Name = "txtFile"
		Me.txtFile.ReadOnly = True
		Me.txtFile.Size = New System.Drawing.Size(400, 14)
		Me.txtFile.TabIndex = 0
		Me.txtFile.Text = "TextBox1"
		'
		'lrQuestion
		'
		Me.lrQuestion.SetLRSable(Me.ToolTip1, AlleVia.Common.LRSOption.AUTO)
		Me.lrQuestion.ControlClass = "frmQuestion"
		Me.lrQuestion.Namespace = "SMAP6.DBAdmin"
		Me.lrQuestion.Parent = Me
		'
		'frmQuestion
		'
		Me.AcceptButton = Me.btnYes
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
		Me.CancelButton = Me.btnNo
		Me.ClientSize = New System.Drawing.Size(422, 181)
		Me.Controls.Add(Me.GroupBox2)
		Me.Controls.Add(Me.GroupBox1)
		Me.Controls.Add(Me.btnNoall)
		Me.Controls.Add(Me.btnNo)
		Me.Controls.Add(Me.btnYesAll)
		Me.Controls.Add(Me.btnYes)
		Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.lrQuestion.SetLRSable(Me, AlleVia.Common.LRSOption.AUTO)
		Me.MaximizeBox = False
		Me.MinimumSize = New System.Drawing.Size(430, 215)
		Me.Name = "frmQuestion"
		Me.ShowIcon = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Registering..."
		Me.GroupBox1.ResumeLayout(False)
		Me.GroupBox2.ResumeLayout(False)
		Me.GroupBox2.PerformLayout()
		CType(Me.lrQuestion, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub

#End Region

End Class
End Namespace
