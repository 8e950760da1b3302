' Administers a database of standard-part documents and holds the process entry point. Main stops
' if another instance is running, checks the CAD version, acquires a license and maps its product
' to a mode, then optionally asks for a database password. It then deletes preview files listed in
' blacklist XML files and either hands command-line arguments to Silent.resolveArgs with logging
' forced on, or shows this form. The form hands most category and document work to the ctrSTD
' control and keeps its own toolbar and menu states in step with that control's menus. After each
' import or update it rebinds ctrSTD and reloads the database counts, and it releases the license
' on the way out.
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Xml
Imports SMAP6.Base
Imports SMAP6.Base.Cad
Imports SMAP6.Base.DB
Imports SMAP6.Document
Imports AlleVia.Common
Imports SMAP6.Utilities
Imports AlleVia.Common.Streams
Imports SMAP6.Base.LogMan
Imports SMAP6.Controls
Imports SMAP6.Base.Settings
Imports SMAP6.Base.Licensing

Namespace SMAP6.DBAdmin
Public Class frmAdmin

	''' <summary>
	''' Set to True only at the very end of InitForm.
	''' </summary>
	Private LoadOK As Boolean = False

	''' <summary>
	''' The window caption as designed, read in the constructor before the database name is
	''' appended, so dbMan and ShowAbout can rebuild or show the caption without the suffix being
	''' added twice.
	''' </summary>
	Friend Shared TextHeader As String

#Region " this will/must be placed in the startup/login module "
    ''' <summary>
    ''' The values are distinct powers of two (1, 2, 4). Main sets PFA for an Editor license, PF for
    ''' a Smap6 license and RT for any other product.
    ''' </summary>
    Public Enum SMAP_MODE As Byte
        RT = 1
        PF = 2
        PFA = 4
    End Enum

    Friend Shared Mode As SMAP_MODE
    ''' <summary>
    ''' Rebuilt by fillxFilter from the space-separated CAD extension string, one entry per token.
    ''' </summary>
    Friend Shared CADExtFilter As Collection
    ''' <summary>
    ''' Full path of DBAdministrator.exe in the folder the application started from.
    ''' </summary>
    Friend Shared DBA_PROCESS_NAME As String = FileServer.BuildPath(Application.StartupPath, "DBAdministrator.exe")
    ''' <summary>
    ''' A shared constructor runs once, before the first shared member is used, which means before
    ''' Main creates any window. SetCompatibleTextRenderingDefault is only allowed before the first
    ''' window exists, so this ordering is what keeps the call from failing.
    ''' </summary>
    Shared Sub New()
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        Core.CommonInit()

		' The header text for the update progress window, looked up once by key with a fallback
		' default.
		LRS_UPDATE = Singleton(Of LRS).Instance("strDCUp", "#<strDCUp>")
    End Sub
#End Region

    ''' <summary>
    ''' Returned by prepareFilter when it gets an empty filter.
    ''' </summary>
    Private CadDocFilter As String = CadServer.CADMan.GetFileExtension(CAD_Doc_Type.Std)

    ' Wertespeicher um Änderungen zu erkennen
    Protected frmUpdate As UpdateForm
#Region " variables "
    ''' <summary>
    ''' Filled in the shared constructor and passed as the header of every progress window that
    ''' UpdateStd creates.
    ''' </summary>
    Private Shared LRS_UPDATE As String

