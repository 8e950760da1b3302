Namespace SMAP6.DBAdmin
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PreviewTab
    Inherits AlleVia.SMAP.Controls.Visibility.TabControl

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

    Friend WithEvents tpPreview As System.Windows.Forms.TabPage
    Friend WithEvents lrPreviewTab As AlleVia.Common.LangRes

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.tpPreview = New System.Windows.Forms.TabPage
        Me.lrPreviewTab = New AlleVia.Common.LangRes(Me.components)
        Me.tpPreview.SuspendLayout()
        CType(Me.lrPreviewTab, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tpPreview
        '
        Me.tpPreview.Location = New System.Drawing.Point(4, 25)
        Me.lrPreviewTab.SetLRSable(Me.tpPreview, AlleVia.Common.LRSOption.Parent)
        Me.tpPreview.Name = "tpPreview"
        Me.tpPreview.Size = New System.Drawing.Size(220, 159)
        Me.tpPreview.TabIndex = 0
        Me.tpPreview.Text = "#Preview"
        Me.tpPreview.BorderStyle = System.Windows.Forms.BorderStyle.None
        '
        'lrPreviewTab
        '
        Me.lrPreviewTab.ControlClass = "PreviewTab"
        Me.lrPreviewTab.Namespace = "SMAP6.PartFinderLib"
        Me.lrPreviewTab.Parent = Me
        '
        'PreviewTab
        '
        Me.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.Controls.Add(Me.tpPreview)
        Me.lrPreviewTab.SetLRSable(Me, AlleVia.Common.LRSOption.Parent)
        Me.SelectedIndex = 0
        Me.Size = New System.Drawing.Size(228, 188)
        Me.tpPreview.ResumeLayout(False)
        CType(Me.lrPreviewTab, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
