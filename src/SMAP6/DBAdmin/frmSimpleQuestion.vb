' A warning dialog that shows a question and a file path, with the path also in a tooltip. The
' constructor hides the optional checkbox and sets the captions from Singleton(Of LRS).Instance by
' key. The short SetValues fills only the question and path. The longer one also sets the title,
' the file group caption and the checkbox text.
Imports AlleVia.Common

Namespace SMAP6.DBAdmin
Public Class frmSimpleQuestion


    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()


        chbQuest.Visible = False
        GroupBox2.Text = Singleton(Of AlleVia.Common.LRS).Instance("strFile", "#<strFile>")
        GroupBox1.Text = Singleton(Of AlleVia.Common.LRS).Instance("strWarning", "#<strWarning>")
        chDoNotShow.Text = Singleton(Of AlleVia.Common.LRS).Instance("strDonotShowAgain", "#<strDonotShowAgain>")

    End Sub


    Public Sub SetValues(ByVal Question As String, ByVal file As String)
        txtFile.Text = file
        ToolTip1.SetToolTip(txtFile, file)
        lblText.Text = Question
    End Sub

    Public Sub SetValues(ByVal Question As String, ByVal file As String, ByVal formText As String, ByVal strFile As String, ByVal chbText As String)
        Me.Text = formText
        GroupBox2.Text = strFile
        txtFile.Text = file
        ToolTip1.SetToolTip(txtFile, file)
        lblText.Text = Question
        chbQuest.Text = chbText


        ' The extra checkbox is shown only when its caption is not empty.
        If Not chbText = "" Then
            chbQuest.Visible = True
        End If
    End Sub
End Class
End Namespace
