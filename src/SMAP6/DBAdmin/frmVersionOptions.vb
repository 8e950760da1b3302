' Implements a reusable options dialog for choosing how category branches and versions are shown,
' and keeps that choice as a per-user setting under the application's product name. The stored
' mode is loaded into the radio buttons and checkbox on construction and whenever changes are
' discarded. The control handlers go through UpdateCatVersionBranches to turn the controls' state
' back into lastMergeCatBranch. Showing the form snapshots the current mode, and OK saves the new
' mode and raises MergeCatBranchChanged only when it differs from that snapshot. Closing is turned
' into hiding, so the same instance can be shown again.
Imports System.ComponentModel
Imports SE.CORE.Controls
Imports SE.CORE.Base
Imports SE.CORE.Utilities
Imports SE.CORE.Document
Imports SMAP6.Base
Imports SMAP6.Utilities

Namespace SMAP6.DBAdmin
''' <summary>
''' Options for category branches and versions
''' </summary>
''' <remarks></remarks>
Public Class frmVersionOptions
    Friend Const mergeCatsKey As String = "mergeCategories"
    ''' <summary>
    ''' Mode used when nothing is stored or the stored number is not a defined member of the enum.
    ''' </summary>
    Public Const DEF_MERGE_CAT_BRANCH As Controls.CatViewer.VersionBranchesModeEnum = AlleVia.SMAP.Controls.CatViewer.VersionBranchesModeEnum.noBranches
    Public Sub New()

        ' Required by the Windows Form Designer
        InitializeComponent()
        ' Paired with FormSet.SaveSet, which OnClosing calls.
        FormSet.GetSet(Me)
        readReg()
        btnHelp.Text = AlleVia.Common.Singleton(Of AlleVia.Common.LRS).Instance("btnHelp", "#<btnHelp>")
    End Sub

    Protected oldMergeCatBranch As Controls.CatViewer.VersionBranchesModeEnum
    Protected lastMergeCatBranch As Controls.CatViewer.VersionBranchesModeEnum
    Public ReadOnly Property MergeCatBranch As Controls.CatViewer.VersionBranchesModeEnum
        Get
            Return lastMergeCatBranch
        End Get
    End Property
    Public Event MergeCatBranchChanged As EventHandler

    Protected Sub readReg()
        ' The default is converted to its numeric text, so both the stored value and the fallback
        ' are integer strings in the same form writeReg saves. An integer that is not a defined
        ' member is replaced by the default below.
        lastMergeCatBranch = CInt(readReg(mergeCatsKey, CType(DEF_MERGE_CAT_BRANCH, String)))
        If Not System.Enum.IsDefined(GetType(Controls.CatViewer.VersionBranchesModeEnum), lastMergeCatBranch) Then
            lastMergeCatBranch = DEF_MERGE_CAT_BRANCH
        End If
        ' Setting Checked raises CheckedChanged when the value changes, so these assignments also
        ' run UpdateCatVersionBranches. That call enables or disables the checkbox and recomputes
        ' lastMergeCatBranch from the controls.
        rdbCatShowOriginal.Checked = (lastMergeCatBranch = AlleVia.SMAP.Controls.CatViewer.VersionBranchesModeEnum.noBranches)
        chkShowCatVersions.Checked = lastMergeCatBranch < AlleVia.SMAP.Controls.CatViewer.VersionBranchesModeEnum.noBranchVersions
        rdbMergeCatBranches.Checked = (lastMergeCatBranch >= AlleVia.SMAP.Controls.CatViewer.VersionBranchesModeEnum.allBranchVersions)
    End Sub

    Public Shared Function readReg(ByVal key As String,
                                              Optional ByVal defaultValue As String = "") As String
        Try
            ' Any failure while reading the setting returns defaultValue instead of raising an
            ' exception.
            Return Base.RegServer.GetUserSetting(My.Application.Info.ProductName, key, defaultValue)
        Catch ex As Exception
            Return defaultValue
        End Try
    End Function
    Protected Sub writeReg()
        ' Saves the mode as its integer text, which readReg parses back with CInt.
        writeReg(mergeCatsKey, CStr(CInt(lastMergeCatBranch)))
    End Sub

    Public Shared Sub writeReg(ByVal key As String,
                                        ByVal value As String)
        Try
            ' Failures are ignored, so the setting is not saved.
            Base.RegServer.SaveUserSetting(My.Application.Info.ProductName, key, value)
        Catch ex As Exception

        End Try
    End Sub

    Protected Overrides Sub OnVisibleChanged(e As EventArgs)
        MyBase.OnVisibleChanged(e)
        If Visible Then
            ' Snapshot taken on each show so btnOK_Click can tell whether the user changed the
            ' mode.
            oldMergeCatBranch = lastMergeCatBranch
        End If
    End Sub
    Private Sub chkShowCatVersions_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkShowCatVersions.CheckedChanged
        UpdateCatVersionBranches()
    End Sub
    Private Sub rdbMergeCatBranches_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdbMergeCatBranches.CheckedChanged
        If rdbMergeCatBranches.Checked Then
            ' Clears the other radio button so the two stay mutually exclusive.
            rdbCatShowOriginal.Checked = False
        End If
        UpdateCatVersionBranches()
    End Sub

    Private Sub rdbCatShowOriginal_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdbCatShowOriginal.CheckedChanged
        If rdbCatShowOriginal.Checked Then
            rdbMergeCatBranches.Checked = False
        End If
        UpdateCatVersionBranches()
    End Sub
    ''' <summary>
    ''' Maps the controls to a mode. With show-original checked the mode is noBranches whatever the
    ''' checkbox says. With merge checked, the checkbox chooses allBranchVersions (checked) or
    ''' noBranchVersions (unchecked). If neither radio button is checked, the mode stays unchanged.
    ''' </summary>
    Private Sub UpdateCatVersionBranches()
        If rdbCatShowOriginal.Checked Then
            lastMergeCatBranch = AlleVia.SMAP.Controls.CatViewer.VersionBranchesModeEnum.noBranches
            chkShowCatVersions.Enabled = False
        ElseIf rdbMergeCatBranches.Checked Then
            chkShowCatVersions.Enabled = True
            If chkShowCatVersions.Checked Then
                lastMergeCatBranch = AlleVia.SMAP.Controls.CatViewer.VersionBranchesModeEnum.allBranchVersions
            Else
                lastMergeCatBranch = AlleVia.SMAP.Controls.CatViewer.VersionBranchesModeEnum.noBranchVersions
            End If
        End If
    End Sub

    ''' <summary>
    ''' Usually Called when user closes Options window by clicking on 'x' button
    ''' or invoke 'Close' method. Don't handle explicitly
    ''' </summary>
    ''' <param name="e"></param>
    Protected Overrides Sub OnClosing(e As CancelEventArgs)
        ' Cancelling keeps the instance alive so it can be reused. readReg then throws away
        ' unsaved edits, just as Cancel does.
        e.Cancel = True 'cancel close and use it as hide
        FormSet.SaveSet(Me)
        readReg()
        Hide()
        MyBase.OnClosing(e)
    End Sub

    Protected Overrides Sub OnClosed(e As EventArgs)

        MyBase.OnClosed(e)
    End Sub

    Private Sub ShowHelp()
        Try
            ' Created on the first help request and reused after that, and any help error is
            ' ignored.
            If pHelp Is Nothing Then pHelp = New Utilities.Help
            pHelp.ShowHelp(Me, "DBA_CategoryVersions.htm")
        Catch ex As Exception

        End Try
    End Sub

    Private pHelp As Utilities.Help
    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ShowHelp()
    End Sub

    Private Sub frmVersionOptions_HelpRequested(sender As Object, hlpevent As HelpEventArgs) Handles Me.HelpRequested
        ShowHelp()
    End Sub

    Private Sub btnOK_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            UpdateCatVersionBranches()
            Me.UseWaitCursor = True
            writeReg()
            ' The event is raised only when the mode differs from the one captured when the form
            ' was shown.
            If oldMergeCatBranch <> lastMergeCatBranch Then RaiseEvent MergeCatBranchChanged(Me, New EventArgs)
        Catch ex As Exception
        Finally
            Me.UseWaitCursor = False
            ' The form hides even if saving or an event handler throws, because the exception is
            ' swallowed.
            Hide()
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Reloads the saved mode so edits are discarded before hiding.
        readReg()
        Hide()
    End Sub


End Class
End Namespace
