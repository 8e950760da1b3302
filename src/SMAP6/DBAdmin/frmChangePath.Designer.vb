Namespace SMAP6.DBAdmin
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChangePath
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lrChangePath As AlleVia.Common.LangRes
	Friend WithEvents btnHelp As System.Windows.Forms.Button
    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Public WithEvents brsNew As AlleVia.SMAP.Controls.ctrBrowsePath
    Public WithEvents cmbOld As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChangePath))
        Me.brsNew = New AlleVia.SMAP.Controls.ctrBrowsePath
        Me.cmbOld = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnOk = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lrChangePath = New AlleVia.Common.LangRes(Me.components)
        Me.btnHelp = New System.Windows.Forms.Button
        CType(Me.lrChangePath, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'brsNew
        '
        Me.brsNew.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.brsNew.bStyle = Me.brsNew.bStyle.eDirectorySelect ' through the instance: in VB the enum browseStyle clashes with the property BrowseStyle
        Me.brsNew.bValdiateNames = False
        Me.brsNew.Location = New System.Drawing.Point(13, 99)
        Me.lrChangePath.SetLRSable(Me.brsNew, AlleVia.Common.LRSOption.LRS_HASLANG)
        Me.brsNew.Name = "brsNew"
        Me.brsNew.Size = New System.Drawing.Size(427, 23)
        Me.brsNew.strStartPath = Nothing
        Me.brsNew.TabIndex = 9
        '
        'cmbOld
        '
        Me.cmbOld.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbOld.BackColor = System.Drawing.Color.SeaShell
        Me.cmbOld.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbOld.Location = New System.Drawing.Point(13, 37)
        Me.lrChangePath.SetLRSable(Me.cmbOld, AlleVia.Common.LRSOption.LRS_HASTOOLTIP)
        Me.cmbOld.Name = "cmbOld"
        Me.cmbOld.Size = New System.Drawing.Size(427, 22)
        Me.cmbOld.Sorted = True
        Me.cmbOld.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(27, 13)
        Me.lrChangePath.SetLRSable(Me.Label1, AlleVia.Common.LRSOption.LRS_HASLANG)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(274, 20)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Old Path:"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(27, 79)
        Me.lrChangePath.SetLRSable(Me.Label2, AlleVia.Common.LRSOption.LRS_HASLANG)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(274, 16)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "New Path:"
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOk.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.btnOk.Location = New System.Drawing.Point(176, 136)
        Me.lrChangePath.SetLRSable(Me.btnOk, AlleVia.Common.LRSOption.LRS_HASLANG)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(129, 28)
        Me.btnOk.TabIndex = 11
        Me.btnOk.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Location = New System.Drawing.Point(40, 136)
        Me.lrChangePath.SetLRSable(Me.btnCancel, AlleVia.Common.LRSOption.LRS_HASLANG)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(130, 28)
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Text = "Cancel"
        '
        'lrChangePath
        '
        Me.lrChangePath.CallInEndInit = False
        Me.lrChangePath.ControlClass = "frmChangePath"
        Me.lrChangePath.Namespace = "SMAP6.DBAdmin"
        Me.lrChangePath.Parent = Me
        '
        'btnHelp
        '
        Me.btnHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHelp.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.btnHelp.Location = New System.Drawing.Point(311, 136)
        Me.lrChangePath.SetLRSable(Me.btnHelp, AlleVia.Common.LRSOption.LRS_HASLANG)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(129, 28)
        Me.btnHelp.TabIndex = 12
        Me.btnHelp.Text = "Help"
        '
        'frmChangePath
        '
        Me.ClientSize = New System.Drawing.Size(452, 177)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.brsNew)
        Me.Controls.Add(Me.cmbOld)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.lrChangePath.SetLRSable(Me, AlleVia.Common.LRSOption.LRS_HASLANG)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(900, 215)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(468, 215)
        Me.Name = "frmChangePath"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Change paths"
        CType(Me.lrChangePath, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
