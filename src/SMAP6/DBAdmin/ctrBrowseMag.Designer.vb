Namespace SMAP6.DBAdmin
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrBrowseMag
    Inherits SMAP6.Controls.ctrBrowsePath

    'UserControl esp. Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The Component Designer requires the following procedure
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        '
        'btnBrowse
        '
        Me.btnBrowse.Name = "btnBrowse"
        '
        'txtPath
        '
        Me.txtPath.Name = "txtPath"
        '
        'ctrBrowseMag
        '
        Me.Name = "ctrBrowseMag"
        Me.Size = New System.Drawing.Size(364, 21)

    End Sub
End Class
End Namespace
