' Dialog for the logging settings: it loads the log path and on/off flag from INI, and the
' checkbox turns the file group on or off. Checkbox clicks and path changes both run
' validateOKbutton to decide whether OK is enabled. When closing with OK and logging on, it
' rejects an empty path and tests that the path can be written. The form passes itself to
' FormSet.GetSet when built and to FormSet.SaveSet on every close. F1 and the Help button share
' one lazily created Help object.
Imports SMAP6.Base
Imports SMAP6.Utilities
Imports C1.Win.C1FlexGrid
Imports AlleVia.Common
Imports AlleVia.Streams

Namespace SMAP6.DBAdmin
Public Class frmLog
    Private pHelp As Help

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        CtrBrowsePath1.txtPath.Text = INI.sLogPath

        chbEnable.Checked = INI.bLog

        FormSet.GetSet(Me)

        ' Runs after FormSet.GetSet, so the group follows whatever checkbox state stands at that
        ' point.
        If chbEnable.Checked Then
            grpFile.Enabled = True
        Else
            grpFile.Enabled = False
        End If
        CtrBrowsePath1.sfdFile.Filter = LRS.Instance("strHLogFiles", "#<strHLogFiles>")
        CtrBrowsePath1.sfdFile.DefaultExt = "html"
        btnHelp.Text = LRS.Instance("btnHelp", "#<btnHelp>")
    End Sub

    Private Sub chbEnable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbEnable.Click
        If chbEnable.Checked Then
            grpFile.Enabled = True
        Else
            grpFile.Enabled = False
        End If

        validateOKbutton()

    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' Checks run only for OK with logging on; any other close skips them, but SaveSet below
        ' still runs.
        If Me.DialogResult = System.Windows.Forms.DialogResult.OK AndAlso chbEnable.Checked Then
            If CtrBrowsePath1.txtPath.Text = "" And chbEnable.Checked Then
                MessageBox.Show(LRS.Instance("dbaChooseLog", "#<dbaChooseLog>"), LogMan.strApp, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, CType(262144, MessageBoxOptions))
                e.Cancel = True
            Else
                Cursor = Cursors.WaitCursor
                ' An existing log is kept: the probe is only written where there is no file yet.
                Dim bExisted As Boolean = FileServer.FileExists(CtrBrowsePath1.txtPath.Text)
                Try
                    ' A failed write is swallowed on purpose; the FileExists check below decides
                    ' the outcome.
                    If Not bExisted Then FileServer.WriteToTextFile(CtrBrowsePath1.txtPath.Text, "blank file", False, 8)
                Catch ex As Exception

                End Try
                ' If the file is still missing, the close is cancelled so another path can be
                ' picked.
                If Not FileServer.FileExists(CtrBrowsePath1.txtPath.Text) Then
                    MessageBox.Show(LRS.Instance("dbaCannotcreateLog", "#<dbaCannotcreateLog>"), LogMan.strApp, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, CType(262144, MessageBoxOptions))
                    e.Cancel = True
                ElseIf Not bExisted Then
                    Try
                        ' Deletes only the probe file this dialog just created; a log that already
                        ' existed is left alone.
                        FileServer.DeleteFile(CtrBrowsePath1.txtPath.Text, True)
                    Catch ex As Exception

                    End Try
                End If

                Cursor = Cursors.Default
            End If
        End If

        FormSet.SaveSet(Me)
      
    End Sub


    Private Sub CtrBrowsePath1_BrowsePathChanged() Handles CtrBrowsePath1.BrowsePathChanged
        validateOKbutton()
    End Sub

    ''' <summary>
    ''' OK is always enabled when logging is off; otherwise it depends on IsValidPath.
    ''' </summary>
    Private Sub validateOKbutton()
        Dim bOK As Boolean = chbEnable.Checked 'this property determines if we should check the path
        If (bOK) Then
            bOK = IsValidPath(CtrBrowsePath1.txtPath.Text) 'we have to be sure here that this path includes the drive letter & full path
        Else
            bOK = True
        End If
        btnOk.Enabled = bOK
    End Sub

    Private Function IsValidPath(ByVal strPath As String) As Boolean
        ' Ensures strPath(0) exists, since the non-short-circuit Or/And below evaluates every
        ' operand.
        If Len(strPath) < 3 Then Return False
        Dim pos As Integer = strPath.IndexOf("\"c)
        Dim pos1 As Integer = strPath.IndexOf(":"c)
        ' "C:\log.html" passes (':' at 1, '\' at 2) and "\\srv\x" passes by prefix, but "C:log"
        ' fails (no '\').
        Return (strPath.StartsWith("\\") Or (Char.IsLetter(strPath(0)) And pos = 2 And pos1 = 1))

    End Function

    Private Sub ShowHelp()
        ' Exceptions are swallowed, so a missing help file just shows nothing.
        Try
            If pHelp Is Nothing Then
                pHelp = New Help
            End If
            pHelp.ShowHelp(Me, "DBA_Logging.htm")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ShowHelp()
    End Sub

    Private Sub frmLog_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        'Handles F1
        Call ShowHelp()
    End Sub

End Class
End Namespace
