' A dialog for choosing the source of a single part to register: either a file picked with the
' path browser, or the one occurrence selected in an open CAD assembly. The constructor loads
' localized text, restores saved form settings and assigns State, whose setter picks the browse
' filter and restores the last path. EnableControls keeps the controls in step with the two source
' radio buttons. When the dialog closes with OK, OnClosing checks the choice and leaves Result,
' SourceFilePath and Count for the caller; a failed check cancels the close so the user can
' correct it.
Imports AlleVia.Common
Imports SMAP6.Base
Imports SMAP6.PartLib
Imports SMAP6.Utilities
Imports SMAP6.Base.Cad
Imports SMAP6.Base.Cad.CadServer

Namespace SMAP6.DBAdmin
Public Class frmAdd1

    Inherits Form


    Private pHelp As SMAP6.Utilities.Help

    ''' <summary>
    ''' Shared, so this filter text is read from the localized resources once and used by every
    ''' instance of the form.
    ''' </summary>
    Private Shared allfiles As String = Singleton(Of LRS).Instance("lp.Sup.strDlgFilter", "#<lp.Sup.strDlgFilter>")


    Public Sub New()

        MyBase.New()      'This call is required by the Windows Form Designer.
        InitializeComponent() 'This call is required by the Windows Form Designer.
        Singleton(Of LRS).Instance.Load(lrAdd1)

        EnableControls(rdbSelectSet.Checked)

        FormSet.GetSet(chbLinksSTD1)

        ' Assigning State runs its setter, which sets the browse filter and reloads the last
        ' browsed path into brsPath.
        State = Importing.ImportMode.AddStandard

        'instructions
        txtHelp.Text = Singleton(Of LRS).Instance("dbaAdd1Instructions", "#<dbaAdd1Instructions>").Replace("(.)", vbCrLf & "  " & Chr(149) & " ")


        txtHelp.BorderStyle = BorderStyle.None

        btnHelp.Text = Singleton(Of LRS).Instance("btnHelp", "#<btnHelp>")

        rdbCommon.Checked = True
    End Sub

    ''' <summary>
    ''' The caller reads this after OK. It is 1 for a browsed file and 4 for a common selection. It
    ''' is 5, 6 or 7 for a piping, fastener system or frame profile selection that passed its check.
    ''' </summary>
    Friend Result As Integer
    Friend SourceFilePath As String
    ''' <summary>
    ''' Part count reported by the select set check. It stays 0 for a common selection because no
    ''' check runs.
    ''' </summary>
    Friend Count As Integer

    Private m_state As SMAP6.Utilities.Importing.ImportMode

    Friend Property State() As SMAP6.Utilities.Importing.ImportMode
        Get
            Return m_state
        End Get
        Set(ByVal Value As SMAP6.Utilities.Importing.ImportMode)

            m_state = Value

            DisableAll()
            chbLinksSTD1.Enabled = True

            ' PFA mode uses the localized filter. Other modes take the filter for all document
            ' types from the CAD manager.
            If frmAdmin.Mode = frmAdmin.SMAP_MODE.PFA Then
                brsPath.ofdFile.Filter = allfiles
            Else
                brsPath.ofdFile.Filter = CadServer.CADMan.strFilter(Cad.CAD_Doc_Type.All)
            End If

            ' Restores the path that brsPath_Fired saved, so the browser reopens with the user's
            ' last file.
            brsPath.Text = INI.sAdd1PathS

        End Set
    End Property
    Private Sub DisableAll()
        chbLinksSTD1.Enabled = False
    End Sub

    Private Sub rbSTD_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbSTD1.Click
        State = Importing.ImportMode.AddStandard
    End Sub

    Protected Overrides Sub OnClosed(e As EventArgs)
        MyBase.OnClosed(e)
        ' Stores the form settings after closing; the constructor restores them with GetSet.
        FormSet.SaveSet(Me)

    End Sub

    Private Sub brsPath_Fired(ByVal s As String) Handles brsPath.FileTextChanged
        ' Each path change is saved at once. OK enablement is recomputed because it depends on the
        ' path being non-blank.
        INI.sAdd1PathS = s
        EnableControls(rdbSelectSet.Checked)
    End Sub

    Protected Overrides Sub OnClosing(e As ComponentModel.CancelEventArgs)
        MyBase.OnClosing(e)

        Dim sSourceCat As String
        Dim strFilePath As String

        ' Only OK closes are checked. Any other close passes through and leaves Result unchanged.
        If DialogResult = Windows.Forms.DialogResult.OK Then
            Dim piecesOfParts As Integer

            If rdbBrowsePart.Checked Then

                If (brsPath.Text.Trim = "") Then
                    MsgBox(Singleton(Of LRS).Instance("strNoFileBrowsed", "#<strNoFileBrowsed>"), MsgBoxStyle.Exclamation, LogMan.strApp)
                    e.Cancel = True
                    Exit Sub
                End If

                If (Not FileServer.FileExists(brsPath.Text.Trim)) Then
                    MsgBox(Singleton(Of LRS).Instance("strFileNotExists", "#<strFileNotExists>"), MsgBoxStyle.Exclamation, LogMan.strApp)
                    e.Cancel = True
                    Exit Sub
                End If

                'UNC
                sSourceCat = SMAP6.Base.FileServer.GetUNC(brsPath.Text)
                ' If the UNC lookup returns an empty string, the typed path is kept as is.
                If sSourceCat <> "" Then brsPath.Text = sSourceCat

                ' This check cancels the close but does not exit. Result and SourceFilePath are
                ' still assigned below while the dialog stays open.
                If State = Importing.ImportMode.AddStandard And Not Core.IsStdFolder(brsPath.Text) Then
                    MsgBox(Singleton(Of LRS).Instance("strChooseSTD", "#<strChooseSTD>"), MsgBoxStyle.Exclamation, LogMan.strApp)
                    e.Cancel = True
                End If

                Result = 1

                SourceFilePath = brsPath.Text
            Else

                strFilePath = GetFilePathFromSelectSet()
                If String.IsNullOrEmpty(strFilePath) Then
                    MsgBox(Singleton(Of LRS).Instance("strNoFileInSelectSet", "#<strNoFileInSelectSet>"), MsgBoxStyle.Exclamation, LogMan.strApp)
                    e.Cancel = True
                    Exit Sub
                Else

                    ' Starts at 4 for the common type, and each type check that passes overwrites
                    ' it. For example, if piping is chosen and its check passes with a count of 3,
                    ' then Result becomes 5 and Count becomes 3.
                    Result = 4
                    If (rdbPiping.Checked) Then
                        If CheckPipingPart(rdbSelectSet.Checked, piecesOfParts) Then
                            Result = 5
                        Else
                            MsgBox(Singleton(Of LRS).Instance("strAddPipingErr", "#<strAddPipingErr>") & vbCrLf & Singleton(Of LRS).Instance("strAddCorrectPart", "#<strAddCorrectPart>"), MsgBoxStyle.Exclamation, LogMan.strApp)
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If
                    If (rdbFastenerSystem.Checked) Then
                        If CheckFastenerSystemPart(rdbSelectSet.Checked, piecesOfParts) Then
                            Result = 6
                        Else
                            MsgBox(Singleton(Of LRS).Instance("strAddFastenerSystemErr", "#<strAddFastenerSystemErr>") & vbCrLf & Singleton(Of LRS).Instance("strAddCorrectPart", "#<strAddCorrectPart>"), MsgBoxStyle.Exclamation, LogMan.strApp)
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If
                    If (rdbFrameProfile.Checked) Then
                        If CheckFrameProfilePart(rdbSelectSet.Checked, piecesOfParts) Then
                            Result = 7
                        Else
                            MsgBox(Singleton(Of LRS).Instance("strAddFrameProfileErr", "#<strAddFrameProfileErr>") & vbCrLf & Singleton(Of LRS).Instance("strAddCorrectPart", "#<strAddCorrectPart>"), MsgBoxStyle.Exclamation, LogMan.strApp)
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If

                    SourceFilePath = strFilePath
                    Me.Count = piecesOfParts
                End If
            End If
        End If

    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        EnableControls(rdbSelectSet.Checked)
    End Sub

    Friend Function GetLogHeader() As String
        Return rbSTD1.Text
    End Function

    Private Sub rdbSelectSet_CheckedChanged(sender As Object, e As EventArgs) Handles rdbSelectSet.CheckedChanged
        If rdbSelectSet.Checked Then
            EnableControls(True)
        End If
    End Sub

    Private Sub rdbBrowsePart_CheckedChanged(sender As Object, e As EventArgs) Handles rdbBrowsePart.CheckedChanged
        If rdbBrowsePart.Checked Then
            EnableControls(False)
        End If
    End Sub

    ''' <summary>
    ''' Connects to CAD if needed. Returns the first selected occurrence name only when an assembly
    ''' is open and exactly one item is selected. With no assembly, no selection or several selected
    ''' items, it returns an empty string, which OnClosing reports as no file.
    ''' </summary>
    Private Function GetFilePathFromSelectSet() As String

        CadServer.CADMan.EnsureConnect()

        Dim filePath As String
        If (CadServer.CADMan.IsConnected = True) AndAlso (CadServer.CADMan.IsAssemblyOpen = True) AndAlso (Cad.CadServer.CADMan.SelectSetCount = 1) Then
            filePath = CadServer.CADMan.SelectSetOccName(1)
        Else
            filePath = String.Empty
        End If
        Return filePath
    End Function

    Private Function CheckPipingPart(ByVal openPart As Boolean, ByRef cnt As Integer) As Boolean

        ' The CAD manager checks the selection in piping mode and reports the part count through
        ' cnt.
        Return CadServer.CADMan.CheckSelectSetFile(Cad.CheckSelectSetMode.Piping, cnt)
    End Function

    Private Function CheckFastenerSystemPart(ByVal openPart As Boolean, ByRef cnt As Integer) As Boolean

        Return CadServer.CADMan.CheckSelectSetFile(Cad.CheckSelectSetMode.FastenerSystem, cnt)
    End Function

    Private Function CheckFrameProfilePart(ByVal openPart As Boolean, ByRef cnt As Integer) As Boolean

        Return CadServer.CADMan.CheckSelectSetFile(Cad.CheckSelectSetMode.FrameSection, cnt)
    End Function

    ''' <summary>
    ''' The type radio buttons work only with the select set, and the path browser only with a
    ''' browsed file. OK is always enabled for the select set. In browse mode it needs a non-blank
    ''' path, so a path of only spaces disables it.
    ''' </summary>
    Private Sub EnableControls(ByVal selectSet As Boolean)
        rdbCommon.Enabled = selectSet
        rdbPiping.Enabled = selectSet
        rdbFastenerSystem.Enabled = selectSet
        rdbFrameProfile.Enabled = selectSet

        Me.brsPath.Enabled = Not selectSet
        btnOK.Enabled = selectSet OrElse Not String.IsNullOrWhiteSpace(brsPath.Text)
    End Sub

    ''' <summary>
    ''' The help object is created on first use and reused after that. Any exception while showing
    ''' help is caught and ignored, so the dialog stays open.
    ''' </summary>
    Private Sub ShowHelp()
        Try
            If pHelp Is Nothing Then
                pHelp = New SMAP6.Utilities.Help
            End If
            pHelp.ShowHelp(Me, "DBA_Register_Single.htm")
        Catch ex As Exception
        End Try
    End Sub


    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        Me.ShowHelp()
    End Sub

    ''' <summary>
    ''' F1 requests open the same help topic as the Help button.
    ''' </summary>
    Private Sub frmAdd1_HelpRequested(sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        Me.ShowHelp()
    End Sub

End Class
End Namespace
