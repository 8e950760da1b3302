' Shows a checkable tree of the standard folder and its subfolders, omitting the preview,
' navigation and Parent_Parts folders. Loading the form calls Init, which builds the tree through
' CreateTree and GetSubFolders. Each check change passes through DistributeCheck, which adjusts
' related nodes and enables OK only while some node is checked. On closing, FillFolders collects
' the checked paths into Folders4Migration, which callers read together with Log.
Imports System.Windows.Forms
Imports AlleVia.Common
Imports SMAP6.Base
Imports SMAP6.Utilities.Utils
Imports SMAP6.Utilities
Namespace SMAP6.DBAdmin
''' <summary>
''' Form for selecting the folders to migrate to Teamcenter
''' </summary>
''' <remarks></remarks>
Public Class frmTCMigration
    ''' <summary>
    ''' Replaced by a new table on every close, so it holds only the final selection and stays empty
    ''' until the form closes.
    ''' </summary>
    Private xFolders4Migration As New System.Collections.Hashtable
    ''' <summary>
    ''' These full paths are matched case-insensitively in IsSupportedFolder, and the folders they
    ''' name are left out of the tree.
    ''' </summary>
    Private _PreviewsSubfolder As String = FileServer.BuildPath(Settings.StandardFolder, "Previews")
    Private _Previews2Subfolder As String = FileServer.BuildPath(Settings.StandardFolder, "Previews2")
    Private _VisNavSubfolder As String = FileServer.BuildPath(Settings.StandardFolder, "Navigation")

    ''' <summary>
    ''' Set of folders selected for migration
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Folders4Migration() As System.Collections.Hashtable
        Get
            Return Me.xFolders4Migration
        End Get
    End Property

    ''' <summary>
    ''' Indicates wether the log files has to be created
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Log() As Boolean
        Get
            Return Me.chbLog.Checked
        End Get
    End Property

    ''' <summary>
    ''' Initialize controls on form
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Init()

        Singleton(Of AlleVia.Common.LRS).Instance.Load(Me.lrTCMigration)
        FormSet.GetSet(Me)

        CreateTree()
    End Sub

