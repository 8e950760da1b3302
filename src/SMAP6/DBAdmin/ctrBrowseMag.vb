' Path browser whose Text reads and writes the path text box. It raises FileTextChanged with the
' new text on every change to that box, whether the text was typed or set through Text.
Imports AlleVia.Common
Imports SMAP6.Forms

Namespace SMAP6.DBAdmin
Public Class ctrBrowseMag
    Inherits SMAP6.Controls.ctrBrowsePath

    Public Sub New()
        InitializeComponent()
        AddHandler txtPath.TextChanged, AddressOf TextBRSChanged
    End Sub

    Public Event FileTextChanged(ByVal s As String)

    Public Overrides Property Text() As String
        Get
            Return txtPath.Text
        End Get
        Set(ByVal Value As String)
            txtPath.Text = Value
        End Set
    End Property

    Private Sub TextBRSChanged(s As Object, e As System.EventArgs)
        RaiseEvent FileTextChanged(Me.Text)
    End Sub
End Class
End Namespace
