Namespace SMAP6.DBAdmin
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UpdateForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents paButtons As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents cvCategories As Controls.CatViewer
    Friend WithEvents chkCheckLinks As Base.Controls.ToolTip.CheckBox
    Friend WithEvents paCategories As System.Windows.Forms.Panel
    Friend WithEvents lblCategories As System.Windows.Forms.Label
    Friend WithEvents btnUpdateSel As Base.Controls.ToolTip.Button
    Friend WithEvents lrUpdateForm As AlleVia.Common.LangRes
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents btnUpdateAll As Base.Controls.ToolTip.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UpdateForm))
        Me.paButtons = New System.Windows.Forms.Panel()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.btnUpdateAll = New SMAP6.Base.Controls.ToolTip.Button()
        Me.chkCheckLinks = New SMAP6.Base.Controls.ToolTip.CheckBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnUpdateSel = New SMAP6.Base.Controls.ToolTip.Button()
        Me.paCategories = New System.Windows.Forms.Panel()
        Me.cvCategories = New SMAP6.Controls.CatViewer()
        Me.lblCategories = New System.Windows.Forms.Label()
        Me.lrUpdateForm = New AlleVia.Common.LangRes(Me.components)
        Me.paButtons.SuspendLayout()
        Me.paCategories.SuspendLayout()
        CType(Me.lrUpdateForm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'paButtons
        '
        Me.paButtons.Controls.Add(Me.btnHelp)
        Me.paButtons.Controls.Add(Me.btnUpdateAll)
        Me.paButtons.Controls.Add(Me.chkCheckLinks)
        Me.paButtons.Controls.Add(Me.btnCancel)
        Me.paButtons.Controls.Add(Me.btnUpdateSel)
        Me.paButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.paButtons.Location = New System.Drawing.Point(0, 245)
        Me.lrUpdateForm.SetLRSable(Me.paButtons, AlleVia.Common.LRSOption.LRSupport)
        Me.paButtons.Name = "paButtons"
        Me.paButtons.Size = New System.Drawing.Size(556, 84)
        Me.paButtons.TabIndex = 1
        '
        'btnHelp
        '
        Me.btnHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHelp.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.btnHelp.Location = New System.Drawing.Point(416, 44)
        Me.lrUpdateForm.SetLRSable(Me.btnHelp, AlleVia.Common.LRSOption.LRSupport)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(128, 28)
        Me.btnHelp.TabIndex = 6
        Me.btnHelp.Text = "#Help"
        '
        'btnUpdateAll
        '
        Me.btnUpdateAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUpdateAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUpdateAll.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.btnUpdateAll.Location = New System.Drawing.Point(282, 44)
        Me.lrUpdateForm.SetLRSable(Me.btnUpdateAll, AlleVia.Common.LRSOption.LRSupport)
        Me.btnUpdateAll.Name = "btnUpdateAll"
        Me.btnUpdateAll.Size = New System.Drawing.Size(128, 28)
        Me.btnUpdateAll.TabIndex = 5
        Me.btnUpdateAll.Text = "#Update all"
        '
        'chkCheckLinks
        '
        Me.chkCheckLinks.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkCheckLinks.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.chkCheckLinks.Location = New System.Drawing.Point(12, 12)
        Me.lrUpdateForm.SetLRSable(Me.chkCheckLinks, AlleVia.Common.LRSOption.LRSupport)
        Me.chkCheckLinks.Name = "chkCheckLinks"
        Me.chkCheckLinks.Size = New System.Drawing.Size(352, 24)
        Me.chkCheckLinks.TabIndex = 3
        Me.chkCheckLinks.Text = "#Scan Links"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(14, 44)
        Me.lrUpdateForm.SetLRSable(Me.btnCancel, AlleVia.Common.LRSOption.LRSupport)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(128, 28)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "#Cancel"
        '
        'btnUpdateSel
        '
        Me.btnUpdateSel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUpdateSel.Enabled = False
        Me.btnUpdateSel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUpdateSel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.btnUpdateSel.Location = New System.Drawing.Point(148, 44)
        Me.lrUpdateForm.SetLRSable(Me.btnUpdateSel, AlleVia.Common.LRSOption.LRSupport)
        Me.btnUpdateSel.Name = "btnUpdateSel"
        Me.btnUpdateSel.Size = New System.Drawing.Size(128, 28)
        Me.btnUpdateSel.TabIndex = 0
        Me.btnUpdateSel.Text = "#Update selected"
        '
        'paCategories
        '
        Me.paCategories.Controls.Add(Me.cvCategories)
        Me.paCategories.Controls.Add(Me.lblCategories)
        Me.paCategories.Dock = System.Windows.Forms.DockStyle.Fill
        Me.paCategories.Location = New System.Drawing.Point(0, 0)
        Me.lrUpdateForm.SetLRSable(Me.paCategories, AlleVia.Common.LRSOption.LRSupport)
        Me.paCategories.Name = "paCategories"
        Me.paCategories.Padding = New System.Windows.Forms.Padding(12, 8, 12, 0)
        Me.paCategories.Size = New System.Drawing.Size(556, 245)
        Me.paCategories.TabIndex = 2
        '
        'cvCategories
        '
        Me.cvCategories.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.cvCategories.CheckBoxes = True
        Me.cvCategories.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cvCategories.Location = New System.Drawing.Point(12, 31)
        Me.lrUpdateForm.SetLRSable(Me.cvCategories, AlleVia.Common.LRSOption.LRSupport)
        Me.cvCategories.Name = "cvCategories"
        Me.cvCategories.SaveFileName = "DBACatUpdate.exp"
        Me.cvCategories.Size = New System.Drawing.Size(532, 214)
        Me.cvCategories.TabIndex = 0
        '
        'lblCategories
        '
        Me.lblCategories.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblCategories.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblCategories.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblCategories.Location = New System.Drawing.Point(12, 8)
        Me.lrUpdateForm.SetLRSable(Me.lblCategories, AlleVia.Common.LRSOption.LRSupport)
        Me.lblCategories.Name = "lblCategories"
        Me.lblCategories.Size = New System.Drawing.Size(532, 23)
        Me.lblCategories.TabIndex = 1
        Me.lblCategories.Text = "#Checked categories for update:"
        Me.lblCategories.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lrUpdateForm
        '
        Me.lrUpdateForm.ControlClass = "UpdateForm"
        Me.lrUpdateForm.Namespace = "SMAP6.DBAdmin"
        Me.lrUpdateForm.Parent = Me
        '
        'UpdateForm
        '
        Me.ClientSize = New System.Drawing.Size(556, 329)
        Me.Controls.Add(Me.paCategories)
        Me.Controls.Add(Me.paButtons)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.lrUpdateForm.SetLRSable(Me, AlleVia.Common.LRSOption.LRSupport)
        Me.MinimumSize = New System.Drawing.Size(572, 352)
        Me.Name = "UpdateForm"
        Me.Text = "#Document Update"
        Me.paButtons.ResumeLayout(False)
        Me.paCategories.ResumeLayout(False)
        CType(Me.lrUpdateForm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