#Region "folders' tree"
    ''' <summary>
    ''' Setting Checked inside DistributeCheck raises AfterCheck again. Clearing this flag keeps
    ''' those nested events from redistributing the check.
    ''' </summary>
    Dim bCheckCheck As Boolean = True
    Private Sub CreateTree()
        Dim RootFolder As String = Settings.StandardFolder

        'add root folder
        Dim rootNode As TreeNode = tvwFolders.Nodes.Add(RootFolder)
        rootNode.Tag = RootFolder

        'get subfolders
        GetSubFolders(rootNode)

        tvwFolders.ExpandAll()
    End Sub

    Private Sub GetSubFolders(ByVal node As TreeNode)
        ' Tag holds the full path, while the node text shows only the last segment.
        Dim subfolders() As String = FileServer.GetDirectories(node.Tag.ToString)

        For Each subfolder As String In subfolders
            If IsSupportedFolder(subfolder) = False Then
                Continue For
            End If
            Dim parentfolderName As String = FileServer.GetParentFolderName(subfolder)
            ' Drops the parent path and one separator character, e.g. parent "C:\Std" and
            ' subfolder "C:\Std\Parts" give the text "Parts".
            Dim newnode As New TreeNode(subfolder.Substring(parentfolderName.Length + 1))
            newnode.Tag = subfolder
            node.Nodes.Add(newnode)

            'if current subfolder has own subfolders, add them also
            GetSubFolders(newnode)
        Next
    End Sub

    Private Function IsSupportedFolder(ByVal folder As String) As Boolean
        If folder.ToLower = _PreviewsSubfolder.ToLower Then Return False
        If folder.ToLower = _Previews2Subfolder.ToLower Then Return False
        If folder.ToLower = _VisNavSubfolder.ToLower Then Return False
        ' This is a case-sensitive substring test on the whole path. Because skipped folders are
        ' never recursed into, none of their descendants appear either.
        If folder.Contains("Parent_Parts") Then Return False

        Return True
    End Function

    Private Sub tvwFolders_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvwFolders.AfterCheck
        If bCheckCheck Then
            DistributeCheck(e.Node)
        End If
    End Sub

    ''' <summary>
    ''' The order matters: children are updated first, then ancestors, and then the OK button is
    ''' reevaluated.
    ''' </summary>
    Private Sub DistributeCheck(ByVal node As TreeNode)
        bCheckCheck = False
        DistributeCheck2Subnodes(node)
        DistributeCheck2Parentnodes(node)
        SetOKEnabled()
        bCheckCheck = True
    End Sub

    Private Sub DistributeCheck2Subnodes(ByVal node As TreeNode)
        For Each subnode As TreeNode In node.Nodes
            subnode.Checked = node.Checked
            DistributeCheck2Subnodes(subnode)
        Next
    End Sub

    Private Sub DistributeCheck2Parentnodes(ByVal node As TreeNode)
        Dim parentnode As TreeNode = node.Parent
        If Not parentnode Is Nothing Then
            ' Only unchecking travels upward. A checked ancestor takes the child's unchecked
            ' state, while checking a child never checks its parent. Recursion still climbs to the
            ' root.
            If parentnode.Checked Then
                parentnode.Checked = node.Checked
            End If
            DistributeCheck2Parentnodes(parentnode)
        End If
    End Sub

    Private Sub SetOKEnabled()
        Dim bEnabled As Boolean = False
        Dim node As TreeNode = Me.tvwFolders.Nodes(0)
        CheckNodeCheck(node, bEnabled)
        btnOK.Enabled = bEnabled
    End Sub
    ''' <summary>
    ''' Depth-first search that stops descending once bEnabled becomes True. The result is
    ''' accumulated through the ByRef argument.
    ''' </summary>
    Private Sub CheckNodeCheck(ByVal node As TreeNode, ByRef bEnabled As Boolean)
        bEnabled = bEnabled Or node.Checked

        If bEnabled = False Then
            For Each subnode As TreeNode In node.Nodes
                CheckNodeCheck(subnode, bEnabled)
            Next
        End If
    End Sub

    Private Sub FillFolders()
        Me.xFolders4Migration = New System.Collections.Hashtable
        FillNodeNodes(Me.tvwFolders.Nodes(0))
    End Sub
    Private Sub FillNodeNodes(ByVal node As TreeNode)
        If node.Checked Then
            ' Key and value are both the full path. Paths come from one directory listing, so no
            ' key repeats.
            Me.xFolders4Migration.Add(node.Tag.ToString, node.Tag.ToString)
        End If
        For Each subnode As TreeNode In node.Nodes
            FillNodeNodes(subnode)
        Next
    End Sub

#End Region

    Public Sub New(ByVal bAllowLog As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' When logging is not allowed, the box is disabled and unchecked, so Log returns False.
        Me.chbLog.Enabled = bAllowLog
        Me.chbLog.Checked = bAllowLog
        Me.btnHelp.Text = Singleton(Of AlleVia.Common.LRS).Instance("btnHelp", "#<btnHelp>")
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub frmTCMigration_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        FormSet.SaveSet(Me)

    End Sub

    Private Sub frmTCMigration_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Runs however the form is closed, before FormClosed saves the form settings.
        FillFolders()

    End Sub

    Private Sub frmTCMigration_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Init()


    End Sub

    Private pHelp As SMAP6.Utilities.Help
    Private Sub ShowHelp()
        Try
            ' The Help object is created once, on first request, and reused afterwards.
            If pHelp Is Nothing Then
                pHelp = New SMAP6.Utilities.Help()
            End If
            pHelp.ShowHelp(Me, "DBA_Migrate_to_TC.htm")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        ShowHelp()
    End Sub

    ''' <summary>
    ''' Pressing F1 on the form opens the same topic as the Help button.
    ''' </summary>
    Private Sub frmPrior_HelpRequested(sender As Object, hlpevent As HelpEventArgs) Handles MyBase.HelpRequested
        ShowHelp()
    End Sub
End Class
End Namespace
