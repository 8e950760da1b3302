' Shows a dialog where the user picks an existing stored path and enters a new path to replace it.
' The constructor reads the administrative "paths" table and fills the old-path combo box. Paths
' on the managed file system are also kept in a collection. On OK, the code makes the trailing
' backslashes of the old and new paths match, then works out HasManagedPath from the chosen old
' path. The old-path combo draws its own items and shows their full text in a tooltip, which is
' hidden when the form moves.
Imports SMAP6.Base

Namespace SMAP6.DBAdmin
Public Class frmChangePath
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to True during loading if any listed path is on the managed file system. After a valid
    ''' OK it becomes True only if the chosen old path is one of those managed paths.
    ''' </summary>
    Dim xHasManagedPath As Boolean = False
    Private collTCPaths As New Collection
    Private collIXTPaths As New Collection
    Private oldCmbToolTip As ToolTip = New ToolTip
    Private oldCmbToolTipVisible As Boolean
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        loadPaths()
        AlleVia.Common.Singleton(Of AlleVia.Common.LRS).Instance.Load(Me.lrChangePath)
        AlleVia.SMAP.Base.FormSet.GetSet(Me)
        Me.btnHelp.Text = AlleVia.Common.Singleton(Of AlleVia.Common.LRS).Instance("btnHelp", "#<btnHelp>")
    End Sub

#End Region
    Private Sub loadPaths()
        Dim xPaths As New DataSet

        xPaths = AlleVia.SMAP.Base.DB.Administrative.Get_table("paths")
        For i = 0 To xPaths.Tables(0).Rows.Count - 1
            ' Only rows whose Type column converts to True are offered.
            If CBool(xPaths.Tables(0).Rows(i).Item("Type")) Then
                Dim sPath As String = ""

                ' OS and managed paths are shown as local paths, and SMAP paths are shown
                ' unchanged. A row of any other kind adds an empty entry, because sPath keeps its
                ' initial "".
                Select Case New AlleVia.SMAP.Base.UriPath(xPaths.Tables(0).Rows(i).Item("Path").ToString).FileSystem

                    Case AlleVia.SMAP.Base.FILE_SYSTEM.OS_FS
                        sPath = AlleVia.SMAP.Base.FileServer.GetLocalPath(xPaths.Tables(0).Rows(i).Item("Path").ToString)
                    Case AlleVia.SMAP.Base.FILE_SYSTEM.SMAP_FS
                        sPath = xPaths.Tables(0).Rows(i).Item("Path").ToString
                    Case AlleVia.SMAP.Base.FILE_SYSTEM.MANAGED_FS
                        xHasManagedPath = True
                        sPath = AlleVia.SMAP.Base.FileServer.GetLocalPath(xPaths.Tables(0).Rows(i).Item("Path").ToString)
                        collTCPaths.Add(sPath)

                End Select
                cmbOld.Items.Add(sPath)
            End If
        Next
        xPaths.Dispose()

    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' If either field is empty, nothing happens and DialogResult stays unset.
        If cmbOld.Text <> "" And brsNew.txtPath.Text <> "" Then

            Me.DialogResult = DialogResult.OK
            'Check for slash
            If cmbOld.Text.EndsWith("\") And Not brsNew.Text.EndsWith("\") Then
                brsNew.Text = brsNew.Text + "\"
            End If
            If Not cmbOld.Text.EndsWith("\") And brsNew.Text.EndsWith("\") Then
                cmbOld.Text = cmbOld.Text + "\"
            End If

            If xHasManagedPath Then
                xHasManagedPath = False
                For Each TCPath As String In collTCPaths
                    ' Trailing backslashes are removed on both sides, so "C:\a\" matches a stored
                    ' "C:\a".
                    If TCPath.TrimEnd("\"c) = cmbOld.Text.TrimEnd("\"c) Then
                        xHasManagedPath = True
                        Exit For
                    End If
                Next

            End If

        End If
    End Sub

    Public ReadOnly Property HasManagedPath() As Boolean
        Get
            Return xHasManagedPath
        End Get
    End Property

    Private Sub cmbOld_DrawItem(sender As Object, e As System.Windows.Forms.DrawItemEventArgs) Handles cmbOld.DrawItem

        Dim xItemText As String = cmbOld.GetItemText(cmbOld.Items(e.Index))

        e.DrawBackground()
        Using brush As SolidBrush = New SolidBrush(e.ForeColor)
            e.Graphics.DrawString(xItemText, e.Font, brush, e.Bounds)
        End Using

        ' While an item is highlighted, its full text appears to the right of it, so long paths
        ' can be read.
        If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
            oldCmbToolTip.Show(xItemText, cmbOld, e.Bounds.Right + 10, e.Bounds.Bottom)
            oldCmbToolTipVisible = True
        Else
            oldCmbToolTip.Hide(cmbOld)
            oldCmbToolTipVisible = False
        End If
        e.DrawFocusRectangle()

    End Sub

    Private Sub frmChangePath_Move(sender As Object, e As EventArgs) Handles Me.Move
        oldCmbToolTip.Hide(cmbOld)
        oldCmbToolTipVisible = False
    End Sub

	Private Sub cmbOld_MouseMove(sender As Object, e As MouseEventArgs) Handles cmbOld.MouseMove
		' The flag stops the tooltip from being shown again on every mouse movement while it is
		' already visible.
		If Not oldCmbToolTipVisible AndAlso (Not String.IsNullOrWhiteSpace(cmbOld.Text)) Then
			oldCmbToolTip.Show(cmbOld.Text, cmbOld, cmbOld.DisplayRectangle.Right, cmbOld.DisplayRectangle.Top)
			oldCmbToolTipVisible = True
		End If
	End Sub

	Private Sub ShowHelp()
		Try
			' The Help object is created on first use and then reused. Any exception from showing
			' help is ignored.
			If pHelp Is Nothing Then
				pHelp = New AlleVia.SMAP.Utilities.Help
			End If
            pHelp.ShowHelp(Me, "DBA_Change_paths.htm")
        Catch ex As Exception

		End Try
	End Sub
	Private pHelp As AlleVia.SMAP.Utilities.Help

	Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
		ShowHelp()
	End Sub
	Private Sub frmChangePath_HelpRequested(sender As Object, hlpevent As HelpEventArgs) Handles Me.HelpRequested
		ShowHelp()
	End Sub


End Class
End Namespace
