Namespace SMAP6.DBAdmin
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShowList
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Public WithEvents btnOki As System.Windows.Forms.Button
    Friend WithEvents MnuCopyToCLP As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuCopy As System.Windows.Forms.MenuItem

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmShowList))
        Me.GrpList = New System.Windows.Forms.GroupBox()
        Me.flexList = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.MnuCopyToCLP = New System.Windows.Forms.ContextMenu()
        Me.mnuCopy = New System.Windows.Forms.MenuItem()
        Me.btnOki = New System.Windows.Forms.Button()
        Me.lrShowList = New AlleVia.Common.LangRes(Me.components)
        Me.GrpList.SuspendLayout()
        CType(Me.flexList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lrShowList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GrpList
        '
        Me.GrpList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrpList.Controls.Add(Me.flexList)
        Me.GrpList.Location = New System.Drawing.Point(7, 4)
        Me.lrShowList.SetLRSable(Me.GrpList, AlleVia.Common.LRSOption.LRS_DYNAMIC)
        Me.GrpList.Name = "GrpList"
        Me.GrpList.Size = New System.Drawing.Size(432, 232)
        Me.GrpList.TabIndex = 0
        Me.GrpList.TabStop = False
        Me.GrpList.Text = "Error log"
        '
        'flexList
        '
        Me.flexList.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flexList.AllowEditing = False
        Me.flexList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flexList.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.flexList.ColumnInfo = "2,0,0,0,0,90,Columns:0{Width:194;Name:""Path"";Caption:""Path"";DataType:System.String;T" & _
            "extAlign:LeftCenter;}" & Global.Microsoft.VisualBasic.ChrW(9) & "1{Name:""Message"";Caption:""Message"";DataType:System.S" & _
            "tring;TextAlign:LeftCenter;}" & Global.Microsoft.VisualBasic.ChrW(9) & ""
        Me.flexList.ContextMenu = Me.MnuCopyToCLP
        Me.flexList.ExtendLastCol = True
        Me.flexList.Location = New System.Drawing.Point(8, 22)
        Me.lrShowList.SetLRSable(Me.flexList, AlleVia.Common.LRSOption.LRS_DYNAMIC)
        Me.flexList.Name = "flexList"
        Me.flexList.Rows.Count = 1
        Me.flexList.Rows.DefaultSize = 18
        Me.flexList.Size = New System.Drawing.Size(416, 202)
        Me.flexList.StyleInfo = resources.GetString("flexList.StyleInfo")
        Me.flexList.TabIndex = 0
        '
        'MnuCopyToCLP
        '
        Me.MnuCopyToCLP.Name = "MnuCopyToCLP"
        Me.lrShowList.SetLRSable(Me.MnuCopyToCLP, AlleVia.Common.LRSOption.LRS_DYNAMIC)
        Me.MnuCopyToCLP.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuCopy})
        '
        'mnuCopy
        '
        Me.mnuCopy.Index = 0
        Me.lrShowList.SetLRSable(Me.mnuCopy, AlleVia.Common.LRSOption.LRS_DYNAMIC)
        Me.mnuCopy.Text = "Copy to clipboard"
        '
        'btnOki
        '
        Me.btnOki.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOki.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOki.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOki.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.btnOki.Location = New System.Drawing.Point(294, 243)
        Me.lrShowList.SetLRSable(Me.btnOki, AlleVia.Common.LRSOption.LRS_DYNAMIC)
        Me.btnOki.Name = "btnOki"
        Me.btnOki.Size = New System.Drawing.Size(128, 28)
        Me.btnOki.TabIndex = 1
        Me.btnOki.Text = "OK"
        '
        'lrShowList
        '
        Me.lrShowList.ControlClass = "frmShowList"
        Me.lrShowList.Namespace = "SMAP6.DBAdmin"
        Me.lrShowList.Parent = Me
        '
        'frmShowList
        '
        Me.AcceptButton = Me.btnOki
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(444, 278)
        Me.Controls.Add(Me.btnOki)
        Me.Controls.Add(Me.GrpList)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.lrShowList.SetLRSable(Me, AlleVia.Common.LRSOption.LRS_DYNAMIC)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(448, 300)
        Me.Name = "frmShowList"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Administrator"
        Me.GrpList.ResumeLayout(False)
        CType(Me.flexList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lrShowList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents GrpList As System.Windows.Forms.GroupBox
    Friend WithEvents lrShowList As AlleVia.Common.LangRes
    Friend WithEvents flexList As C1.Win.C1FlexGrid.C1FlexGrid
End Class
End Namespace
