Namespace SMAP6.DBAdmin
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProps
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        Try
            repprop.Dispose()
        Catch ex As Exception

        End Try
        repprop = Nothing
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents chbUsePath As Base.Controls.ToolTip.CheckBox
    Friend WithEvents btnUpdate As Base.Controls.ToolTip.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents grpFlex As System.Windows.Forms.GroupBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProps))
        Me.chbUsePath = New AlleVia.SMAP.Base.Controls.ToolTip.CheckBox()
        Me.btnUpdate = New AlleVia.SMAP.Base.Controls.ToolTip.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.grpFlex = New System.Windows.Forms.GroupBox()
        Me.flexProp = New AlleVia.SMAP.Controls.ReportGrid()
        Me.lrProps = New AlleVia.Common.LangRes(Me.components)
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.grpFlex.SuspendLayout()
        CType(Me.flexProp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lrProps, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chbUsePath
        '
        Me.chbUsePath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chbUsePath.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chbUsePath.Location = New System.Drawing.Point(20, 275)
        Me.lrProps.SetLRSable(Me.chbUsePath, AlleVia.Common.LRSOption.LRS_DefalutTrue)
        Me.chbUsePath.Name = "chbUsePath"
        Me.chbUsePath.Size = New System.Drawing.Size(508, 19)
        Me.chbUsePath.TabIndex = 1
        Me.chbUsePath.Text = "Display full path"
        '
        'btnUpdate
        '
        Me.btnUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUpdate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUpdate.Location = New System.Drawing.Point(146, 304)
        Me.lrProps.SetLRSable(Me.btnUpdate, AlleVia.Common.LRSOption.LRS_DefalutTrue)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(128, 28)
        Me.btnUpdate.TabIndex = 3
        Me.btnUpdate.Text = "Update"
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOk.Location = New System.Drawing.Point(280, 304)
        Me.lrProps.SetLRSable(Me.btnOk, AlleVia.Common.LRSOption.LRS_DefalutTrue)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(128, 28)
        Me.btnOk.TabIndex = 4
        Me.btnOk.Text = "Ok"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Location = New System.Drawing.Point(12, 304)
        Me.lrProps.SetLRSable(Me.btnCancel, AlleVia.Common.LRSOption.LRS_DefalutTrue)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(128, 28)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        '
        'grpFlex
        '
        Me.grpFlex.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpFlex.Controls.Add(Me.flexProp)
        Me.grpFlex.Location = New System.Drawing.Point(8, 8)
        Me.lrProps.SetLRSable(Me.grpFlex, AlleVia.Common.LRSOption.LRS_DefalutTrue)
        Me.grpFlex.Name = "grpFlex"
        Me.grpFlex.Size = New System.Drawing.Size(534, 258)
        Me.grpFlex.TabIndex = 0
        Me.grpFlex.TabStop = False
        Me.grpFlex.Text = "Selected properties"
        '
        'flexProp
        '
        Me.flexProp.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flexProp.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.flexProp.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.flexProp.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flexProp.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.flexProp.ColumnInfo = resources.GetString("flexProp.ColumnInfo")
        Me.flexProp.ExtendAllCollsIfLast = False
        Me.flexProp.ExtendLastCol = True
        Me.flexProp.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.flexProp.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.flexProp.HideColumns = CType(resources.GetObject("flexProp.HideColumns"), System.Collections.Specialized.StringCollection)
        Me.flexProp.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.flexProp.Location = New System.Drawing.Point(8, 27)
        Me.lrProps.SetLRSable(Me.flexProp, AlleVia.Common.LRSOption.LRS_DefalutTrue)
        Me.flexProp.Name = "flexProp"
        Me.flexProp.Rows.Count = 5
        Me.flexProp.Rows.DefaultSize = 18
        Me.flexProp.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
        Me.flexProp.Size = New System.Drawing.Size(520, 223)
        Me.flexProp.StyleInfo = resources.GetString("flexProp.StyleInfo")
        Me.flexProp.TabIndex = 0
        '
        'lrProps
        '
        Me.lrProps.ControlClass = "frmProps"
        Me.lrProps.Namespace = "SMAP6.DBAdmin"
        Me.lrProps.Parent = Me
        '
        'btnHelp
        '
        Me.btnHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHelp.Location = New System.Drawing.Point(414, 304)
        Me.lrProps.SetLRSable(Me.btnHelp, AlleVia.Common.LRSOption.LRS_DefalutTrue)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(128, 28)
        Me.btnHelp.TabIndex = 5
        Me.btnHelp.Text = "Help"
        '
        'frmProps
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(552, 344)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.grpFlex)
        Me.Controls.Add(Me.chbUsePath)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnUpdate)
        Me.Controls.Add(Me.btnOk)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.lrProps.SetLRSable(Me, AlleVia.Common.LRSOption.LRS_DefalutTrue)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(568, 260)
        Me.Name = "frmProps"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Settings"
        Me.grpFlex.ResumeLayout(False)
        CType(Me.flexProp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lrProps, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lrProps As AlleVia.Common.LangRes
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents flexProp As AlleVia.SMAP.Controls.ReportGrid
End Class
End Namespace
