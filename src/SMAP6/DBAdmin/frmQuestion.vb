Namespace SMAP6.DBAdmin
Partial Class frmQuestion

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call.
		Me.GroupBox2.Text = AlleVia.Common.Singleton(Of AlleVia.Common.LRS).Instance("strFile", "#<strFile>")
		Me.GroupBox1.Text = AlleVia.Common.Singleton(Of AlleVia.Common.LRS).Instance("strWarning", "#<strWarning>")
	End Sub

	Public Sub SetValues(ByVal Question As String, ByVal file As String)
		txtFile.Text = file
		' The tooltip repeats the path so it stays readable when longer than the read-only box.
		ToolTip1.SetToolTip(txtFile, file)
		lblText.Text = Question
	End Sub
End Class
End Namespace
