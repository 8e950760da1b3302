Imports SMAP6.Base
Imports AlleVia.Common

Namespace SMAP6.DBAdmin
Public Class frmAddManual

    ''' <summary>
    ''' Get path from textbox
    ''' </summary>
    Friend ReadOnly Property Path() As String
        Get
            ' Returned untrimmed, exactly as typed.
            Return Me.txtAddManual.Text
        End Get
    End Property

    ''' <summary>
    ''' Nếu path tồn tại: đóng form, trả lại kết quả
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        If FileServer.DirectoryExists(Me.Path) Then
            ' Setting DialogResult closes the dialog when shown modally; on failure it stays open
            ' so the path can be corrected.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            MsgBox(Singleton(Of LRS).Instance("strPathNotExists", "#<strPathNotExists>"), MsgBoxStyle.Critical, LogMan.strApp)
        End If
    End Sub

End Class
End Namespace