#End Region

    ''' <summary>
    ''' Declared WithEvents so that the Progress_StartErrShowList and Progress_StartPartEditor
    ''' handlers bind to whatever instance is assigned here.
    ''' </summary>
    Private WithEvents Progress As frmProgress

    ''' <summary>
    ''' InitializeComponent runs first so the designer caption exists when it is read. The splash is
    ''' started with the full caption. catOptions has to exist before OnLoad calls InitForm, which
    ''' reads catOptions.MergeCatBranch.
    ''' </summary>
    Friend Sub New()
        InitializeComponent()
        ' Read before the next line changes Text, so TextHeader keeps only the bare caption.
        TextHeader = Text
        Text = TextHeader & " [" & DBInfo.DisplayName() & "]"
        FrmSplash.Start(Text)
        catOptions = New frmVersionOptions()
        spCatLab.Text = Singleton(Of LRS).Instance("Cats", "#<Cats>")
        spStdLab.Text = Singleton(Of LRS).Instance("StrStdDocs", "#<StrStdDocs>")
        txtBottomPath_XP.Text = Singleton(Of LRS).Instance("dmNoSelFile", "#<dmNoSelFile>")
        ' Sets a shared delegate, so every FindManagerControl resolves category branches through
        ' this form's ctrSTD.
        FindManagerControl.GetCatBranch = AddressOf ctrSTD.GetCatBranch
    End Sub

    ''' <summary>
    ''' hnd decides whether the ctrSTD status events are attached. OnLoad is the only caller and
    ''' passes True. A second call with True would attach each handler again, and each event would
    ''' then fire it twice.
    ''' </summary>
    Private Sub InitForm(ByVal hnd As Boolean)
        ' ShowFullPath and VersionBranchesMode are assigned ahead of Bind.
        ctrSTD.ShowFullPath = INI.bShowFullPath
        CatViewer.VersionBranchesMode = catOptions.MergeCatBranch

        ctrSTD.Bind()
        If hnd Then
            AddHandler ctrSTD.TimeTextChanged, AddressOf TimeTextChanged
            AddHandler ctrSTD.DocumentSelected, AddressOf DocumentSelected
            AddHandler ctrSTD.CountTextChanged, AddressOf CountTextChanged
        End If
        fillxFilter()
        FormSet.GetSet(Me)

        ' Priority menus are built twice: once into the form's main menu items and once into
        ' ctrSTD's own grid and tree context menus.
        ctrSTD.CreatePriorityMenus(mnuPriority, mnuPriorityCat)
        ctrSTD.CreatePriorityMenus(ctrSTD.mnuFxPrior, ctrSTD.mnuTVPrior)
        ' Sets the category actions from the current tree selection and, through
        ' ResetToolbarDocument, starts every document action disabled.
        ResetToolbarCategory()
        ' The compress-database item is both disabled and hidden.
        mnuCompressDatabase.Enabled = False
        mnuCompressDatabase.Visible = False
        mnuMain.Refresh()
        Me.LoadOK = True
    End Sub

    ''' <summary>
    ''' Splits on single spaces and adds each token without a key, so duplicates are kept. For
    ''' example, a string "*.a *.b" yields the entries "*.a" and "*.b". Two spaces in a row would
    ''' yield an empty entry.
    ''' </summary>
    Private Sub fillxFilter()
        Dim ext1 As String = CadServer.CADMan.GetFileExtension(CAD_Doc_Type.Std)
        CADExtFilter = Nothing
        CADExtFilter = New Collection()
        Dim tokens() As String = ext1.Split(" "c)
        For Each itm As String In tokens
            CADExtFilter.Add(itm, Nothing, Nothing, Nothing)
        Next
    End Sub

	' Hauptsteuerung der Anwendung
	Friend Shared WithEvents LIC As LicenseClient

	''' <summary>
	''' STAThread puts the UI thread in a single-threaded apartment, which WinForms dialogs need.
	''' The order of steps is: single-instance check, CAD version check, license, mode, StartCheck,
	''' INI.Read, optional password, blacklist cleanup, then silent run or UI, and finally license
	''' release.
	''' </summary>
	<STAThread()> _
	Public Shared Sub Main(ByVal args As String())
		' A second instance only shows a message and ends before any license is requested.
		If Core.IsAppRunning() Then
			MsgBox(Singleton(Of LRS).Instance("strAdminRun", "#<strAdminRun>"), MsgBoxStyle.Information, LogMan.strApp)
			Exit Sub
		End If
		LIC = New LicenseClient()
		If Not AppStarter.CheckCADVersion(True) Then
			Exit Sub
		End If
		Try
			' If GetLicense fails, start-up continues as long as CatLicInfo(True) returns
			' something non-empty. An exception from either call ends start-up with the same
			' registration message.
			If Not LIC.GetLicense(New LIC_PRODUCTS() {LIC_PRODUCTS.Editor, LIC_PRODUCTS.Smap6}, True) Then
				If LIC.CatLicInfo(True).Length = 0 Then
					MsgBox(Singleton(Of LRS).Instance("strLicNotValidRegistration", "#<strLicNotValidRegistration>"), MsgBoxStyle.Information, LogMan.strApp)
					Exit Sub
				End If
			End If
		Catch ex As Exception
			MsgBox(Singleton(Of LRS).Instance("strLicNotValidRegistration", "#<strLicNotValidRegistration>"), MsgBoxStyle.Information, LogMan.strApp)
			Exit Sub
		End Try
		' The mode comes from whichever product the license client ended up holding.
		If LIC.Product = LIC_PRODUCTS.Editor Then
			Mode = SMAP_MODE.PFA
		ElseIf LIC.Product = LIC_PRODUCTS.Smap6 Then
			Mode = SMAP_MODE.PF
		Else
			Mode = SMAP_MODE.RT
		End If

		If Not AppStarter.StartCheck(LIC, True, True, "DB Admin") Then Exit Sub

		' INI.Read has to come before the password prompt, because that prompt and everything
		' after it use INI.bLog and INI.sLogPath.
		INI.Read()
		If UsePasswordDB Then
			Dim frmp As New frmPassword()
			' The password dialog takes its icon from a throwaway frmProgress instance.
			frmp.Icon = New frmProgress("", INI.bLog, INI.sLogPath).Icon
			frmp.Password = PasswordDB
			frmp.ShowDialog()
			' OK falls straight through to the Dispose below. CANCEL releases the license,
			' ignoring any error from the release, and exits.
			Select Case frmp.PassDialogResult
				Case frmPassword.RESULT.OK
				Case frmPassword.RESULT.CANCEL
					frmp.Dispose()
					Try
						LIC.ReleaseLicense()
					Catch : End Try
					Exit Sub
				Case frmPassword.RESULT.TRY_AGAIN
					' Shows an error and asks again until the answer is OK or CANCEL. Each attempt
					' gets a new dialog and the old one is disposed.
					Do
						frmp.Dispose()
						frmp = Nothing
						MsgBox(Singleton(Of LRS).Instance("wizInvalidPassword", "#<wizInvalidPassword>"), MsgBoxStyle.Critical, LogMan.strApp)
						frmp = New frmPassword()
						frmp.Icon = New frmProgress("", INI.bLog, INI.sLogPath).Icon
						frmp.Password = PasswordDB
						frmp.ShowDialog()
					Loop While frmp.PassDialogResult = frmPassword.RESULT.TRY_AGAIN
					If frmp.PassDialogResult = frmPassword.RESULT.CANCEL Then
						frmp.Dispose()
						Try
							LIC.ReleaseLicense()
						Catch : End Try
						Exit Sub
					End If
			End Select
			frmp.Dispose()
		End If

		' Runs before both the silent path and the UI path, so listed preview files are gone
		' before any import starts.
		ProcessBlackList()

		' Any argument at all selects silent mode. Logging is forced on, to a per-day file in
		' SMAPFolder.
		If args.Length > 0 Then
			INI.bLog = True
			' This is an implicit Date-to-String conversion, so the text follows the current
			' culture's short date format.
			Dim nowDate As String = Now.Date

			' Slashes are not allowed in file names, so a slash-separated date becomes
			' underscore-separated, for example "a/b/c" becomes "a_b_c".
			If nowDate.IndexOf("/") >= 0 Then
				nowDate = nowDate.Replace("/", "_")
			End If

			INI.sLogPath = FileServer.BuildPath(SMAPFolder, "DBAdmin_log_" & nowDate & ".txt")

			Silent.resolveArgs(args)
		Else

			' Application.Run blocks until the form closes. INI.Write afterwards saves settings
			' changed during the session, such as the log path and flag set in ShowLogform.
			Application.Run(New frmAdmin())
			INI.Write()
		End If
		' Both the silent branch and the UI branch reach this release. Errors during release are
		' ignored.
		Try
			LIC.ReleaseLicense()
		Catch : End Try
		ConnectWebFileMan.DestoryResources()
	End Sub

	''' <summary>
	''' The base OnLoad runs first so Load handlers fire, then the form is initialized and the
	''' counts are loaded. The material list is fetched under a wait cursor. A failure there is
	''' ignored, and the cursor is reset in every case.
	''' </summary>
	Protected Overrides Sub OnLoad(e As EventArgs)
		MyBase.OnLoad(e)
		InitForm(True)
		LoadDBinfo(True)
		tlbMain.ButtonSize = New Size(60, 60)


		' Adds 4 pixels of top padding only when the UI language is Thai. IIf returns Object,
		' which is converted implicitly to the Integer that Padding expects.
		ctrSTD.Padding = New Padding(0, IIf(Singleton(Of LRS).Instance.Language = Language.Thai, 4, 0), 0, 0)
		Try
			UseWaitCursor = True
			CadServer.CADMan.GetMaterialList(False)
		Catch ex As Exception
		Finally
			UseWaitCursor = False
		End Try

	End Sub

    ''' <summary>
    ''' Dispatches on the button's Tag text. After each ctrSTD action it refreshes the popup menu
    ''' that the action affects: the tree menu for category actions, the grid menu for document
    ''' actions, and both for REMOVEDOC. A tag that is not listed does nothing.
    ''' </summary>
    Private Sub tlbMain_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tlbMain.ButtonClick

        Select Case e.Button.Tag.ToString
            Case "DBMAN"
                dbMan()
            Case "ADD"
                AddPurchased()
            Case "LOG"
                ShowLogform()
            Case "GENCAT"
                ctrSTD.GenerateCategory()
                ctrSTD.SetTVPopupMenu()
            Case "DELCAT"
                ctrSTD.DeleteCategory()
                ctrSTD.SetTVPopupMenu()
            Case "GENALL"
                ctrSTD.GenerateAllCategories()
                ctrSTD.SetTVPopupMenu()
            Case "EDITPROPS"
                ctrSTD.EditMultiselect()
                ctrSTD.SetFlexPopupMenu()
            Case "EDITALLPROPS"
                ctrSTD.EditProperties()
                ctrSTD.SetFlexPopupMenu()
            Case "OPENDOC"
                ctrSTD.OpenDoc()
                ctrSTD.SetFlexPopupMenu()
            Case "GENDOC"
                ctrSTD.GenerateDoc()
                ctrSTD.SetFlexPopupMenu()
            Case "UPDATEDOC"
                ctrSTD.UpdateDoc()
                ctrSTD.SetFlexPopupMenu()
            Case "REMOVEDOC"
                ctrSTD.RemoveDoc(False)
                ctrSTD.SetTVPopupMenu()
                ctrSTD.SetFlexPopupMenu()
            Case "SELPROP"

                ShowPropDial()

        End Select
    End Sub

    ''' <summary>
    ''' Copies the enabled state of ctrSTD's grid context menu onto the toolbar buttons, then onto
    ''' the matching main menu items.
    ''' </summary>
    Private Sub ToolbarDocument() Handles ctrSTD.ToolbarDocument

        tbEditAllProps.Enabled = ctrSTD.mnuFxEdit.Enabled
        tbEditProps.Enabled = ctrSTD.mnuFxEditFile.Enabled

        tbOpenDoc.Enabled = ctrSTD.mnuFxOpen.Enabled
        tbGenerDoc.Enabled = ctrSTD.mnuFxGenerate.Enabled
        tbUpdateDoc.Enabled = ctrSTD.mnuFxUpdate.Enabled
        tbRemoveDoc.Enabled = ctrSTD.mnuFxDelete.Enabled

		' These items copy the toolbar buttons set just above, so the buttons must be assigned
		' first.
		mnuEditProps.Enabled = tbEditAllProps.Enabled
		mnuEditFileProps.Enabled = tbEditProps.Enabled
        mnuOpen.Enabled = tbOpenDoc.Enabled
        mnuGeneratePart.Enabled = tbGenerDoc.Enabled
        mnuUpdatePart.Enabled = tbUpdateDoc.Enabled
        mnuRemovePart.Enabled = tbRemoveDoc.Enabled

		' These four items have no toolbar button and read ctrSTD's menu directly.
		mnuDeletePart.Enabled = ctrSTD.mnuFxDelKill.Enabled
		mnuExtendParts.Enabled = ctrSTD.mnuFxExtend.Enabled
		mnuPriority.Enabled = ctrSTD.mnuFxPrior.Enabled
		mnuAddCustomProps.Enabled = ctrSTD.mnuFxAddCustomProps.Enabled
	End Sub

	''' <summary>
	''' Copies the tree context-menu states onto the category controls. It then disables every
	''' document action until ctrSTD raises ToolbarDocument again.
	''' </summary>
	Private Sub ToolbarCategory() Handles ctrSTD.ToolbarCategory
		tbGenerAll.Enabled = ctrSTD.mnuTVGenerateAll.Enabled
		tbGenerCat.Enabled = ctrSTD.mnuTVGenerate.Enabled
		tbDeleteCat.Enabled = ctrSTD.mnuTVDelete.Enabled
		mnuGenerateCat.Enabled = ctrSTD.mnuTVGenerate.Enabled
		mnuDeleteCat.Enabled = ctrSTD.mnuTVDelete.Enabled
		mnuGenerateAll.Enabled = ctrSTD.mnuTVGenerateAll.Enabled
		mnuPriorityCat.Enabled = ctrSTD.mnuTVPrior.Enabled
		mnuAddCustomCat.Enabled = ctrSTD.mnuTVAddCustomProps.Enabled
		mnuRenameVersion.Enabled = ctrSTD.mnuTVRenameVersion.Enabled

		ResetToolbarDocument()
	End Sub

	Private Sub ResetToolbarCategory()
		' enb is True only when a node is selected and its CatBranch is non-empty, so a selected
		' node with an empty branch disables the per-category actions. Generate-all depends only
		' on the tree having nodes.
		Dim enb As Boolean = ctrSTD.tvwCat.SelectedNode IsNot Nothing AndAlso ctrSTD.tvwCat.SelectedNode.CatBranch.Length > 0
		tbGenerAll.Enabled = ctrSTD.tvwCat.Nodes.Count > 0
		tbGenerCat.Enabled = enb
		tbDeleteCat.Enabled = enb
		mnuGenerateCat.Enabled = enb
		mnuDeleteCat.Enabled = enb
		mnuGenerateAll.Enabled = ctrSTD.tvwCat.Nodes.Count > 0
		mnuPriorityCat.Enabled = enb
		mnuAddCustomCat.Enabled = enb
        mnuRenameVersion.Enabled = enb
        ' Teamcenter migration is offered only when the target platform is SMAPWebFileManagerTC.
        mnuTCMigrate.Enabled = (TargetPlatform = eTargetPlatform.SMAPWebFileManagerTC)

		ResetToolbarDocument()
        End Sub

	''' <summary>
	''' Turns off every document-level toolbar button and menu item. ResetToolbarCategory and
	''' ToolbarCategory both call this last.
	''' </summary>
	Private Sub ResetToolbarDocument()
		tbEditAllProps.Enabled = False
		tbEditProps.Enabled = False

		tbOpenDoc.Enabled = False
		tbGenerDoc.Enabled = False
		tbUpdateDoc.Enabled = False
		tbRemoveDoc.Enabled = False

		mnuEditProps.Enabled = False
		mnuEditFileProps.Enabled = False
		mnuExtendParts.Enabled = False
		mnuOpen.Enabled = False
		mnuGeneratePart.Enabled = False

		mnuUpdatePart.Enabled = False
		mnuRemovePart.Enabled = False
		mnuDeletePart.Enabled = False
		mnuPriority.Enabled = False
	End Sub

    Private Sub mnuOptProps_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOptProps.Click
        ShowPropDial()
    End Sub

    Private Sub mnuDBDBMan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDBDBMan.Click
        dbMan()
    End Sub

    Private Sub mnuDBAddParts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDBAddParts.Click
        AddPurchased()
    End Sub

    Private Sub mnuDBUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDBUpdate.Click
        onUpdate()
    End Sub

    ''' <summary>
    ''' An empty filter returns CadDocFilter. A filter with "*" at any position after the first
    ''' returns Nothing. Otherwise the filter comes back unchanged. For example, "*.x" (star at
    ''' index 0) is returned as is, while "a*" returns Nothing.
    ''' </summary>
    Private Function prepareFilter(ByVal filter As String) As String
        If filter = "" Then
            Return CadDocFilter
        Else
            If filter.IndexOf("*") > 0 Then
                Return Nothing
            Else
                Return filter
            End If
        End If
    End Function

	''' <summary>
	''' frm.Result picks the source: 0 is a list of files, 1 is a single standard path, 2 is a
	''' folder, and 4 to 7 create a part with the part editor first. In each branch, work happens
	''' only when frm.State is 0 (Import). After any import the tree is rebound and the counts
	''' reloaded. _dr is reset on every OK, so the next run asks the part-editor question again.
	''' </summary>
	Private Sub AddPurchased()
		Cursor = Cursors.WaitCursor
		Dim frm As New frmAddPurchased(INI.bLog, INI.sLogPath)
		ctrSTD.tvwCat.SaveExpansion()
		If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
			If frm.bUpdate Then
				Cursor = Cursors.WaitCursor
				Select Case frm.Result
					Case 0 ' Files
						Dim coll As New CountableStringCollection()
						' LBound/UBound copy the whole file array into the collection that
						' Register_BPA takes.
						For i As Integer = LBound(frm.BPAFiles2Add) To UBound(frm.BPAFiles2Add)
							coll.Add(frm.BPAFiles2Add(i))
						Next
						Dim sPrg As New frmProgress(frm.GetLogHeader, INI.bLog, INI.sLogPath)
						' Each progress window sends its "start part editor" and "show error list"
						' callbacks to this form.
						AddHandler sPrg.StartPartEditor, AddressOf Me.StartPartEditor
						AddHandler sPrg.StartErrShowList, AddressOf Me.StartErrShowList

						Select Case frm.State
							Case 0 ' Import
								' The import is bracketed by EventRememberStart and
								' EventRememberEnd on ctrSTD.StdDocs. The single-path branch below
								' has no such bracket.
								ctrSTD.StdDocs.EventRememberStart()

								sPrg.Register_BPA(coll, True, False, INI.bLog, True, False)
								ctrSTD.StdDocs.EventRememberEnd()
								Application.DoEvents()
						End Select
					Case 1 ' Norm
						Dim std As String = frm.Add1Path
						Dim sPrg As New frmProgress(frm.GetLogHeader, INI.bLog, INI.sLogPath)
						AddHandler sPrg.StartPartEditor, AddressOf Me.StartPartEditor
						AddHandler sPrg.StartErrShowList, AddressOf Me.StartErrShowList

						Select Case frm.State
							Case 0 ' Import
								sPrg.Register_STD(std, True, frm.CheckedLinksSTD, INI.bLog, False)
								Application.DoEvents()
						End Select
					Case 2 ' Folder
						Dim sPrg As New frmProgress(frm.GetLogHeader, INI.bLog, INI.sLogPath)
						AddHandler sPrg.StartPartEditor, AddressOf Me.StartPartEditor
						AddHandler sPrg.StartErrShowList, AddressOf Me.StartErrShowList

						Select Case frm.State
							Case 0 ' Import
								ctrSTD.StdDocs.EventRememberStart()
								' If both default files exist, the folder import registers from
								' the default XML file and ignores the paths chosen in the dialog.
								If FileServer.FileExists(RegisterStandardOptions.DefaultPosPath) AndAlso FileServer.FileExists(RegisterStandardOptions.DefaultXmlPath) Then
									sPrg.Register_STD(RegisterStandardOptions.DefaultXmlPath)
								Else
									' Logging is used only when both the INI flag and the dialog's
									' log option are set.
									sPrg.Register_STD(frm.GetPaths, frm.SubFolders, True, frm.CheckedLinksSTD, frm.GetFilter, INI.bLog And frm.Log, False)
								End If
								ctrSTD.StdDocs.EventRememberEnd()
								Application.DoEvents()
						End Select
					' Maps 4 to 7 onto a part type: 4 to CSTANDARD, 5 to COMMERCIAL, 6 to
					' MOTION_CONTROL, 7 to OIL_AIR_LUBRICATIION. Registration happens only if
					' AddByPE returns True.
					Case 4, 5, 6, 7
						' empty folder
						Dim t As PartEditor.PART_TYPE
						Dim Norm As String
						Dim loc As Integer
						Select Case frm.Result
							Case 4
								t = PartEditor.PART_TYPE.CSTANDARD
							Case 5
								t = PartEditor.PART_TYPE.COMMERCIAL
							Case 6
								t = PartEditor.PART_TYPE.MOTION_CONTROL
							Case 7
								t = PartEditor.PART_TYPE.OIL_AIR_LUBRICATIION
						End Select
						Norm = frm.Add1Path
						loc = frm.Count
						' Norm is passed ByRef, so the part editor can change the path that is
						' registered afterwards.
						If AddByPE(Norm, t, loc) = True Then
							Dim sPrg As New frmProgress(frm.GetLogHeader, INI.bLog, INI.sLogPath)
							AddHandler sPrg.StartPartEditor, AddressOf Me.StartPartEditor
							AddHandler sPrg.StartErrShowList, AddressOf Me.StartErrShowList

							Select Case frm.State
								Case 0 ' Import
									sPrg.Register_STD(Norm, True, frm.CheckedLinksSTD, INI.bLog, False)
									Application.DoEvents()
							End Select
						End If

				End Select

				ctrSTD.Bind()
				LoadDBinfo(True)
			End If
			' Resets the shared answer to the part-editor question so it does not carry over into
			' the next import.
			_dr = Windows.Forms.DialogResult.No

		End If
		Cursor = Cursors.Default
		frm.Dispose()
	End Sub

	''' <summary>
	''' Hands the selected category and the selected grid IDs to BulkPartApp.ExtendParts. Only on
	''' BulkAddResult.OK are the resulting files registered, the tree rebound and the counts
	''' reloaded. Any exception is swallowed. _dr is reset and the cursor restored in every case.
	''' </summary>
	Public Sub ExtendDocs()
		Cursor = Cursors.WaitCursor
		Try
			Dim extItem As New BulkPartAdder.BulkPartApp()
			Dim addResult = extItem.ExtendParts(Me.ParentForm, ctrSTD.SelectedIDCat, ctrSTD.flexSTD.SelectedIDs)
			If addResult = BulkPartAdder.BulkPartApp.BulkAddResult.OK Then
				Dim coll As New CountableStringCollection()
				For i As Integer = LBound(extItem.FilesToAdd) To UBound(extItem.FilesToAdd)
					coll.Add(extItem.FilesToAdd(i))
				Next

				Dim sPrg As New frmProgress("", INI.bLog, INI.sLogPath)
				AddHandler sPrg.StartPartEditor, AddressOf Me.StartPartEditor
				AddHandler sPrg.StartErrShowList, AddressOf Me.StartErrShowList
				ctrSTD.tvwCat.SaveExpansion()
				ctrSTD.StdDocs.EventRememberStart()
				sPrg.Register_BPA(coll, True, False, INI.bLog, True, False)
				ctrSTD.StdDocs.EventRememberEnd()
				ctrSTD.Bind()
				LoadDBinfo(True)
				Application.DoEvents()
			End If
			extItem = Nothing
		Catch ex As Exception

		End Try
		_dr = Windows.Forms.DialogResult.No
		Cursor = Cursors.Default
	End Sub

	''' <summary>
	''' FilePath is ByRef and passed straight to AddSinglePart, so any change it makes to the path
	''' reaches the caller.
	''' </summary>
	Private Function AddByPE(ByRef FilePath As String, ByVal Type As PartEditor.PART_TYPE, ByVal count As Integer) As Boolean
		Dim PE As New PartEditor.PartEditorApp()

		Application.DoEvents()
		Return PE.AddSinglePart(FilePath, Type, count)
	End Function

	''' <summary>
	''' _dr stores the user's last answer to the part-editor question. It is shared by
	''' StartPartEditor and Progress_StartPartEditor and starts as No.
	''' </summary>
	Private _frmQ As frmQuestion
	Private _dr As DialogResult = DialogResult.No
	''' <summary>
	''' A frmProgress callback for a file whose message key is NoSmapStreamException. c is ByRef. It
	''' becomes the category last edited in the part editor, or Nothing when the user declines or
	''' the editor ignores the file. Exceptions are swallowed, which leaves c as it was.
	''' </summary>
	Private Sub StartPartEditor(ByRef c As Document.Category, ByVal sPAth As String, ByVal msgText As String)
		Dim cActual As Category

		' The question is asked unless the stored answer is Ignore or OK. That makes Ignore and OK
		' persist for the rest of the run, while Yes and No are asked again for each file.
		If Not (_dr = Windows.Forms.DialogResult.Ignore Or _dr = Windows.Forms.DialogResult.OK) Then
			_frmQ = New frmQuestion()
			_frmQ.SetValues(Singleton(Of LRS).Instance("NoSmapStreamException", "NoSmapStreamException") & " " & Singleton(Of LRS).Instance("strExecPartEdit", "#<strExecPartEdit>"), sPAth)
			_dr = _frmQ.ShowDialog(Me)
			_frmQ.Dispose()
			Application.DoEvents()
		End If

		Try
			Dim doc As StdDocument
			Select Case _dr
				Case DialogResult.OK, DialogResult.Yes
					Dim PE As New PartEditor.PartEditorApp(Nothing)
					Application.DoEvents()
					doc = New StdDocument(sPAth)
					' Here the editor opens the document with PART_TYPE.UNDEFINED. The Progress_
					' variant below passes STANDARD.
					Dim er = PE.Edit(doc, PartEditor.EDIT_MODE.EXTENDED_STD_DOC, PartEditor.PART_TYPE.UNDEFINED)
					If er = PartEditor.EDIT_RESULT.OK Then
						cActual = PE.LastEditedCategory
					End If
					doc.Dispose()
					doc = Nothing
					PE = Nothing
					Application.DoEvents()
					' Ignored and NotChecked clear c. Any other result assigns cActual, which
					' holds a category only when the result was OK.
					Select Case er
						Case PartEditor.EDIT_RESULT.Ignored, PartEditor.EDIT_RESULT.NotChecked
							c = Nothing
						Case Else
							c = cActual
					End Select
				' An answer outside OK, Yes, No and Ignore (for example Cancel) leaves c
				' unchanged.
				Case DialogResult.No, DialogResult.Ignore
					c = Nothing
			End Select
		Catch : End Try
	End Sub

	''' <summary>
	''' Shows the collected errors, as key/value pairs, in a modal list, then disposes it.
	''' </summary>
	Public Shared Sub StartErrShowList(ByVal ErrColl As Dictionary(Of String, String))
		Dim fList As New frmShowList()
		fList.LoadData(ErrColl)
		fList.ShowDialog()
		fList.Dispose()
	End Sub

	''' <summary>
	''' Imports from the paths in frmAddMore, but only when State is 0 (Import). Logging needs both
	''' INI.bLog and the dialog's log checkbox. The counts are reloaded after any OK, even when no
	''' import ran.
	''' </summary>
	Private Sub AddMore()
		Dim frm As New frmAddMore
		If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
			ctrSTD.tvwCat.SaveExpansion()
			Cursor = Cursors.WaitCursor

			Dim sPrg As New frmProgress(frm.GetLogHeader(), INI.bLog, INI.sLogPath)
			Select Case frm.State
				Case 0 ' Import
					ctrSTD.StdDocs.EventRememberStart()
					sPrg.Register_STD(frm.GetPaths(frm.State), frm.chbSubfolder.Checked, True, frm.chbLinksSTD.Checked, frm.GetFilter, INI.bLog And frm.chbLog.Checked, False)
					ctrSTD.StdDocs.EventRememberEnd()
					Application.DoEvents()
					ctrSTD.Bind()
			End Select

			Cursor = Cursors.Default

			LoadDBinfo(True)

		End If
		frm.Dispose()
    End Sub

    ''' <summary>
    ''' The menu handlers below call ctrSTD directly. Unlike the toolbar path, they do not refresh
    ''' the popup menus afterward.
    ''' </summary>
    Private Sub mnuGenerateCat_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGenerateCat.Click
        ctrSTD.GenerateCategory()
    End Sub

    Private Sub mnuGenerateAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGenerateAll.Click
        ctrSTD.GenerateAllCategories()
    End Sub

    Private Sub mnuDeleteCat_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDeleteCat.Click
        ctrSTD.DeleteCategory()
    End Sub


    Private Sub mnuAddCustomCat_Click(sender As Object, e As EventArgs) Handles mnuAddCustomCat.Click
        ctrSTD.AddCustomPropsCat()
    End Sub

    Private Sub mnuRenameVersion_Click(sender As Object, e As EventArgs) Handles mnuRenameVersion.Click
        ctrSTD.RenameVersion()
    End Sub

    Private Sub mnuEditFileProps_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditFileProps.Click
		ctrSTD.EditMultiselect()
	End Sub

	Private Sub mnuEditProps_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditProps.Click
        ctrSTD.EditProperties()
    End Sub

    Private Sub mnuOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpen.Click
        ctrSTD.OpenDoc()
    End Sub

    Private Sub mnuGeneratePart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGeneratePart.Click
        ctrSTD.GenerateDoc()
    End Sub

    Private Sub mnuUpdatePart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUpdatePart.Click
        ctrSTD.UpdateDoc()
    End Sub

	Private Sub mnuRemovePart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRemovePart.Click
        ' Remove and Delete call the same RemoveDoc, with False and True respectively.
        ctrSTD.RemoveDoc(False)
    End Sub

	Private Sub mnuDeletePart_Click(sender As Object, e As EventArgs) Handles mnuDeletePart.Click
		ctrSTD.RemoveDoc(True)
	End Sub

	Private Sub mnuExtendParts_Click(sender As Object, e As EventArgs) Handles mnuExtendParts.Click
		ExtendDocs()
	End Sub

    Private Sub mnuAddCustomProps_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAddCustomProps.Click
        ctrSTD.AddCustomProps()
    End Sub

    Private Sub mnuLogLogfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLogLogfile.Click
        ShowLogform()
    End Sub

    ''' <summary>
    ''' The log path and log flag are written back only when the dialog returns OK. They are saved
    ''' to disk by INI.Write after Application.Run returns.
    ''' </summary>
    Private Sub ShowLogform()
        Dim frm As New frmLog
        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
			INI.sLogPath = frm.CtrBrowsePath1.txtPath.Text
			INI.bLog = frm.chbEnable.Checked
        End If

        frm.Dispose()
    End Sub

    ''' <summary>
    ''' On OK, rebinds the property columns and applies the current INI.bShowFullPath to ctrSTD.
    ''' </summary>
    Private Sub ShowPropDial()
        Dim frm As New frmProps
        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Application.DoEvents()
            ctrSTD.RebindProps()

            ctrSTD.ShowFullPath = INI.bShowFullPath
            Application.DoEvents()
            Cursor = Cursors.Default
        End If

        frm.Dispose()
    End Sub

    Private Sub ShowAbout()
        ' Passes the bare caption, without the database name, and the license client.
        Dim frm As New frmAbout(Me.Icon, TextHeader, Application.ProductName, Application.ProductVersion, LIC)

        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub mnuHlpAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ShowAbout()
    End Sub

    Private Sub ShowHelp()
        Dim hlp As New Help()

        hlp.ShowHelp(Me, "DBA_Standard_Parts_Administrator.htm")
    End Sub

    Private Sub mnuHlpHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHlpHelp.Click
        ShowHelp()
    End Sub

    ''' <summary>
    ''' Sets up the database dialog with the current server, type, name, standard properties and
    ''' languages. Only if the dialog reports DBChanged does it save DBInfo, rebind, rebuild both
    ''' sets of priority menus, reload the counts, rebuild the caption from TextHeader and reset the
    ''' toolbar state.
    ''' </summary>
    Private Sub dbMan()
		Dim frmDB As New frmDB
		frmDB.Icon = FindForm.Icon
        frmDB.DbSelect1.CheckUILanguage_Present = True
        frmDB.DbSelect1.SetUp(DBInfo.Server, DBInfo.Typ, DBInfo.DBName, Cache.StdProperties)
        Dim al As New arrSupportedLanguages()
		For Each l As Language In SupportedLanguages
            al.Add(l)
        Next
        frmDB.DbSelect1.DBLanguages = al
		frmDB.DbSelect1.DBDefaultLang = DefaultLanguage
		frmDB.ShowDialog()

		If frmDB.DbSelect1.DBChanged Then
			' Änderung der Datenbank auf das File übertragen
			' und Module neu organisieren
			DBInfo.Write()
			ctrSTD.Bind()
			ctrSTD.CreatePriorityMenus(mnuPriority, mnuPriorityCat)
			ctrSTD.CreatePriorityMenus(ctrSTD.mnuFxPrior, ctrSTD.mnuTVPrior)
			LoadDBinfo(True)
			Text = TextHeader & " [" & DBInfo.DisplayName() & "]"
			ResetToolbarCategory()

			' Logs the new server and database name, but only when logging is on and the log path
			' is not blank.
			If INI.bLog AndAlso Not String.IsNullOrWhiteSpace(INI.sLogPath) Then
				Dim Log As New LogMan()
				Log.strFile = INI.sLogPath
				Log.StartLog(True, True)
				Log.Log(Singleton(Of LRS).Instance("strWorkingDatabase", "#<strWorkingDatabase>") & " " & DBInfo.Server & ";" & DBInfo.DBName)
				Log.CloseLog(True)
			End If
        End If
		frmDB.Dispose()
    End Sub

    ''' <summary>
    ''' EnsureUpdate reuses one UpdateForm, so its choices persist between runs. On OK, Generated
    ''' documents are processed first, then Added ones. An exception is reported and processing
    ''' stops, but the rebind and count reload still follow.
    ''' </summary>
    Private Sub onUpdate()
        EnsureUpdate()
        If frmUpdate.ShowDialog = DialogResult.OK Then
            ' reload docs
            ctrSTD.StdDocs.EventRememberStart()
			ctrSTD.tvwCat.SaveExpansion()
			Try
				Dim selectedOnly As Boolean = frmUpdate.UpdateResult = UpdateForm.UpdateTypeEnum.STANDARD_SELECTED

				UpdateStd(True, selectedOnly)
				UpdateStd(False, selectedOnly)

			Catch ex As Exception
				MsgBox(String.Format("{0} [{1}]", Singleton(Of LRS).Instance("DBA.UnexpectedError", "#<DBA.UnexpectedError>"), ex.Message), MsgBoxStyle.Critical, LogMan.strApp)
			End Try
            Application.DoEvents()
            ctrSTD.Bind()
            ctrSTD.StdDocs.EventRememberEnd()
            LoadDBinfo(True)
        End If
    End Sub

    ''' <summary>
    ''' Creates the update dialog on first use and gives it a reference back to this form.
    ''' </summary>
    Private Sub EnsureUpdate()
        If frmUpdate Is Nothing Then
            frmUpdate = New UpdateForm
            frmUpdate.AdminInstance = Me
        End If
    End Sub

    ''' <summary>
    ''' generated selects STATUS.Generated or STATUS.Added. selectedOnly limits the query to the
    ''' categories checked in the update dialog. If the query finds no documents, nothing is
    ''' registered. The flag after INI.bLog is True for the Added pass and False for the Generated
    ''' pass.
    ''' </summary>
    Private Sub UpdateStd(generated As Boolean, selectedOnly As Boolean)
        Dim frm As New frmProgress(LRS_UPDATE, INI.bLog, INI.sLogPath)
		Dim docStatus As STATUS = IIf(generated, STATUS.Generated, STATUS.Added)
		Dim std As ICountable
		If selectedOnly Then
			std = DB.DBDoc.u_GetStdDocs(frmUpdate.cvCategories.CheckedCatIDs, docStatus)
		Else
			std = DBDoc.u_GetStdDocs(docStatus)
		End If

		If std.Count > 0 Then

			frm.Register_STD(std, True, frmUpdate.chkCheckLinks.Checked, INI.bLog, True, Not generated, 1)

		End If
	End Sub


    Private Sub mnuCompressDatabase_Click(sender As Object, e As EventArgs) Handles mnuCompressDatabase.Click

    End Sub

	''' <summary>
	''' This item is enabled only for the Teamcenter target platform (see ResetToolbarCategory).
	''' </summary>
	Private Sub mnuTCMigrate_Click(sender As Object, e As EventArgs) Handles mnuTCMigrate.Click
		TeamcenterMigration()
	End Sub

    ''' <summary>
    ''' Rewrites stored document paths from the old root to the new one. The rows come from
    ''' admin_ChangePathLoader, which is filtered by the managed form of the old path when the
    ''' dialog has one. Each row gets a new target path (res) and source path (sn1), saved with
    ''' UpdateFilePath. An error on one row only skips that row. admin_updatePath then changes the
    ''' root itself.
    ''' </summary>
    Private Sub mnuDbChangeP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDBChangePath.Click

        Dim frm As New frmChangePath
        Dim ds As New DataSet

        Try
        If frm.ShowDialog() = DialogResult.OK Then
            Application.DoEvents()
			Dim i As Integer
			Dim sourcedir As String
			Dim targetdir As String

			Dim sOld As String
			Dim sNew As String

			Dim frms As New frmSearchSvr()
			frms.Text = strApp
			frms.lblSearchForServer.Text = Singleton(Of LRS).Instance("dbaChangePathprogr", "#<dbaChangePathprogr>")
			' A frmSearchSvr window, shown non-modally, serves as the busy indicator. The Finally
			' below always hides and disposes it.
			frms.pcbIcon.Image = Icon.ToBitmap
			frms.Show()
			Application.DoEvents()
			Try
            Cursor = Cursors.WaitCursor
			sOld = frm.cmbOld.Text
			sNew = frm.brsNew.Text
			Dim managedPath As String = ""
			If frm.HasManagedPath Then
				managedPath = FileServer.GetManagedPath(frm.cmbOld.Text, False)
			End If
			ds = admin_ChangePathLoader(managedPath)

			For i = 0 To ds.Tables(0).Rows.Count - 1
				Try
					sourcedir = ds.Tables(0).Rows(i)("sourcefilepath")
					targetdir = ds.Tables(0).Rows(i)("filepath")

					Dim res As String = ""
					' sn1 stays "#" unless a real source path is rewritten. Sources equal to "#"
					' or "#@" count as having no real source.
					Dim sn1 As String = "#"

					' For a platform not listed in this Select, res stays empty and sn1 stays "#"
					' when UpdateFilePath is called.
					Select Case TargetPlatform
						Case eTargetPlatform.SMAP70AWS, eTargetPlatform.SMAP70IT
							' With a real source, the target is re-rooted through the source's
							' grandparent folder instead of sOld. For example, source
							' "C:\Old\Std\12\a.x" with sOld "C:\Old" and sNew "D:\New" gives sn1
							' "D:\New\Std\12\a.x". The grandparents are "C:\Old\Std" and
							' "D:\New\Std", and that pair is then replaced in the target.
							If sourcedir <> "#" And sourcedir <> "#@" Then
								sn1 = ReplaceCS(sourcedir, sOld, sNew)
								Dim sOldSource As String = FileServer.GetParentFolderName(FileServer.GetParentFolderName(sourcedir)) 'add 'categoryID
								Dim sNewSource As String = FileServer.GetParentFolderName(FileServer.GetParentFolderName(sn1)) 'add 'categoryID
								res = ReplaceCS(targetdir, sOldSource, sNewSource)
							Else
								res = ReplaceCS(targetdir, sOld, sNew)
							End If
						Case eTargetPlatform.SMAPWebFileManager
							' The grandparent logic applies only when both paths are URLs.
							' Otherwise the target gets a plain replace and the source is
							' rewritten separately.
							If FileServer.IsURL(sourcedir) And FileServer.IsURL(targetdir) Then
								If sourcedir <> "#" And sourcedir <> "#@" Then
									sn1 = ReplaceCS(sourcedir, sOld, sNew)
									Dim sOldSource As String = FileServer.GetParentFolderName(FileServer.GetParentFolderName(sourcedir)) 'add 'categoryID
									Dim sNewSource As String = FileServer.GetParentFolderName(FileServer.GetParentFolderName(sn1)) 'add 'categoryID
									res = ReplaceCS(targetdir, sOldSource, sNewSource)
								Else
									res = ReplaceCS(targetdir, sOld, sNew)
								End If
							Else
								res = ReplaceCS(targetdir, sOld, sNew)
								If sourcedir <> "#" And sourcedir <> "#@" Then
									sn1 = ReplaceCS(sourcedir, sOld, sNew)
								End If
							End If
						Case eTargetPlatform.SMAPWebFileManagerTC, eTargetPlatform.SMAPWebFileManagerInsight
							' Without a managed path, the old and new roots have StandardFolder
							' swapped for the local GenFolder before being converted to managed
							' paths for the target replace. With a managed path, the target always
							' uses the managed forms of sOld and sNew.
							If Not frm.HasManagedPath Then
								If sourcedir <> "#" And sourcedir <> "#@" Then
									sn1 = ReplaceCS(sourcedir, sOld, sNew)
									Dim sOldSource As String = FileServer.GetManagedPath(ReplaceCS(sOld, StandardFolder, FileServer.GetLocalPath(SMAP6.Base.Settings.GenFolder)), False)
									Dim sNewSource As String = FileServer.GetManagedPath(ReplaceCS(sNew, StandardFolder, FileServer.GetLocalPath(SMAP6.Base.Settings.GenFolder)), False)
									res = ReplaceCS(targetdir, sOldSource, sNewSource)
								Else
									res = ReplaceCS(targetdir, FileServer.GetManagedPath(sOld, False), FileServer.GetManagedPath(sNew, False))
								End If
							Else
								If sourcedir <> "#" And sourcedir <> "#@" Then
									sn1 = ReplaceCS(sourcedir, sOld, sNew)
									res = ReplaceCS(targetdir, FileServer.GetManagedPath(sOld, False), FileServer.GetManagedPath(sNew, False))
								Else
									res = ReplaceCS(targetdir, FileServer.GetManagedPath(sOld, False), FileServer.GetManagedPath(sNew, False))
								End If
							End If


					End Select

					UpdateFilePath(ds.Tables(0).Rows(i)("id_doc"), res, sn1)

				Catch ex As Exception
				End Try
			Next i
			' The root itself is updated after all rows, in managed form when the dialog has a
			' managed path.
			If frm.HasManagedPath Then
                admin_updatePath(FileServer.GetManagedPath(frm.cmbOld.Text, False), FileServer.GetManagedPath(frm.brsNew.Text, False))
            Else
                admin_updatePath(frm.cmbOld.Text, frm.brsNew.Text)
            End If

			Finally
			frms.Hide()
			frms.Dispose()

            Cursor = Cursors.Default
			End Try
			' Rebinding happens only on the OK path. The outer Finally disposes the dialog in
			' every case.
			Application.DoEvents()
			ctrSTD.Bind()
		End If
        Finally
            frm.Dispose()
        End Try
    End Sub

    Private Sub mnuDBExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDBExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' On OK, saves the priorities to the database and then reloads both the data and the priority
    ''' display in ctrSTD.
    ''' </summary>
    Private Sub mnuOptPriority_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptPriority.Click
        Dim frm As New frmPrior

        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            frm.UpdateToDB()
            Application.DoEvents()
            Cursor = Cursors.WaitCursor
            ctrSTD.RefreshData()
            ctrSTD.RefreshPriors()

            Cursor = Cursors.Default
        End If

        frm.Dispose()
    End Sub

    ''' <summary>
    ''' One options dialog lives for the whole form. Its MergeCatBranchChanged event is applied
    ''' immediately through the handler below.
    ''' </summary>
    Friend WithEvents catOptions As frmVersionOptions

    Private Sub frmOptions_MergeCatBranchChanged(sender As Object, e As EventArgs) Handles catOptions.MergeCatBranchChanged
        CatViewer.VersionBranchesMode = catOptions.MergeCatBranch
        ' Assigns the tree's DataSource its own value so that the setter runs again under the new
        ' VersionBranchesMode.
        ctrSTD.tvwCat.DataSource = ctrSTD.tvwCat.DataSource
    End Sub

    Private Sub mnuCategories_Click(sender As Object, e As EventArgs) Handles mnuOptCatVersions.Click
        catOptions.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Counts reload with reloadCnts True, which also removes empty categories.
    ''' </summary>
    Private Sub ctrSTD_AllCountChanged() Handles ctrSTD.AllCountChanged
        LoadDBinfo(True)
    End Sub

    ''' <summary>
    ''' Empty text, or text containing "/", is shown unchanged. Anything else gets " s" appended,
    ''' for example "1.5" becomes "1.5 s".
    ''' </summary>
    Private Sub TimeTextChanged(ByVal str As String)
		If str = "" Or str.Contains("/") Then
			stpTime.Text = str
		Else
			stpTime.Text = str & " s"
		End If

    End Sub

    Private Sub CountTextChanged(ByVal str As String)
        stpCount.Text = str
    End Sub

    ''' <summary>
    ''' The status path depends on how many documents are selected in the grid: none shows the "no
    ''' file" text, exactly one shows that document's display path (or the "no file" text if d is
    ''' Nothing), and more shows the "multiple files" text. Errors are ignored and the cursor is
    ''' reset in every case.
    ''' </summary>
    Private Sub DocumentSelected(ByVal d As DBDocument)
		Try
			Cursor = Cursors.AppStarting
			Select Case ctrSTD.flexSTD.SelectedDocumentIDs.Count
				Case 0
					txtBottomPath_XP.Text = Singleton(Of LRS).Instance("dmNoSelFile", "#<dmNoSelFile>")
				Case 1
					If d Is Nothing Then ' should never happen - but avoids "nothing" exceptions
						txtBottomPath_XP.Text = Singleton(Of LRS).Instance("dmNoSelFile", "#<dmNoSelFile>")
					Else
						txtBottomPath_XP.Text = FileServer.GetDisplayPath(d.DisplayPath())
					End If
				Case Else
					txtBottomPath_XP.Text = Singleton(Of LRS).Instance("dmMultiSelFile", "#<dmMultiSelFile>")
			End Select
		Catch ex As Exception
		Finally
			Cursor = Cursors.Default
		End Try
	End Sub

	''' <summary>
	''' These three counts are passed to DB.Administrative.LoadDBInfo and read right after it, both
	''' for the status bar and for the public properties.
	''' </summary>
	Private mCategoryCount As Integer
	Private mStdDocCount As Integer
	Private mUserDocCount As Integer

	''' <summary>
	''' Every caller in this class passes True, so each reload also calls ctrSTD.RemoveEmptyCats.
	''' Only the category and standard-document counts appear in the status bar.
	''' </summary>
	Private Sub LoadDBinfo(ByVal reloadCnts As Boolean)
		DB.Administrative.LoadDBInfo(mCategoryCount, mStdDocCount, mUserDocCount)

		spCatCNT.Text = mCategoryCount.ToString
		spStdCnt.Text = mStdDocCount.ToString
		If reloadCnts Then
			ctrSTD.RemoveEmptyCats()
		End If
	End Sub

	''' <summary>
	''' The three properties return the counts from the most recent LoadDBinfo, not a fresh query.
	''' </summary>
	Public ReadOnly Property CategoryCount As Integer
		Get
			Return mCategoryCount
		End Get
	End Property

	Public ReadOnly Property StdDocCount As Integer
		Get
			Return mStdDocCount
		End Get
	End Property

	Public ReadOnly Property UserDocCount As Integer
		Get
			Return mUserDocCount
		End Get
	End Property

	''' <summary>
	''' Needs two confirmations: OK in the migration dialog and OK on the irreversibility warning.
	''' The result of FileMove picks the four-line success message or the error message.
	''' </summary>
	Private Sub TeamcenterMigration()
		Dim frm As New frmTCMigration(INI.bLog)
		If frm.ShowDialog() = DialogResult.OK Then
			If MessageBox.Show(Singleton(Of LRS).Instance("TCMigrationIrreversible", "#<TCMigrationIrreversible>"),
							   LogMan.strApp, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = DialogResult.OK Then

				If FileMove(frm.Folders4Migration, frm.Log) Then
					MessageBox.Show(
												Singleton(Of LRS).Instance("TCMigrationFinishedRow1", "#<TCMigrationFinishedRow1>") & vbNewLine &
												Singleton(Of LRS).Instance("TCMigrationFinishedRow2", "#<TCMigrationFinishedRow2>") & vbNewLine &
												Singleton(Of LRS).Instance("TCMigrationFinishedRow3", "#<TCMigrationFinishedRow3>") & vbNewLine &
												Singleton(Of LRS).Instance("TCMigrationFinishedRow4", "#<TCMigrationFinishedRow4>"), LogMan.strApp
												)
				Else
					MessageBox.Show(Singleton(Of LRS).Instance("TCMigrationError", "#<TCMigrationError>"), LogMan.strApp, MessageBoxButtons.OK, MessageBoxIcon.Error)
				End If
			End If
		End If
		frm.Dispose()
	End Sub

	''' <summary>
	''' Collects the files from every folder value, deduplicated by path, and moves each one into
	''' SMAPFolder\Teamcenter\&lt;categoryID&gt;. Files already present at the destination, and
	''' multi-stream files, are logged and left in place. Returns False only if an exception escapes
	''' the per-file handling. Logging the end, disposing the log and disposing the progress window
	''' happen in Finally.
	''' </summary>
	Private Function FileMove(ByVal folders As Hashtable, ByVal log As Boolean) As Boolean
		Dim filesColl As New Hashtable
		Dim sPrg As New frmProgress("", False, "")
		Dim header As String = Application.ProductName
		Dim xtLog As xLog = CreateLog(log, INI.sLogPath, header)
		If xtLog IsNot Nothing Then
			xtLog.Log(Singleton(Of LRS).Instance("TCMigrationStarted", "#<TCMigrationStarted>") & " " & strNow())
		End If
		Try
			Dim folder As String = FileServer.BuildPath(Trim(Settings.SMAPFolder), "Teamcenter")
			For Each fol As String In folders.Values
				For Each f As String In FileServer.GetFiles(fol, Nothing)
					If Not filesColl.ContainsKey(f) Then
						filesColl.Add(f, f)
					End If
				Next
			Next
			' The progress total is the number of distinct files. ShowProgress receives a 1-based
			' position.
			sPrg.NumericProgress(Singleton(Of LRS).Instance("TCMigrationMovingFiles", "#<TCMigrationMovingFiles>"), filesColl.Count, False)
			sPrg.TopMost = True
			sPrg.Show()
			Dim fCount As Integer = 0
			For Each sfile As String In filesColl.Values
				Application.DoEvents()
				Dim categoryID As String = ""
				' categoryID is whatever follows StandardFolder and one separator in the file's
				' parent folder. For example, StandardFolder "S:\Std" (6 characters) and file
				' "S:\Std\42\a.x" give parent "S:\Std\42", so Substring(7) is "42". A parent no
				' longer than StandardFolder leaves categoryID empty, and the file goes to the
				' Teamcenter folder itself.
				If FileServer.GetParentFolderName(sfile).Length > Settings.StandardFolder.Length Then
					categoryID = FileServer.GetParentFolderName(sfile).Substring(Settings.StandardFolder.Length + 1)
				End If
				Dim destFolder As String = FileServer.BuildPath(folder, categoryID)
				Dim destFile As String
				Dim fName As String = FileServer.GetFileName(sfile)
				destFile = FileServer.BuildPath(destFolder, fName)
				sPrg.ShowProgress(sfile, fCount + 1)
				fCount += 1
				If FileServer.FileExists(destFile) Then
					If xtLog IsNot Nothing Then
						Dim strLog As String = Singleton(Of LRS).Instance("TCMigrationFileAlreadyExists", "#<TCMigrationFileAlreadyExists>")
						xtLog.Log(sfile, String.Format(strLog, ""), False)
					End If
				Else
					Try
						Dim inf As New SMAPInfo()
						' The file is resolved to its data path and downloaded for reading before
						' its header is read to check the stream type.
						Dim spath As String = FileServer.GetDataPath(sfile)
						spath = FileServer.DownloadForRead(spath)
						inf.Read(spath, True, False, False)
						If inf.stream.nStreamType = STREAM_TYPE.MULTI_STREAM Then
							If xtLog IsNot Nothing Then
								Dim strLog As String = Singleton(Of LRS).Instance("TCMigrationMultipar", "#<TCMigrationMultipar>")
								xtLog.Log(sfile, String.Format(strLog, ""), False)
							End If
						Else
							If Not FileServer.DirectoryExists(FileServer.GetParentFolderName(destFile)) Then
								FileServer.CreateDir(FileServer.GetParentFolderName(destFile))
							End If
							FileServer.Move(sfile, destFile)
							If xtLog IsNot Nothing Then
								Dim strLog As String = Singleton(Of LRS).Instance("strOK", "#<strOK>")
								xtLog.Log(sfile, strLog, False)
							End If
						End If
					Catch ex1 As MultiLangException
						If xtLog IsNot Nothing Then
							Dim c As String = ex1.Message
							xtLog.Log(sfile, c, False)
						End If
					Catch ex As Exception

					End Try
				End If
			Next
			Return True
		Catch ex As Exception
			Return False
		Finally
			If xtLog IsNot Nothing Then
				xtLog.Log(Singleton(Of LRS).Instance("TCMigrationEnded", "#<TCMigrationEnded>") & " " & strNow())
				xtLog.Dispose()
			End If
			sPrg.Dispose()
		End Try
	End Function

	''' <summary>
	''' Returns Nothing when logging is off or the trimmed path is empty, since any non-empty string
	''' compares greater than "". A .html or .htm extension, in any case, gives an HTMLLogger; any
	''' other extension gives a TXTLog. If construction fails, Nothing is returned.
	''' </summary>
	Private Function CreateLog(ByVal bLog As Boolean, ByVal logpath As String, ByVal Header As String) As xLog
		Dim xtLog As xLog

		If bLog AndAlso logpath.Trim() > "" Then
			Dim ext As String = UCase(FileServer.GetExtensionName(logpath))
			Try
				If ext = "HTML" Or ext = "HTM" Then
					xtLog = New HTMLLogger(logpath, Header)
				Else
					xtLog = New TXTLog(logpath)
				End If
			Catch ex As Exception
				bLog = False
			End Try
		End If
		Return xtLog
	End Function

	''' <summary>
	''' Replaces only the first occurrence, ignoring case. Nothing or "" is returned unchanged, as
	''' is text that does not contain sOld. For example, "C:\OLD\x" with sOld "c:\old" and sNew
	''' "D:\new" gives "D:\new\x".
	''' </summary>
	Private Function ReplaceCS(ByVal what As String, ByVal sOld As String, ByVal sNew As String) As String
		If what Is Nothing OrElse what = "" Then
			Return what
		End If
		Dim val As Integer = what.ToUpper.IndexOf(sOld.ToUpper)
		If val = -1 Then
			Return what
		Else
			Dim before As String = what.Substring(0, val)
			Dim after As String = what.Substring(val + sOld.Length, what.Length - (val + sOld.Length))

			Return before & sNew & after
		End If
	End Function

	''' <summary>
	''' Each *PrevUpList.xml file in StandardFolder\Previews lists file names, relative to that
	''' folder, in the first column of its PrevUpList table. Every listed file that exists is
	''' deleted. The list file itself is deleted only if none of the files it lists remain. A list
	''' that cannot be read, or that has no tables, stops processing of the lists after it.
	''' </summary>
	Private Shared Sub ProcessBlackList()
		Dim ds As New DataSet()
		Dim path As String = FileServer.BuildPath(Settings.StandardFolder, "Previews")
		Dim flsls() As String = FileServer.GetFiles(path, "*PrevUpList.xml")
		Dim fn As String
		Dim ret As Boolean = True

		For Each d As String In flsls
			ret = True
			Try
				ds.ReadXml(d)
			Catch ex As Exception
				Exit For
			End Try
			If ds.Tables.Count = 0 Then Exit For
			Dim index As Integer
			For index = 0 To ds.Tables("PrevUpList").Rows.Count - 1
				fn = ds.Tables("PrevUpList").Rows(index).Item(0)
				fn = FileServer.BuildPath(path, fn)
				If FileServer.FileExists(fn) Then
					Try
						FileServer.DeleteFile(fn, True)
					Catch ex As Exception
					End Try

					If FileServer.FileExists(fn) Then
						ret = False
					End If
				End If
			Next
			If ret Then

				FileServer.DeleteFile(d, False)
			End If
			' Clears the DataSet so the next list file is read into an empty set.
			ds.Reset()
		Next
	End Sub

    Private Shared Sub LIC_StatusChanged(ByVal sender As SMAP6.Base.Licensing.LicenseClient, ByVal Status As SMAP6.Base.Licensing.LicenseClient.LIC_CLIENT_STATUS, ByVal Description As String) Handles LIC.StatusChanged

    End Sub

    Private LastButton As Integer
    ''' <summary>
    ''' The toolbar's image list holds the normal image for button i at index i and the hover image
    ''' at i plus the button count. For example, with 10 buttons, hovering button 3 shows image 13
    ''' and leaving restores image 3. An index of -1 means no button, and separators are never
    ''' changed.
    ''' </summary>
    Private Sub SetIcons(ByVal CurrentButton As Integer)
        Try
            If LastButton <> CurrentButton Then
                If LastButton >= 0 AndAlso tlbMain.Buttons.Item(LastButton).Style <> ToolBarButtonStyle.Separator Then
                    tlbMain.Buttons.Item(LastButton).ImageIndex = LastButton
                End If
                If CurrentButton >= 0 AndAlso tlbMain.Buttons.Item(CurrentButton).Style <> ToolBarButtonStyle.Separator Then
                    tlbMain.Buttons.Item(CurrentButton).ImageIndex = CurrentButton + tlbMain.Buttons.Count
                End If
                LastButton = CurrentButton
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Hit-tests on X only. For a drop-down button the rightmost 12 pixels (the arrow) do not count
    ''' as a hit. A disabled button under the cursor ends the search without changing the highlight.
    ''' </summary>
    Private Sub tlbMain_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles tlbMain.MouseMove
        ' Wenn mit der Maus über den Toolbutton gefahren wird tue hier was
        Try
            Dim i As Integer
			Dim width As Integer
            For i = 0 To tlbMain.Buttons.Count - 1
                width = IIf(tlbMain.Buttons.Item(i).Style = ToolBarButtonStyle.DropDownButton, 12, 0)
                If tlbMain.Buttons.Item(i).Rectangle.X <= e.X And tlbMain.Buttons.Item(i).Rectangle.X + tlbMain.Buttons.Item(i).Rectangle.Width - width > e.X Then
                    If tlbMain.Buttons.Item(i).Enabled Then
                        SetIcons(i)
                    End If
                    Exit For
                End If
            Next
            ' When the For loop finishes without Exit For, i equals Buttons.Count, which means no
            ' button was hit, so the highlight is cleared.
            If i = tlbMain.Buttons.Count Then
                SetIcons(-1)
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub tlbMain_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles tlbMain.MouseLeave
        ' Wenn kein Toolbutton betroffen ist, dann setzte die Grafiken zurück
        SetIcons(-1)
    End Sub


    ''' <summary>
    ''' Saves the form settings that FormSet.GetSet restored in InitForm.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        FormSet.SaveSet(Me)
    End Sub

    ''' <summary>
    ''' Updates only the category count, with a direct query, and does not remove empty categories.
    ''' </summary>
    Private Sub ctrSTD_NumCatChanged() Handles ctrSTD.NumCatChanged
        spCatCNT.Text = DB.Administrative.GetCategoryCount().ToString
    End Sub

    Private Sub ctrSTD_ExtendDocsEve() Handles ctrSTD.ExtendDocsEve
		ExtendDocs()
	End Sub

	Private Sub Progress_StartErrShowList(ByVal ErrColl As Dictionary(Of String, String)) Handles Progress.StartErrShowList
		Dim fList As New frmShowList()
		fList.LoadData(ErrColl)
		fList.ShowDialog()
		fList.Dispose()
	End Sub

	''' <summary>
	''' Uses the same _dr answer and the same flow as StartPartEditor, but opens the part editor
	''' with PART_TYPE.STANDARD.
	''' </summary>
	Private Sub Progress_StartPartEditor(ByRef c As Document.Category, ByVal sPAth As String, ByVal msgText As String) Handles Progress.StartPartEditor
		Dim cActual As Category

		If Not (_dr = Windows.Forms.DialogResult.Ignore Or _dr = Windows.Forms.DialogResult.OK) Then
			_frmQ = New frmQuestion()
			_frmQ.SetValues(Singleton(Of LRS).Instance("NoSmapStreamException", "NoSmapStreamException") & " " & Singleton(Of LRS).Instance("strExecPartEdit", "#<strExecPartEdit>"), sPAth)
			_dr = _frmQ.ShowDialog(Me)
			_frmQ.Dispose()
			Application.DoEvents()
		End If

		Try
			Dim doc As StdDocument
			Select Case _dr
				Case DialogResult.OK, DialogResult.Yes
					Dim PE As New PartEditor.PartEditorApp(Nothing)
					Application.DoEvents()
					doc = New StdDocument(sPAth)
					Dim er As PartEditor.EDIT_RESULT = PE.Edit(doc, PartEditor.EDIT_MODE.EXTENDED_STD_DOC, PartEditor.PART_TYPE.STANDARD)
					If er = PartEditor.EDIT_RESULT.OK Then
						cActual = PE.LastEditedCategory
					End If
					doc.Dispose()
					doc = Nothing
					PE = Nothing
					Application.DoEvents()
					Select Case er
						Case PartEditor.EDIT_RESULT.Ignored, PartEditor.EDIT_RESULT.NotChecked
							c = Nothing
						Case Else
							c = cActual
					End Select
				Case DialogResult.No, DialogResult.Ignore
					c = Nothing
			End Select
		Catch : End Try
	End Sub

	Private Sub FindFirst(ByVal sender As Object, ByVal e As FindManagerControl.FindEventArgs) Handles findManager.FindFirst
		' Forwards the query options to ctrSTD and returns its result through the event arguments.
		e.resultsFound = ctrSTD.FindFirst(e.query, e.wholeWord, e.caseSens)
    End Sub

    Private Sub FindNext(ByVal sender As Object, ByVal e As FindManagerControl.FindEventArgs) Handles findManager.FindNext
        ' Continues the previous search. skipGroup is passed through unchanged.
        ctrSTD.FindNext(e.skipGroup)
    End Sub

End Class
End Namespace
