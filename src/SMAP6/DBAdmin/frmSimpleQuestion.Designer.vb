Namespace SMAP6.DBAdmin
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSimpleQuestion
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
    Public WithEvents btnNo As System.Windows.Forms.Button
    Public WithEvents btnYes As System.Windows.Forms.Button
    Public WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents lblText As System.Windows.Forms.Label
    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents chbQuest As System.Windows.Forms.CheckBox
    Public WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chDoNotShow As System.Windows.Forms.CheckBox
    Friend WithEvents lrSimpleQuestion As AlleVia.Common.LangRes
    Friend WithEvents txtFile As System.Windows.Forms.TextBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSimpleQuestion))
        Me.btnNo = New System.Windows.Forms.Button()
        Me.btnYes = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblText = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chbQuest = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtFile = New System.Windows.Forms.TextBox()
        Me.chDoNotShow = New System.Windows.Forms.CheckBox()
        Me.lrSimpleQuestion = New AlleVia.Common.LangRes(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.lrSimpleQuestion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnNo
        '
        Me.btnNo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNo.DialogResult = System.Windows.Forms.DialogResult.No
        Me.btnNo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNo.Location = New System.Drawing.Point(340, 160)
        Me.lrSimpleQuestion.SetLRSable(Me.btnNo, AlleVia.Common.LRSOption.LRS_DYNAMIC)
        Me.btnNo.Name = "btnNo"
        Me.btnNo.Size = New System.Drawing.Size(104, 24)
        Me.btnNo.TabIndex = 5
        Me.btnNo.Text = "No"
        '
        'btnYes
        '
        Me.btnYes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnYes.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.btnYes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnYes.Location = New System.Drawing.Point(228, 160)
        Me.lrSimpleQuestion.SetLRSable(Me.btnYes, AlleVia.Common.LRSOption.LRS_DYNAMIC)
        Me.btnYes.Name = "btnYes"
        Me.btnYes.Size = New System.Drawing.Size(104, 24)
        Me.btnYes.TabIndex = 4
        Me.btnYes.Text = "Yes"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Controls.Add(Me.lblText)
        Me.GroupBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.GroupBox1.Location = New System.Drawing.Point(4, 52)
        Me.lrSimpleQuestion.SetLRSable(Me.GroupBox1, AlleVia.Common.LRSOption.LRS_DYNAMIC)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(448, 92)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Warning"
        '
        'lblText
        '
        Me.lblText.BackColor = System.Drawing.SystemColors.Control
        Me.lblText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblText.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblText.Location = New System.Drawing.Point(3, 17)
        Me.lrSimpleQuestion.SetLRSable(Me.lblText, AlleVia.Common.LRSOption.LRS_DYNAMIC)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(442, 72)
        Me.lblText.TabIndex = 0
        Me.lblText.Text = "Jsi blbej nebo to jen delas? Chces fakt smazat harddisk C?"
        '
        'ToolTip1
        '
        Me.lrSimpleQuestion.SetLRSable(Me.ToolTip1, AlleVia.Common.LRSOption.LRS_DYNAMIC)
        '
        'chbQuest
        '
        Me.chbQuest.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chbQuest.Location = New System.Drawing.Point(8, 152)
        Me.lrSimpleQuestion.SetLRSable(Me.chbQuest, AlleVia.Common.LRSOption.LRS_DYNAMIC)
        Me.chbQuest.Name = "chbQuest"
        Me.chbQuest.Size = New System.Drawing.Size(208, 16)
        Me.chbQuest.TabIndex = 2
        Me.chbQuest.Text = "Smaznout i soubory"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox2.Controls.Add(Me.txtFile)
        Me.GroupBox2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.GroupBox2.Location = New System.Drawing.Point(4, 8)
        Me.lrSimpleQuestion.SetLRSable(Me.GroupBox2, AlleVia.Common.LRSOption.LRS_DYNAMIC)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(448, 36)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "File"
        '
        'txtFile
        '
        Me.txtFile.BackColor = System.Drawing.SystemColors.Control
        Me.txtFile.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtFile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtFile.Location = New System.Drawing.Point(3, 17)
        Me.lrSimpleQuestion.SetLRSable(Me.txtFile, AlleVia.Common.LRSOption.LRS_STATIC)
        Me.txtFile.Name = "txtFile"
        Me.txtFile.ReadOnly = True
        Me.txtFile.Size = New System.Drawing.Size(442, 16)
        Me.txtFile.TabIndex = 0
        Me.txtFile.Text = "TextBox1"
        '
        'chDoNotShow
        '
        Me.chDoNotShow.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chDoNotShow.Location = New System.Drawing.Point(8, 172)
        Me.lrSimpleQuestion.SetLRSable(Me.chDoNotShow, AlleVia.Common.LRSOption.LRS_DYNAMIC)
        Me.chDoNotShow.Name = "chDoNotShow"
        Me.chDoNotShow.Size = New System.Drawing.Size(208, 20)
        Me.chDoNotShow.TabIndex = 3
        Me.chDoNotShow.Text = "Do not show this again"
        Me.chDoNotShow.Visible = False
        '
        'lrSimpleQuestion
        '
        Me.lrSimpleQuestion.ControlClass = "frmSimpleQuestion"
        Me.lrSimpleQuestion.Namespace = "SMAP6.DBAdmin"
        Me.lrSimpleQuestion.Parent = Me
        '
        'frmSimpleQuestion
        '
        Me.AcceptButton = Me.btnYes
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.btnNo
        Me.ClientSize = New System.Drawing.Size(458, 195)
        Me.Controls.Add(Me.chDoNotShow)
        Me.Controls.Add(Me.chbQuest)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnNo)
        Me.Controls.Add(Me.btnYes)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.lrSimpleQuestion.SetLRSable(Me, AlleVia.Common.LRSOption.LRS_DYNAMIC)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSimpleQuestion"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Registering..."
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.lrSimpleQuestion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
