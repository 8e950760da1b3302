Namespace SMAP6.DBAdmin
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddPurchased
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddPurchased))
        Me.rdb1Part = New System.Windows.Forms.RadioButton()
        Me.rdbMoreParts = New System.Windows.Forms.RadioButton()
        Me.rbdDelivery = New System.Windows.Forms.RadioButton()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.rdbAdder = New System.Windows.Forms.RadioButton()
        Me.grbInfo = New System.Windows.Forms.GroupBox()
        Me.txtHelp = New System.Windows.Forms.TextBox()
        Me.lrAddPurchased = New AlleVia.Common.LangRes(Me.components)
        Me.lblDeliveryDB = New System.Windows.Forms.Label()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.txtDatabase = New System.Windows.Forms.TextBox()
        Me.btnBrowseDatabase = New System.Windows.Forms.Button()
        Me.brsDeliveryPath2 = New SMAP6.DBAdmin.ctrBrowseMag()
        Me.brsDeliveryPath1 = New SMAP6.DBAdmin.ctrBrowseMag()
        Me.lblCurrentDB = New System.Windows.Forms.Label()
        Me.grbInfo.SuspendLayout()
        CType(Me.lrAddPurchased, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rdb1Part
        '
        Me.rdb1Part.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rdb1Part.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdb1Part.Location = New System.Drawing.Point(12, 200)
        Me.lrAddPurchased.SetLRSable(Me.rdb1Part, AlleVia.Common.LRSOption.LoadStrings)
        Me.rdb1Part.Name = "rdb1Part"
        Me.rdb1Part.Size = New System.Drawing.Size(521, 30)
        Me.rdb1Part.TabIndex = 6
        Me.rdb1Part.Text = "#Add from existing single part file"
        Me.rdb1Part.UseVisualStyleBackColor = True
        '
        'rdbMoreParts
        '
        Me.rdbMoreParts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rdbMoreParts.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdbMoreParts.Location = New System.Drawing.Point(12, 232)
        Me.lrAddPurchased.SetLRSable(Me.rdbMoreParts, AlleVia.Common.LRSOption.LoadStrings)
        Me.rdbMoreParts.Name = "rdbMoreParts"
        Me.rdbMoreParts.Size = New System.Drawing.Size(521, 30)
        Me.rdbMoreParts.TabIndex = 7
        Me.rdbMoreParts.Text = "#Add from existing multiple part files"
        Me.rdbMoreParts.UseVisualStyleBackColor = True
        '
        'rbdDelivery
        '
        Me.rbdDelivery.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbdDelivery.Checked = True
        Me.rbdDelivery.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbdDelivery.Location = New System.Drawing.Point(12, 12)
        Me.lrAddPurchased.SetLRSable(Me.rbdDelivery, AlleVia.Common.LRSOption.LoadStrings)
        Me.rbdDelivery.Name = "rbdDelivery"
        Me.rbdDelivery.Size = New System.Drawing.Size(520, 16)
        Me.rbdDelivery.TabIndex = 0
        Me.rbdDelivery.TabStop = True
        Me.rbdDelivery.Text = "#Add from a delivery database (Recommended)"
        Me.rbdDelivery.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNext.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNext.Location = New System.Drawing.Point(282, 385)
        Me.lrAddPurchased.SetLRSable(Me.btnNext, AlleVia.Common.LRSOption.LoadStrings)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(128, 28)
        Me.btnNext.TabIndex = 10
        Me.btnNext.Text = "#Next"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Location = New System.Drawing.Point(148, 385)
        Me.lrAddPurchased.SetLRSable(Me.btnCancel, AlleVia.Common.LRSOption.LoadStrings)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(128, 28)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "#Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'rdbAdder
        '
        Me.rdbAdder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rdbAdder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdbAdder.Location = New System.Drawing.Point(12, 168)
        Me.lrAddPurchased.SetLRSable(Me.rdbAdder, AlleVia.Common.LRSOption.LoadStrings)
        Me.rdbAdder.Name = "rdbAdder"
        Me.rdbAdder.Size = New System.Drawing.Size(521, 30)
        Me.rdbAdder.TabIndex = 5
        Me.rdbAdder.Text = "#Add new part file(s)"
        Me.rdbAdder.UseVisualStyleBackColor = True
        '
        'grbInfo
        '
        Me.grbInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grbInfo.Controls.Add(Me.txtHelp)
        Me.grbInfo.Location = New System.Drawing.Point(12, 268)
        Me.lrAddPurchased.SetLRSable(Me.grbInfo, AlleVia.Common.LRSOption.LoadStrings)
        Me.grbInfo.Name = "grbInfo"
        Me.grbInfo.Size = New System.Drawing.Size(532, 108)
        Me.grbInfo.TabIndex = 8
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
        Me.lrAddPurchased.SetLRSable(Me.txtHelp, AlleVia.Common.LRSOption.LoadLanguage)
        Me.txtHelp.Multiline = True
        Me.txtHelp.Name = "txtHelp"
        Me.txtHelp.ReadOnly = True
        Me.txtHelp.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtHelp.Size = New System.Drawing.Size(520, 83)
        Me.txtHelp.TabIndex = 0
        '
        'lrAddPurchased
        '
        Me.lrAddPurchased.CallInEndInit = False
        Me.lrAddPurchased.ControlClass = "frmAddPurchased"
        Me.lrAddPurchased.Namespace = "SMAP6.DBAdmin"
        Me.lrAddPurchased.Parent = Me
        '
        'lblDeliveryDB
        '
        Me.lblDeliveryDB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDeliveryDB.Location = New System.Drawing.Point(32, 32)
        Me.lrAddPurchased.SetLRSable(Me.lblDeliveryDB, AlleVia.Common.LRSOption.LoadStrings)
        Me.lblDeliveryDB.Name = "lblDeliveryDB"
        Me.lblDeliveryDB.Size = New System.Drawing.Size(500, 19)
        Me.lblDeliveryDB.TabIndex = 1
        Me.lblDeliveryDB.Text = "Standard Parts Installation Database"
        Me.lblDeliveryDB.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnHelp
        '
        Me.btnHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHelp.Location = New System.Drawing.Point(416, 385)
        Me.lrAddPurchased.SetLRSable(Me.btnHelp, AlleVia.Common.LRSOption.LoadStrings)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(128, 28)
        Me.btnHelp.TabIndex = 11
        Me.btnHelp.Text = "Help"
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'txtDatabase
        '
        Me.txtDatabase.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDatabase.Enabled = False
        Me.txtDatabase.Location = New System.Drawing.Point(28, 136)
        Me.lrAddPurchased.SetLRSable(Me.txtDatabase, AlleVia.Common.LRSOption.LoadLanguage)
        Me.txtDatabase.Name = "txtDatabase"
        Me.txtDatabase.ReadOnly = True
        Me.txtDatabase.Size = New System.Drawing.Size(476, 21)
        Me.txtDatabase.TabIndex = 3
        '
        'btnBrowseDatabase
        '
        Me.btnBrowseDatabase.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowseDatabase.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBrowseDatabase.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.btnBrowseDatabase.Location = New System.Drawing.Point(504, 136)
        Me.lrAddPurchased.SetLRSable(Me.btnBrowseDatabase, AlleVia.Common.LRSOption.LoadStrings)
        Me.btnBrowseDatabase.Name = "btnBrowseDatabase"
        Me.btnBrowseDatabase.Size = New System.Drawing.Size(22, 21)
        Me.btnBrowseDatabase.TabIndex = 4
        Me.btnBrowseDatabase.Text = ".."
        '
        'brsDeliveryPath2
        '
        Me.brsDeliveryPath2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.brsDeliveryPath2.bStyle = SMAP6.Controls.ctrBrowsePath.browseStyle.MultipleFiles
        Me.brsDeliveryPath2.bValdiateNames = False
        Me.brsDeliveryPath2.Location = New System.Drawing.Point(28, 84)
        Me.lrAddPurchased.SetLRSable(Me.brsDeliveryPath2, AlleVia.Common.LRSOption.LoadStrings)
        Me.brsDeliveryPath2.Name = "brsDeliveryPath2"
        Me.brsDeliveryPath2.Size = New System.Drawing.Size(500, 24)
        Me.brsDeliveryPath2.strStartPath = Nothing
        Me.brsDeliveryPath2.TabIndex = 3
        '
        'brsDeliveryPath1
        '
        Me.brsDeliveryPath1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.brsDeliveryPath1.bStyle = SMAP6.Controls.ctrBrowsePath.browseStyle.MultipleFiles
        Me.brsDeliveryPath1.bValdiateNames = False
        Me.brsDeliveryPath1.Location = New System.Drawing.Point(28, 54)
        Me.lrAddPurchased.SetLRSable(Me.brsDeliveryPath1, AlleVia.Common.LRSOption.LoadStrings)
        Me.brsDeliveryPath1.Name = "brsDeliveryPath1"
        Me.brsDeliveryPath1.Size = New System.Drawing.Size(500, 24)
        Me.brsDeliveryPath1.strStartPath = Nothing
        Me.brsDeliveryPath1.TabIndex = 2
        '
        'lblCurrentDB
        '
        Me.lblCurrentDB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCurrentDB.Location = New System.Drawing.Point(28, 112)
        Me.lrAddPurchased.SetLRSable(Me.lblCurrentDB, AlleVia.Common.LRSOption.LoadStrings)
        Me.lblCurrentDB.Name = "lblCurrentDB"
        Me.lblCurrentDB.Size = New System.Drawing.Size(492, 19)
        Me.lblCurrentDB.TabIndex = 5
        Me.lblCurrentDB.Text = "Current Standard Parts Database"
        Me.lblCurrentDB.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmAddPurchased
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(554, 425)
        Me.Controls.Add(Me.brsDeliveryPath2)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.brsDeliveryPath1)
        Me.Controls.Add(Me.lblDeliveryDB)
        Me.Controls.Add(Me.grbInfo)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.rbdDelivery)
        Me.Controls.Add(Me.rdbMoreParts)
        Me.Controls.Add(Me.rdbAdder)
        Me.Controls.Add(Me.rdb1Part)
        Me.Controls.Add(Me.lblCurrentDB)
        Me.Controls.Add(Me.btnBrowseDatabase)
        Me.Controls.Add(Me.txtDatabase)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.lrAddPurchased.SetLRSable(Me, AlleVia.Common.LRSOption.LoadStrings)
        Me.MaximizeBox = False
        Me.Name = "frmAddPurchased"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "#Add Purchased Standard Parts"
        Me.grbInfo.ResumeLayout(False)
        Me.grbInfo.PerformLayout()
        CType(Me.lrAddPurchased, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rdb1Part As System.Windows.Forms.RadioButton
    Friend WithEvents rdbMoreParts As System.Windows.Forms.RadioButton
    Friend WithEvents rbdDelivery As System.Windows.Forms.RadioButton
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents rdbAdder As System.Windows.Forms.RadioButton
    Friend WithEvents grbInfo As System.Windows.Forms.GroupBox
    Friend WithEvents lrAddPurchased As AlleVia.Common.LangRes
    Friend WithEvents brsDeliveryPath1 As SMAP6.DBAdmin.ctrBrowseMag
    Friend WithEvents lblDeliveryDB As System.Windows.Forms.Label
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents btnBrowseDatabase As System.Windows.Forms.Button
    Friend WithEvents txtDatabase As System.Windows.Forms.TextBox
    Friend WithEvents txtHelp As System.Windows.Forms.TextBox
    Friend WithEvents brsDeliveryPath2 As SMAP6.DBAdmin.ctrBrowseMag
    Friend WithEvents lblCurrentDB As System.Windows.Forms.Label
End Class
End Namespace
