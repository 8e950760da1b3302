' Window for choosing the folders that a bulk import reads, kept in the shared INI.Paths table as
' rows of selected flag, path and type, with one type per import mode. Setting State filters the
' grid to that mode's rows and refreshes the controls. Adding by browsing or by typing a path both
' go through ValidateSelectedPath and avoid duplicate rows. testEnable reruns after every change
' to keep Delete and OK in step with the grid. GetPaths, GetFilter and GetLogHeader let the caller
' read the choices, and closing saves the settings and commits the table.
Option Strict On
Imports SMAP6
Imports SMAP6.Base
Imports SMAP6.Base.Settings
Imports SMAP6.Utilities.Importing
Namespace SMAP6.DBAdmin
Friend Class frmAddMore
    Inherits Form
    Private m_SP As String
    Private m_UP As String
    Private m_EP As String
    Private m_state As ImportMode
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Saved settings are restored before State is first set, so the checkboxes start with
        ' their stored values.
        ctrCAD.GetSet()
        GetSet(Me.chbLinksSTD)
        GetSet(Me.chbSubfolder)
        State = ImportMode.Standard
        ' This runs after State is assigned and leaves the tick clear when logging is off.
        If INI.bLog = False Then Me.chbLog.Checked = False
        Me.ctrCAD.SetByCAD()
        ' Each "(.)" marker in the localized instructions becomes a new indented line led by a
        ' marker character, and each "|" becomes a plain line break.
        Me.txtHelp.Text = Singleton(Of LRS).Instance("dbaAddMoreInstructions", "#<dbaAddMoreInstructions>").Replace("(.)", vbCrLf & "  " & Chr(149) & " ").Replace("|", vbCrLf)
        Me.txtHelp.BorderStyle = BorderStyle.None
        Me.btnHelp.Text = Singleton(Of LRS).Instance("btnHelp", "#<btnHelp>")
    End Sub
    Friend Property State() As ImportMode
        Get
            Return Me.m_state
        End Get
        Set(ByVal Value As ImportMode)
            Me.m_state = Value
            ' All mode-dependent controls are reset first and then re-enabled below, so every
            ' switch of mode starts from the same state.
            DisableAll()
            Me.chbLog.Enabled = INI.bLog
            ' The box is ticked when logging is on and a log path is set.
            Me.chbLog.Checked = INI.bLog AndAlso INI.sLogPath.Trim <> ""
            ' The grid is rebound to this mode's rows before testEnable runs, because testEnable
            ' counts and reads the rows the grid currently shows.
            LoadPathsByType(Me.m_state)
            Me.chbLinksSTD.Enabled = True
            Me.ctrCAD.Enabled = True
            testEnable()
        End Set
    End Property

    Private Sub DisableAll()
        Me.chbLinksSTD.Enabled = False
        Me.chbLog.Enabled = False
        Me.chbLog.Checked = False
        Me.ctrCAD.Enabled = False
    End Sub

    Private Sub rbSTD_Click(ByVal sender As Object, ByVal e As EventArgs) Handles rbSTD.Click
        State = ImportMode.Standard
    End Sub

    Private Sub rbExist_Click(ByVal sender As Object, ByVal e As EventArgs)
        State = ImportMode.Replacement
    End Sub

    Private Sub rbUSER_Click(ByVal sender As Object, ByVal e As EventArgs)
        State = ImportMode.User
    End Sub
    Protected Overrides Sub OnClosed(ByVal e As EventArgs)
        MyBase.OnClosed(e)
        ' Settings are written as the form closes. AcceptChanges then commits the rows added,
        ' ticked or removed in this session.
        Base.SaveSet(Me)
        Base.SaveSet(Me.chbLinksSTD)
        Base.SaveSet(Me.chbSubfolder)
        Me.ctrCAD.SaveSet()
        INI.Paths.AcceptChanges()
    End Sub
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
    End Sub
    Private Sub LoadPathsByType(ByVal Type As Int32)
        ' Shows only rows whose Type equals the mode's value, e.g. "Type=2" for a mode whose value
        ' is 2. The table itself still holds the rows of every mode.
        INI.Paths.DefaultView.RowFilter = "Type=" & CStr(Type)
        INI.Paths.DefaultView.Sort = "Path"
        Me.flexPaths.DataSource = INI.Paths
        ' Column 0 is the editable selected tick, column 1 the read-only path, and column 2 the
        ' type column, which is hidden because the filter already fixes it.
        Me.flexPaths.Cols(0).Width = 30
        Me.flexPaths.Cols(0).AllowResizing = False
        Me.flexPaths.Cols(0).AllowEditing = True
        Me.flexPaths.Cols(0).AllowSorting = False

        Me.flexPaths.Cols(1).AllowEditing = False
        Me.flexPaths.Cols(1).AllowSorting = True

        Me.flexPaths.Cols(2).Visible = False
    End Sub
    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdd.Click
        Dim Start As String = Nothing
        ' The browse dialog opens at the mode's default folder. In the User and Replacement modes
        ' it opens at the current grid row's path when one can be read; if that read throws, the
        ' fallback folder is used.
        Select Case State
            Case ImportMode.Standard
                Start = StandardFolder
            Case ImportMode.User
                Try
                    Start = CStr(Me.flexPaths.Rows(Me.flexPaths.Row).Item(1))
                Catch
                    Start = ImportFolder
                End Try
            Case ImportMode.Replacement
                Try
                    Start = CStr(Me.flexPaths.Rows(Me.flexPaths.Row).Item(1))
                Catch
                    Start = WorkingFolder
                End Try
        End Select
        If Base.FileServer.Browse(Me, Start, Me.Text, Base.FileServer.BROWSE_STYLE.FOLDER, "", "", False, "", True) Then
            If Me.ValidateSelectedPath(Start) Then
                ' A path already listed for this mode is ticked again rather than added a second
                ' time. Errors from adding a row are ignored.
                If INI.Paths.FindByPathType(Start, CInt(m_state)) Is Nothing Then
                    Try
                        INI.Paths.AddPathRow(True, Start, CInt(m_state))
                    Catch ex As Exception
                    End Try
                Else
                    INI.Paths.FindByPathType(Start, CInt(m_state)).Selected = True
                End If
                Me.testEnable()
            End If
        End If
    End Sub
    Private Sub btnAddManual_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAddManual.Click
        Using dlg As New frmAddManual
            Dim Result As DialogResult
            Result = dlg.ShowDialog(Me)
            If Result = DialogResult.OK Then
                Dim N As String = dlg.Path
                ' A typed path gets the same checks and the same duplicate handling as a browsed
                ' one.
                If ValidateSelectedPath(N) Then
                    If INI.Paths.FindByPathType(N, CInt(m_state)) Is Nothing Then
                        Try
                            INI.Paths.AddPathRow(True, N, CInt(m_state))
                        Catch ex As Exception
                        End Try
                    Else
                        INI.Paths.FindByPathType(N, CInt(m_state)).Selected = True
                    End If
                    Me.testEnable()
                End If
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Shows a localized warning and returns False when the path breaks the current mode's rule.
    ''' Standard needs a standard folder. User rejects any folder for which IsInSMAPflds is true.
    ''' Replacement rejects utility folders and standard folders.
    ''' </summary>
    Private Function ValidateSelectedPath(ByVal path As String) As Boolean
        Select Case State
            Case ImportMode.Standard
                If IsStdFolder(path) = False Then
                    MsgBox(Singleton(Of LRS).Instance("strChooseSTD", "#<strChooseSTD>"), MsgBoxStyle.Exclamation, Base.LogMan.strApp)
                    ValidateSelectedPath = False
                    Exit Function
                End If
            Case ImportMode.User
                If IsInSMAPflds(path) Then
                    MsgBox(Singleton(Of LRS).Instance("dbaAddUCannotAddfolder", "#<dbaAddUCannotAddfolder>"), MsgBoxStyle.Exclamation, Base.LogMan.strApp)
                    ValidateSelectedPath = False
                    Exit Function
                End If
            Case ImportMode.Replacement
                If IsInUtilFolder(path) Or IsStdFolder(path) Then
                    MsgBox(Singleton(Of LRS).Instance("dbaAddECannotAddfolder", "#<dbaAddECannotAddfolder>"), MsgBoxStyle.Exclamation, Base.LogMan.strApp)
                    ValidateSelectedPath = False
                    Exit Function
                End If
        End Select
        ValidateSelectedPath = True
    End Function
    Friend Function GetPaths(ByVal MODE As ImportMode) As Base.CountableStringCollection
        Dim s As New Base.CountableStringCollection
        ' In PF admin mode, Replacement paths are read from the User rows.
        If frmAdmin.Mode = frmAdmin.SMAP_MODE.PF And MODE = ImportMode.Replacement Then MODE = ImportMode.User
        ' Loops over the whole table, not the filtered view, so the result holds the ticked rows
        ' of the asked mode whatever the grid shows.
        For Each row As dsINI.PathRow In INI.Paths
            If row.Selected And row.Type = CInt(MODE) Then
                s.Add(row.Path)
            End If
        Next
        Return s
    End Function
    Friend Function GetFilter() As String
        Dim F As Collection = Me.ctrCAD.GetFilter
        Dim S As String = ""
        ' The collection is 1-based. Each item is followed by a space, so the items "a" and "b"
        ' give "a b ".
        For i As Int32 = 1 To F.Count
            S &= CStr(F.Item(i)) & " "
        Next
        Return S
    End Function

    Friend Function GetLogHeader() As String
        Return Me.rbSTD.Text
    End Function

    Private Sub testEnable()
        ' Delete is enabled only while the grid has rows.
        If Me.btnDeletePath.Enabled Then
            If Me.flexPaths.Rows.Count = 0 Then Me.btnDeletePath.Enabled = False
        Else
            If Me.flexPaths.Rows.Count > 0 Then Me.btnDeletePath.Enabled = True
        End If

        If Me.btnDeletePath.Enabled = False Then
            btnOK.Enabled = False
        Else
            ' OK needs at least one ticked row; with no rows it stays disabled.
            Dim found As Boolean = False
            For Each row As C1.Win.C1FlexGrid.Row In Me.flexPaths.Rows
                If CBool(row.Item(0)) Then found = True
            Next
            btnOK.Enabled = found
        End If
        ' On an empty grid, a placeholder row is added and removed so that AutoSizeCols has
        ' content to size the columns against. DoEvents lets the grid take in each change.
        If Me.flexPaths.Rows.Count = 0 Then
            Dim row As dsINI.PathRow
            row = INI.Paths.AddPathRow(False, "UV", CInt(Me.State))
            Application.DoEvents()
            Me.flexPaths.AutoSizeCols()
            INI.Paths.RemovePathRow(row)
            Application.DoEvents()
        Else
            Me.flexPaths.AutoSizeCols()
        End If
    End Sub
    Private Sub flexPaths_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flexPaths.AfterEdit
        testEnable()
    End Sub
    Private Sub btnDeletePath_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDeletePath.Click
        ' Row is below 0 when no row is current, and nothing is removed then.
        If Me.flexPaths.Row >= 0 Then Me.flexPaths.Rows.Remove(Me.flexPaths.Row)
        testEnable()
    End Sub

    Private pHelp As Utilities.Help
    Private Sub ShowHelp()
        Try
            ' The help object is created on first use and then reused. Errors from showing help
            ' are ignored.
            If pHelp Is Nothing Then pHelp = New Utilities.Help
            pHelp.ShowHelp(Me, "DBA_Register_Multiple.htm")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnHelp.Click
        ShowHelp()
    End Sub

    ''' <summary>
    ''' F1 and the Help button open the same page.
    ''' </summary>
    Private Sub frmAddMore_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        ShowHelp()
    End Sub
End Class
End Namespace
