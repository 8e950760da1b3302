Namespace SMAP6.DBAdmin
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddCustomProps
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
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddCustomProps))
    Me.lrAddCustomProps = New AlleVia.Common.LangRes(Me.components)
    Me.grbInfo = New System.Windows.Forms.GroupBox()
    Me.txtHelp = New System.Windows.Forms.TextBox()
    Me.btnHelp = New System.Windows.Forms.Button()
    Me.btnOK = New System.Windows.Forms.Button()
    Me.btnCancel = New System.Windows.Forms.Button()
    Me.chkFullValidation = New System.Windows.Forms.CheckBox()
    Me.lvwNewProps = New System.Windows.Forms.ListView()
    Me.colName = New System.Windows.Forms.ColumnHeader()
    Me.colValue = New System.Windows.Forms.ColumnHeader()
    Me.tlpNewProp = New System.Windows.Forms.TableLayoutPanel()
    Me.lblValue = New System.Windows.Forms.Label()
    Me.lblName = New System.Windows.Forms.Label()
    Me.txtName = New System.Windows.Forms.TextBox()
    Me.txtValue = New System.Windows.Forms.TextBox()
    Me.btnAdd = New SMAP6.Base.Controls.ToolTip.Button()
    Me.btnRemove = New SMAP6.Base.Controls.ToolTip.Button()
    CType(Me.lrAddCustomProps, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.grbInfo.SuspendLayout()
    Me.tlpNewProp.SuspendLayout()
    Me.SuspendLayout()
    '
    'lrAddCustomProps
    '
    Me.lrAddCustomProps.ControlClass = "frmAddCustomProps"
    Me.lrAddCustomProps.Namespace = "SMAP6.DBAdmin"
    Me.lrAddCustomProps.Parent = Me
    '
    'grbInfo
    '
    Me.grbInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.grbInfo.Controls.Add(Me.txtHelp)
    Me.grbInfo.Location = New System.Drawing.Point(12, 296)
    Me.lrAddCustomProps.SetLRSable(Me.grbInfo, AlleVia.Common.LRSOption.ToBeLocalized)
    Me.grbInfo.Name = "grbInfo"
    Me.grbInfo.Size = New System.Drawing.Size(403, 88)
    Me.grbInfo.TabIndex = 5
    Me.grbInfo.TabStop = False
    Me.grbInfo.Text = "#Instructions"
    '
    'txtHelp
    '
    Me.txtHelp.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.txtHelp.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.txtHelp.Cursor = System.Windows.Forms.Cursors.Default
    Me.txtHelp.Location = New System.Drawing.Point(6, 19)
    Me.lrAddCustomProps.SetLRSable(Me.txtHelp, AlleVia.Common.LRSOption.Localized)
    Me.txtHelp.Multiline = True
    Me.txtHelp.Name = "txtHelp"
    Me.txtHelp.ReadOnly = True
    Me.txtHelp.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.txtHelp.Size = New System.Drawing.Size(391, 63)
    Me.txtHelp.TabIndex = 0
    Me.txtHelp.Text = resources.GetString("txtHelp.Text")
    '
    'btnHelp
    '
    Me.btnHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnHelp.Location = New System.Drawing.Point(289, 392)
    Me.lrAddCustomProps.SetLRSable(Me.btnHelp, AlleVia.Common.LRSOption.ToBeLocalized)
    Me.btnHelp.Name = "btnHelp"
    Me.btnHelp.Size = New System.Drawing.Size(128, 28)
    Me.btnHelp.TabIndex = 8
    Me.btnHelp.Text = "Help"
    '
    'btnOK
    '
    Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnOK.Location = New System.Drawing.Point(155, 392)
    Me.lrAddCustomProps.SetLRSable(Me.btnOK, AlleVia.Common.LRSOption.ToBeLocalized)
    Me.btnOK.Name = "btnOK"
    Me.btnOK.Size = New System.Drawing.Size(128, 28)
    Me.btnOK.TabIndex = 7
    Me.btnOK.Text = "OK"
    '
    'btnCancel
    '
    Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnCancel.Location = New System.Drawing.Point(21, 392)
    Me.lrAddCustomProps.SetLRSable(Me.btnCancel, AlleVia.Common.LRSOption.ToBeLocalized)
    Me.btnCancel.Name = "btnCancel"
    Me.btnCancel.Size = New System.Drawing.Size(128, 28)
    Me.btnCancel.TabIndex = 6
    Me.btnCancel.Text = "Cancel"
    '
    'chkFullValidation
    '
    Me.chkFullValidation.AutoSize = True
    Me.chkFullValidation.Checked = True
    Me.chkFullValidation.CheckState = System.Windows.Forms.CheckState.Checked
    Me.chkFullValidation.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.chkFullValidation.Location = New System.Drawing.Point(16, 268)
    Me.lrAddCustomProps.SetLRSable(Me.chkFullValidation, AlleVia.Common.LRSOption.ToBeLocalized)
    Me.chkFullValidation.Name = "chkFullValidation"
    Me.chkFullValidation.Size = New System.Drawing.Size(224, 17)
    Me.chkFullValidation.TabIndex = 4
    Me.chkFullValidation.Text = "Skip adding new property if already exists"
    '
    'lvwNewProps
    '
    Me.lvwNewProps.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.lvwNewProps.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colName, Me.colValue})
    Me.lvwNewProps.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
    Me.lvwNewProps.Location = New System.Drawing.Point(12, 100)
    Me.lrAddCustomProps.SetLRSable(Me.lvwNewProps, AlleVia.Common.LRSOption.ToBeLocalized)
    Me.lvwNewProps.MultiSelect = False
    Me.lvwNewProps.Name = "lvwNewProps"
    Me.lvwNewProps.Size = New System.Drawing.Size(404, 160)
    Me.lvwNewProps.TabIndex = 3
    Me.lvwNewProps.UseCompatibleStateImageBehavior = False
    Me.lvwNewProps.View = System.Windows.Forms.View.Details
    '
    'colName
    '
    Me.lrAddCustomProps.SetLRSable(Me.colName, AlleVia.Common.LRSOption.ToBeLocalized)
    Me.colName.Text = "Name"
    Me.colName.Width = 186
    '
    'colValue
    '
    Me.lrAddCustomProps.SetLRSable(Me.colValue, AlleVia.Common.LRSOption.ToBeLocalized)
    Me.colValue.Text = "Default value"
    Me.colValue.Width = 201
    '
    'tlpNewProp
    '
    Me.tlpNewProp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.tlpNewProp.ColumnCount = 2
    Me.tlpNewProp.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
    Me.tlpNewProp.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
    Me.tlpNewProp.Controls.Add(Me.lblValue, 1, 0)
    Me.tlpNewProp.Controls.Add(Me.lblName, 0, 0)
    Me.tlpNewProp.Controls.Add(Me.txtName, 0, 1)
    Me.tlpNewProp.Controls.Add(Me.txtValue, 1, 1)
    Me.tlpNewProp.Location = New System.Drawing.Point(12, 8)
    Me.lrAddCustomProps.SetLRSable(Me.tlpNewProp, AlleVia.Common.LRSOption.ToBeLocalized)
    Me.tlpNewProp.Name = "tlpNewProp"
    Me.tlpNewProp.RowCount = 2
    Me.tlpNewProp.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
    Me.tlpNewProp.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
    Me.tlpNewProp.Size = New System.Drawing.Size(404, 48)
    Me.tlpNewProp.TabIndex = 0
    '
    'lblValue
    '
    Me.lblValue.AutoSize = True
    Me.lblValue.Dock = System.Windows.Forms.DockStyle.Fill
    Me.lblValue.Location = New System.Drawing.Point(205, 0)
    Me.lrAddCustomProps.SetLRSable(Me.lblValue, AlleVia.Common.LRSOption.ToBeLocalized)
    Me.lblValue.Name = "lblValue"
    Me.lblValue.Padding = New System.Windows.Forms.Padding(4, 2, 0, 0)
    Me.lblValue.Size = New System.Drawing.Size(196, 20)
    Me.lblValue.TabIndex = 1
    Me.lblValue.Text = "Default value:"
    '
    'lblName
    '
    Me.lblName.AutoSize = True
    Me.lblName.Dock = System.Windows.Forms.DockStyle.Fill
    Me.lblName.Location = New System.Drawing.Point(3, 0)
    Me.lrAddCustomProps.SetLRSable(Me.lblName, AlleVia.Common.LRSOption.ToBeLocalized)
    Me.lblName.Name = "lblName"
    Me.lblName.Padding = New System.Windows.Forms.Padding(4, 2, 0, 0)
    Me.lblName.Size = New System.Drawing.Size(196, 20)
    Me.lblName.TabIndex = 0
    Me.lblName.Text = "Name:"
    '
    'txtName
    '
    Me.txtName.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txtName.Location = New System.Drawing.Point(3, 23)
    Me.lrAddCustomProps.SetLRSable(Me.txtName, AlleVia.Common.LRSOption.Localized)
    Me.txtName.Name = "txtName"
    Me.txtName.Size = New System.Drawing.Size(196, 21)
    Me.txtName.TabIndex = 2
    '
    'txtValue
    '
    Me.txtValue.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txtValue.Location = New System.Drawing.Point(205, 23)
    Me.lrAddCustomProps.SetLRSable(Me.txtValue, AlleVia.Common.LRSOption.Localized)
    Me.txtValue.Name = "txtValue"
    Me.txtValue.Size = New System.Drawing.Size(196, 21)
    Me.txtValue.TabIndex = 3
    '
    'btnAdd
    '
    Me.btnAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnAdd.Location = New System.Drawing.Point(308, 64)
    Me.lrAddCustomProps.SetLRSable(Me.btnAdd, AlleVia.Common.LRSOption.ToBeLocalized)
    Me.btnAdd.Name = "btnAdd"
    Me.btnAdd.Size = New System.Drawing.Size(96, 24)
    Me.btnAdd.TabIndex = 2
    Me.btnAdd.Text = "Add"
    Me.btnAdd.ToolTipText = Nothing
    '
    'btnRemove
    '
    Me.btnRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnRemove.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnRemove.Location = New System.Drawing.Point(204, 64)
    Me.lrAddCustomProps.SetLRSable(Me.btnRemove, AlleVia.Common.LRSOption.ToBeLocalized)
    Me.btnRemove.Name = "btnRemove"
    Me.btnRemove.Size = New System.Drawing.Size(96, 24)
    Me.btnRemove.TabIndex = 1
    Me.btnRemove.Text = "Remove"
    Me.btnRemove.ToolTipText = Nothing
    '
    'frmAddCustomProps
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(428, 433)
    Me.Controls.Add(Me.btnAdd)
    Me.Controls.Add(Me.btnRemove)
    Me.Controls.Add(Me.tlpNewProp)
    Me.Controls.Add(Me.lvwNewProps)
    Me.Controls.Add(Me.chkFullValidation)
    Me.Controls.Add(Me.btnHelp)
    Me.Controls.Add(Me.btnOK)
    Me.Controls.Add(Me.btnCancel)
    Me.Controls.Add(Me.grbInfo)
    Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.lrAddCustomProps.SetLRSable(Me, AlleVia.Common.LRSOption.ToBeLocalized)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmAddCustomProps"
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Add new custom properties"
    CType(Me.lrAddCustomProps, System.ComponentModel.ISupportInitialize).EndInit()
    Me.grbInfo.ResumeLayout(False)
    Me.grbInfo.PerformLayout()
    Me.tlpNewProp.ResumeLayout(False)
    Me.tlpNewProp.PerformLayout()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub

  Friend WithEvents lrAddCustomProps As AlleVia.Common.LangRes
  Friend WithEvents grbInfo As System.Windows.Forms.GroupBox
  Friend WithEvents txtHelp As System.Windows.Forms.TextBox
  Friend WithEvents btnHelp As System.Windows.Forms.Button
  Friend WithEvents btnOK As System.Windows.Forms.Button
  Friend WithEvents btnCancel As System.Windows.Forms.Button
  Friend WithEvents tlpNewProp As System.Windows.Forms.TableLayoutPanel
  Friend WithEvents lblValue As System.Windows.Forms.Label
  Friend WithEvents lblName As System.Windows.Forms.Label
  Friend WithEvents txtName As System.Windows.Forms.TextBox
  Friend WithEvents txtValue As System.Windows.Forms.TextBox
  Friend WithEvents chkFullValidation As System.Windows.Forms.CheckBox
  Friend WithEvents btnAdd As SMAP6.Base.Controls.ToolTip.Button
  Friend WithEvents btnRemove As SMAP6.Base.Controls.ToolTip.Button
  Friend WithEvents colName As System.Windows.Forms.ColumnHeader
  Friend WithEvents colValue As System.Windows.Forms.ColumnHeader
    Private WithEvents lvwNewProps As ListView
End Class
End Namespace
