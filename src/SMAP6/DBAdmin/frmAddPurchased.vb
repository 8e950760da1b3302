' Shows a start dialog where the user chooses one of four ways to add parts: the bulk part adder,
' one part from a file, many parts from files, or a delivery database install through the
' SmartInstaller form. ChooseDestiny runs the chosen path. Each path handler shows its own modal
' dialog and copies that dialog's outcome into the public fields (Result, bUpdate, the paths and
' options), which the caller reads after this form closes. The shared bClose flag, set by the path
' handlers, decides whether ChooseDestiny ends the dialog with OK. For the delivery option, up to
' two .ddb paths are checked by name, pairing and location. Before the SmartInstaller runs, each
' file is attached to SQL Server LocalDB and its ChangeList table is read.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports AlleVia.Common
Imports SMAP6.Base
Imports SMAP6.Utilities
Namespace SMAP6.DBAdmin
Public Class frmAddPurchased

    ''' <summary>
    ''' Set True when the chosen path reports work for the caller to apply: only for ADD_UPDATE_STD
    ''' from the bulk adder, and otherwise when a sub-dialog returns OK or the user continues the
    ''' pending multi-part run.
    ''' </summary>
    Public bUpdate As Boolean = False
    ''' <summary>
    ''' Stays -1 unless a path fills it: 0 from the bulk adder, frmAdd1's own Result for one part, 2
    ''' for multiple parts, and 3 when the SmartInstaller form returns OK.
    ''' </summary>
    Public Result As Integer = -1
    ''' <summary>
    ''' Written by whichever path handler ran. ChooseDestiny reads it after showing the form again,
    ''' and if it is True sets DialogResult to OK to close the modal form.
    ''' </summary>
    Private bClose As Boolean = False


    ''' <summary>
    ''' Target database for the SmartInstaller. Initialize fills these from Settings, SetMSSQL
    ''' replaces them after the user picks another database, and SmartInstaller passes them on to
    ''' frmMain.
    ''' </summary>
    Dim DBServer As String = "" 'Server name
    Dim DBName As String = "" 'Database name
    Dim DBUser As String = "" 'User name
    Dim DBPwd As String = "" 'Password

    ''' <summary>
    ''' Cleared by the Fired handlers, which validate the path themselves, so the Validating
    ''' handlers skip a second check and a second message. FileTextChanged sets it back to True once
    ''' the text changes.
    ''' </summary>
    Private bValidate As Boolean = True

#Region "RestartingVariables"

    ''' <summary>
    ''' Only stored here and handed unchanged to the SmartInstaller form's constructor.
    ''' </summary>
    Dim bLog As Boolean
    Dim logFilePath As String

#End Region

#Region "Variables for 1 Part From Existing File"
    ''' <summary>
    ''' Filled by OnePart only when frmAdd1 returns OK; otherwise earlier values remain.
    ''' </summary>
    Public Add1Path As String
    Public Count As Integer
    Public GetLogHeader As String
    Public GetFilter As String
    Public State As Importing.ImportMode
    Public CheckedLinksSTD As Boolean
#End Region

#Region "Variables for Multiple Parts From Existing Files"
    ''' <summary>
    ''' Filled by MoreParts from frmAddMore whatever that dialog returned, so the caller must check
    ''' Result or bUpdate before using them.
    ''' </summary>
    Public SubFolders As Boolean
    Public Log As Boolean
    Public GetPaths As CountableStringCollection
#End Region

#Region "Variables for Bulk Part Adder from Existing Files"
    ''' <summary>
    ''' Filled by AdderApp from BulkPartApp.FilesToAdd whenever the adder returns something other
    ''' than ADD_FINISHED.
    ''' </summary>
    Public BPAFiles2Add As String()
#End Region


    ''' <summary>
    ''' Only stores the log settings. Everything that reads Settings or fills controls waits for the
    ''' Load event, which runs Initialize.
    ''' </summary>
    Public Sub New(ByVal bLog As Boolean, ByVal logfile As String)
        InitializeComponent()

        Me.bLog = bLog
        Me.logFilePath = logfile

    End Sub

    ''' <summary>
    ''' The order matters here: SetDefaultDBsPaths must fill the path boxes before
    ''' GetStartPathByFilename reads their text to choose each browse dialog's start folder.
    ''' </summary>
    Private Sub Initialize()
        Me.Cursor = Cursors.WaitCursor

        ' Loads the texts for this form's controls through lrAddPurchased.
        Singleton(Of LRS).Instance.Load(Me.lrAddPurchased)

        Me.brsDeliveryPath1.ofdFile.Filter = Singleton(Of LRS).Instance("strDeliveryDBFiles", "#<strDeliveryDBFiles>")
        Me.brsDeliveryPath2.ofdFile.Filter = Singleton(Of LRS).Instance("strDeliveryDBFiles", "#<strDeliveryDBFiles>")

        SetDefaultDBsPaths()
        ' Each browse dialog starts in the folder of its prefilled file if that file exists, and
        ' in Settings.StandardFolder otherwise.
        Me.brsDeliveryPath1.strStartPath = GetStartPathByFilename(Me.brsDeliveryPath1.Text, Settings.StandardFolder)
        Me.brsDeliveryPath2.strStartPath = GetStartPathByFilename(Me.brsDeliveryPath2.Text, Settings.StandardFolder)

        Me.brsDeliveryPath1.NotIgnoreStartPath = True
        Me.brsDeliveryPath2.NotIgnoreStartPath = True

        ' Puts the caret after the last character, so a long path box shows its end, where the
        ' file name is.
        Me.brsDeliveryPath1.txtPath.SelectionStart = Me.brsDeliveryPath1.Text.Length
        Me.brsDeliveryPath2.txtPath.SelectionStart = Me.brsDeliveryPath2.Text.Length

        Me.DBServer = Settings.DBServer
        ' The connection uses the "xse221_" prefixed name, while txtDatabase below shows the bare
        ' Settings.DBName.
        Me.DBName = "xse221_" + Settings.DBName
        Me.DBUser = Settings.DBServerUser
        Me.DBPwd = Settings.DBServerPwd

        Me.txtDatabase.Text = Me.DBServer & " [" & Settings.DBName & "]"

        ' Both help strings are joined. Each "(.)" becomes a line break plus an indented bullet
        ' (Chr(149)), and each "|" becomes a plain line break. For example, "A(.)B|C" shows as
        ' "A", then "  • B", then "C" on three lines.
        Me.txtHelp.Text = (Singleton(Of LRS).Instance("dbaPurchasedDescription1", "#<dbaPurchasedDescription1>") & Singleton(Of LRS).Instance("dbaPurchasedDescription2", "#<dbaPurchasedDescription2>")).Replace("(.)", vbCrLf & "  " & Chr(149) & " ").Replace("|", vbCrLf)
        Me.txtHelp.BorderStyle = BorderStyle.None
        Me.btnHelp.Text = Singleton(Of LRS).Instance("btnHelp", "#<btnHelp>")

        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Prefills empty delivery path boxes with the newest .ddb files found under the standard
    ''' folder, taking the version from the file name. Nothing happens if the folder is empty,
    ''' missing or a URL, or if no file name yields a version.
    ''' </summary>
    Private Sub SetDefaultDBsPaths()

        Dim StdFolder As String
        Dim AllDDBs As Hashtable
        Dim MaxVersion As Integer

        StdFolder = Settings.StandardFolder
        If StdFolder IsNot Nothing AndAlso StdFolder.Length > 0 _
            AndAlso FileServer.DirectoryExists(StdFolder) AndAlso Not FileServer.IsURL(StdFolder) Then
            AllDDBs = GetAllDDBs(StdFolder, True)
            If AllDDBs.Count > 0 Then
                ' First pass finds the highest version. With files versioned 17 and 18, MaxVersion
                ' ends at 18. Versions of 0 or below leave it at 0.
                MaxVersion = 0
                For Each kv As DictionaryEntry In AllDDBs
                    If CInt(kv.Value) > MaxVersion Then
                        MaxVersion = CInt(kv.Value)
                    End If
                Next

                ' Second pass: the first file at MaxVersion goes into box 1 and the next into box
                ' 2, and the loop then stops. Boxes that already hold text are skipped. Hashtable
                ' order is unspecified, so if more than two files share the top version, which
                ' ones are picked is not fixed.
                For Each kv As DictionaryEntry In AllDDBs
                    If CInt(kv.Value) = MaxVersion Then
                        If String.IsNullOrWhiteSpace(Me.brsDeliveryPath1.Text) Then
                            Me.brsDeliveryPath1.Text = CStr(kv.Key)
                        ElseIf String.IsNullOrWhiteSpace(Me.brsDeliveryPath2.Text) Then
                            Me.brsDeliveryPath2.Text = CStr(kv.Key)
                        Else
                            Exit For
                        End If
                    End If
                Next
            End If
        End If
    End Sub

    Private Sub frmAddPurchased_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Initialize()
    End Sub
    Private Sub rdbAdder_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbAdder.CheckedChanged
        SelectCheck()
    End Sub
    Private Sub rdb1Part_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdb1Part.CheckedChanged
        SelectCheck()
    End Sub
    Private Sub rdbMoreParts_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbMoreParts.CheckedChanged
        SelectCheck()
    End Sub
    Private Sub rbdDelivery_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbdDelivery.CheckedChanged
        SelectCheck()
    End Sub

    ''' <summary>
    ''' A path was chosen with the browse button. It is checked against the other box as its pair
    ''' partner.
    ''' </summary>
    Private Sub brsDeliveryPath1_Fired() Handles brsDeliveryPath1.Fired
        Me.bValidate = False
        If ValidateDDBPath(Me.brsDeliveryPath1, Me.brsDeliveryPath2) Then
            Me.brsDeliveryPath1.txtPath.SelectionStart = Me.brsDeliveryPath1.Text.Length
        End If
    End Sub

    Private Sub brsDeliveryPath2_Fired() Handles brsDeliveryPath2.Fired
        Me.bValidate = False
        If ValidateDDBPath(Me.brsDeliveryPath2, Me.brsDeliveryPath1) Then
            Me.brsDeliveryPath2.txtPath.SelectionStart = Me.brsDeliveryPath2.Text.Length
        End If
    End Sub

    Private Sub brsDeliveryPath1_Validating(sender As Object, e As CancelEventArgs) Handles brsDeliveryPath1.Validating
        If Me.bValidate AndAlso ValidateDDBPath(Me.brsDeliveryPath1, Me.brsDeliveryPath2) Then
            Me.brsDeliveryPath1.txtPath.SelectionStart = Me.brsDeliveryPath1.Text.Length
        End If
    End Sub

    Private Sub brsDeliveryPath2_Validating(sender As Object, e As CancelEventArgs) Handles brsDeliveryPath2.Validating
        If Me.bValidate AndAlso ValidateDDBPath(Me.brsDeliveryPath2, Me.brsDeliveryPath1) Then
            Me.brsDeliveryPath2.txtPath.SelectionStart = Me.brsDeliveryPath2.Text.Length
        End If
    End Sub

    ''' <summary>
    ''' Text edits turn the Validating check back on and recompute whether Next may be enabled.
    ''' </summary>
    Private Sub brsDeliveryPath1_FileTextChanged(s As String) Handles brsDeliveryPath1.FileTextChanged
        Me.bValidate = True
        FilesExistsForSI()
    End Sub

    Private Sub brsDeliveryPath2_FileTextChanged(s As String) Handles brsDeliveryPath2.FileTextChanged
        Me.bValidate = True
        FilesExistsForSI()
    End Sub

    ''' <summary>
    ''' txtDatabase changes in Initialize and after SetMSSQL, and either change re-evaluates the
    ''' Next button.
    ''' </summary>
    Private Sub txtDatabase_TextChanged(sender As Object, e As EventArgs) Handles txtDatabase.TextChanged
        FilesExistsForSI()
    End Sub

    Private Sub btnBrowseDatabase_Click(sender As Object, e As EventArgs) Handles btnBrowseDatabase.Click
        SetMSSQL()
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        ChooseDestiny()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Created on the first help request and reused afterwards. Any exception while showing help is
    ''' swallowed, so the form stays usable.
    ''' </summary>
    Private pHelp As SMAP6.Utilities.Help
    Private Sub ShowHelp()
        Try
            If pHelp Is Nothing Then pHelp = New SMAP6.Utilities.Help()
            pHelp.ShowHelp(Me, "DBA_Add_Parts_Command.htm")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        ShowHelp()
    End Sub

    ''' <summary>
    ''' Handles F1 and the title-bar help button with the same topic as btnHelp.
    ''' </summary>
    Private Sub frmAddPurchased_HelpRequested(sender As Object, hlpevent As HelpEventArgs) Handles Me.HelpRequested
        ShowHelp()
    End Sub

    ''' <summary>
    ''' Runs on every radio change. With the delivery option, its controls are enabled and
    ''' FilesExistsForSI decides whether Next is enabled. The other options need no input on this
    ''' form, so Next is simply enabled.
    ''' </summary>
    Private Sub SelectCheck()
        If Me.rbdDelivery.Checked Then
            Me.brsDeliveryPath1.Enabled = True
            Me.brsDeliveryPath2.Enabled = True
            Me.lblCurrentDB.Enabled = True
            Me.lblDeliveryDB.Enabled = True
            Me.btnBrowseDatabase.Enabled = True
            FilesExistsForSI()
        Else
            Me.brsDeliveryPath1.Enabled = False
            Me.brsDeliveryPath2.Enabled = False
            Me.lblDeliveryDB.Enabled = False
            Me.lblCurrentDB.Enabled = False
            Me.btnBrowseDatabase.Enabled = False
            Me.brsDeliveryPath1.Enabled = False
            Me.brsDeliveryPath2.Enabled = False
            Me.btnNext.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' Hides this form while a sub-dialog owned by it runs, then shows it again in every branch. It
    ''' closes only when the branch left bClose True.
    ''' </summary>
    Private Sub ChooseDestiny()
        If Me.rdbAdder.Checked Then
            Me.Hide()
            AdderApp()
        ElseIf Me.rdb1Part.Checked Then
            Me.Hide()
            OnePart()
        ElseIf Me.rdbMoreParts.Checked Then

            ' When the file at RegisterStandardOptions.DefaultPosPath exists, the user is asked
            ' before a new run. Yes returns Result 2 at once without a new dialog. No deletes the
            ' default files, then opens frmAddMore. Cancel leaves the form open.
            Dim file_exists As Boolean = FileServer.FileExists(RegisterStandardOptions.DefaultPosPath)
            If file_exists = True Then

                Dim dbQueueAnswer As DialogResult = MessageBox.Show(Me, Singleton(Of LRS).Instance("dbaAddMoreContinue", "#<dbaAddMoreContinue>"), Text, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)

                Select Case dbQueueAnswer
                    Case DialogResult.Yes
                        Result = 2
                        Me.bClose = True
                        bUpdate = True
                    Case DialogResult.No
                        RegisterStandardOptions.DeleteDefaultFiles()

                        Me.Hide()
                        MoreParts()
                    Case Else
                        Me.bClose = False
                End Select

            Else
                MoreParts()
            End If
        ElseIf Me.rbdDelivery.Checked Then
            ' CheckSIValidity attaches the chosen files to LocalDB and reads them. The
            ' SmartInstaller form opens only if that succeeds. Otherwise a message is shown and
            ' bClose stays as it was.
            If CheckSIValidity() Then
                SmartInstaller()
            Else
                MessageBox.Show(Singleton(Of LRS).Instance("DBA.SI.InvalidDB", "#<DBA.SI.InvalidDB>"), LogMan.strApp, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, CType(&H40000, MessageBoxOptions))
            End If
        End If
        ' Shown again even when nothing was run, for example after Cancel on the continue
        ' question.
        Me.Show()
        ' Setting DialogResult on a form shown with ShowDialog closes it and returns OK to the
        ' caller.
        If Me.bClose Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' The adder receives this form. ADD_FINISHED keeps this form open. Any other result closes it
    ''' with Result 0 and the adder's file list, and sets bUpdate only for ADD_UPDATE_STD.
    ''' </summary>
    Private Sub AdderApp()

        Dim objBulkPartAdder As SMAP6.BulkPartAdder.BulkPartApp = New SMAP6.BulkPartAdder.BulkPartApp

        Dim res As SMAP6.BulkPartAdder.BulkPartApp.BulkAddResult = objBulkPartAdder.AddParts(Me)

        If res = SMAP6.BulkPartAdder.BulkPartApp.BulkAddResult.ADD_FINISHED Then
            Me.bClose = False
        Else
            Me.bUpdate = res = SMAP6.BulkPartAdder.BulkPartApp.BulkAddResult.ADD_UPDATE_STD
            BPAFiles2Add = objBulkPartAdder.FilesToAdd
            Result = 0
            Me.bClose = True
        End If

        objBulkPartAdder = Nothing
    End Sub


#Region "Add 1 Part From Existing File"

    ''' <summary>
    ''' Copies frmAdd1's outcome only on OK. Ignore keeps this form open, and every other result,
    ''' Cancel included, closes it.
    ''' </summary>
    Private Sub OnePart()

        Dim frmAdd As frmAdd1
        Dim RetVal As DialogResult

        frmAdd = New frmAdd1
        RetVal = frmAdd.ShowDialog(Me)

        If RetVal = DialogResult.OK Then
            Me.bUpdate = True
            Me.Add1Path = frmAdd.SourceFilePath
            Me.Count = frmAdd.Count
            Me.GetLogHeader = frmAdd.GetLogHeader()
            Me.State = frmAdd.State
            Me.CheckedLinksSTD = frmAdd.chbLinksSTD1.Checked

            Me.Result = frmAdd.Result
        End If

        ' Closes for any result except Ignore, so after Cancel the form closes with Result left as
        ' it was.
        Me.bClose = RetVal <> DialogResult.Ignore

        frmAdd.Dispose()
    End Sub

#End Region

#Region "Add Multiple Parts From Existing Files"

    ''' <summary>
    ''' Unlike OnePart, all of frmAddMore's settings are copied whatever the result. Only Result and
    ''' bUpdate show whether the user confirmed.
    ''' </summary>
    Private Sub MoreParts()
        Dim frmAdd As frmAddMore
        Dim RetVal As DialogResult

        frmAdd = New frmAddMore
        RetVal = frmAdd.ShowDialog(Me)

        If RetVal = DialogResult.OK Then
            Result = 2
        End If

        Me.bUpdate = RetVal = DialogResult.OK

        Me.bClose = RetVal <> DialogResult.Ignore

        Me.GetLogHeader = frmAdd.GetLogHeader()
        Me.State = frmAdd.State
        Me.SubFolders = frmAdd.chbSubfolder.Checked
        Me.CheckedLinksSTD = frmAdd.chbLinksSTD.Checked
        Me.GetFilter = frmAdd.GetFilter()
        Me.Log = frmAdd.chbLog.Checked
        ' The path list is built for the import mode the dialog itself reports.
        Me.GetPaths = frmAdd.GetPaths(frmAdd.State)

        frmAdd.Dispose()
    End Sub

#End Region

#Region "SmartInstaller"
    ''' <summary>
    ''' Lets the user pick the SmartInstaller's target database. The global DBInfo values read at
    ''' the start are written back through SetNewDBInfo after an OK. The chosen database therefore
    ''' ends up only in this form's fields, and DBInfo keeps the earlier server, name and
    ''' credentials with type DBSQL.
    ''' </summary>
    Private Sub SetMSSQL()
        Dim server As String = DB.Administrative.DBInfo.Server
        Dim curDBName As String = DB.Administrative.DBInfo.DBName
        Dim user As String = DB.Administrative.DBInfo.User
        Dim pwd As String = DB.Administrative.DBInfo.Pwd
        Dim dlg As New SMAP6.Controls.frmDB

        dlg.Icon = Me.FindForm().Icon

        dlg.DbSelect1.CheckUILanguage_Present = True
        dlg.DbSelect1.SImode = True

        ' Opens the selector on this form's current target, or on DBInfo's database with the
        ' "xse221_" prefix if no name is set yet.
        If Me.DBName Is Nothing OrElse Me.DBName.Length = 0 Then
            dlg.DbSelect1.SetUpSI(DB.Administrative.DBInfo.Server, DB.Administrative.DBInfo.Typ, "xse221_" & DB.Administrative.DBInfo.DBName, SMAP6.Document.Cache.StdProperties)
        Else
            dlg.DbSelect1.SetUpSI(Me.DBServer, DB.Administrative.DBInfo.Typ, Me.DBName, SMAP6.Document.Cache.StdProperties)
        End If

        ' The selector gets its own list, filled with every language in
        ' Settings.SupportedLanguages.
        Dim langs As New arrSupportedLanguages()
        For Each lang As Language In Settings.SupportedLanguages
            langs.Add(lang)
        Next
        dlg.DbSelect1.DBLanguages = langs

        dlg.DbSelect1.DBDefaultLang = Settings.DefaultLanguage

        If dlg.ShowDialog() = DialogResult.OK Then
            Me.DBServer = dlg.DbSelect1.Server
            Me.DBName = dlg.DbSelect1.DBName
            Me.DBUser = dlg.DbSelect1.User
            Me.DBPwd = dlg.DbSelect1.Pwd
            DB.Administrative.DBInfo.SetNewDBInfo(server, curDBName, DB.Executive.DBType.DBSQL, user, pwd)
            ' DisplayedDBName is only shown here. The DBName kept above is what the connection
            ' uses.
            Me.txtDatabase.Text = Me.DBServer & " [" & dlg.DbSelect1.DisplayedDBName & "]"
        End If

        dlg.Dispose()
    End Sub

    ''' <summary>
    ''' Non-blank paths are passed in box order, so frmMain may get zero, one or two entries. bClose
    ''' is set whatever frmMain returns, so this form closes after it. Result 3 and bUpdate follow
    ''' only from OK.
    ''' </summary>
    Private Sub SmartInstaller()
        Dim frmSI As New SMAP6.SmartInstaller.frmMain(bLog, logFilePath)
        frmSI.DeliveryDBPaths = New List(Of String)
        If Not String.IsNullOrWhiteSpace(Me.brsDeliveryPath1.Text) Then
            frmSI.DeliveryDBPaths.Add(Me.brsDeliveryPath1.Text)
        End If
        If Not String.IsNullOrWhiteSpace(Me.brsDeliveryPath2.Text) Then
            frmSI.DeliveryDBPaths.Add(Me.brsDeliveryPath2.Text)
        End If
        ' With no database chosen, the same "xse221_" prefixed Settings values as in Initialize
        ' are used.
        If String.IsNullOrEmpty(Me.DBName) Then
            frmSI.DBServer = Settings.DBServer
            frmSI.DBName = "xse221_" + Settings.DBName
            frmSI.DBUser = Settings.DBServerUser
            frmSI.DBPwd = Settings.DBServerPwd
        Else
            frmSI.DBServer = Me.DBServer
            frmSI.DBName = Me.DBName
            frmSI.DBUser = Me.DBUser
            frmSI.DBPwd = Me.DBPwd
        End If

        Dim RetVal As DialogResult = frmSI.ShowDialog(Me)
        If RetVal = DialogResult.OK Then
            Result = 3
        End If
        Me.bUpdate = RetVal = DialogResult.OK
        Me.bClose = True
        frmSI.Dispose()
    End Sub

    ''' <summary>
    ''' Decides whether Next is enabled for the delivery option, using a three-state flag. Nothing
    ''' means both boxes are blank, which disables Next. False means some non-blank box failed. True
    ''' means every non-blank box passed. For example, box 1 valid and box 2 blank gives True, while
    ''' box 1 valid and box 2 missing gives False. Colours are reset to Azure first, and pink comes
    ''' only from the other checks.
    ''' </summary>
    Private Sub FilesExistsForSI()
        Dim bEnableNextButton As Boolean? = Nothing
        Me.brsDeliveryPath1.txtPath.BackColor = Color.Azure
        Me.brsDeliveryPath2.txtPath.BackColor = Color.Azure

        If Not String.IsNullOrWhiteSpace(Me.brsDeliveryPath1.Text) Then
            If FileServer.FileExists(Me.brsDeliveryPath1.Text) AndAlso CheckDDBName(Me.brsDeliveryPath1.Text) AndAlso Core.IsStdFolder(Me.brsDeliveryPath1.Text) Then
                Try
                    If (FileServer.IsURL(Me.brsDeliveryPath1.Text)) Then
                        ' Cuts the path before its last separator, so "C:\Std\a.ddb" gives
                        ' "C:\Std". With no separator, InStrRev returns 0 and Left(…, -1) throws,
                        ' which the empty Catch absorbs.
                        Me.brsDeliveryPath1.strStartPath = Left(Me.brsDeliveryPath1.Text, InStrRev(Me.brsDeliveryPath1.Text, "/") - 1)
                    Else
                        Me.brsDeliveryPath1.strStartPath = Left(Me.brsDeliveryPath1.Text, InStrRev(Me.brsDeliveryPath1.Text, "\") - 1)
                    End If
                Catch ex As Exception
                End Try

                ' Stays True unless an earlier box has already set False, so one failing box keeps
                ' Next disabled.
                bEnableNextButton = CBool(IIf((Not bEnableNextButton.HasValue OrElse bEnableNextButton.Value), True, False))
            Else
                bEnableNextButton = False
            End If
        End If

        If Not String.IsNullOrWhiteSpace(Me.brsDeliveryPath2.Text) Then
            If FileServer.FileExists(Me.brsDeliveryPath2.Text) AndAlso CheckDDBName(Me.brsDeliveryPath2.Text) AndAlso Core.IsStdFolder(Me.brsDeliveryPath2.Text) Then
                Try
                    If (FileServer.IsURL(Me.brsDeliveryPath2.Text)) Then
                        Me.brsDeliveryPath2.strStartPath = Left(Me.brsDeliveryPath2.Text, InStrRev(Me.brsDeliveryPath2.Text, "/") - 1)
                    Else
                        Me.brsDeliveryPath2.strStartPath = Left(Me.brsDeliveryPath2.Text, InStrRev(Me.brsDeliveryPath2.Text, "\") - 1)
                    End If
                Catch ex As Exception
                End Try
                bEnableNextButton = CBool(IIf((Not bEnableNextButton.HasValue OrElse bEnableNextButton.Value), True, False))
            Else
                bEnableNextButton = False
            End If
        End If

        ' Pair check returns True when either box is blank, so it can only turn an otherwise valid
        ' pair into False.
        If Not CheckDDBPair(Me.brsDeliveryPath1.Text, Me.brsDeliveryPath2.Text) Then
            bEnableNextButton = False
        End If

        If (Not bEnableNextButton.HasValue) Then
            Me.btnNext.Enabled = False
        Else
            Me.btnNext.Enabled = bEnableNextButton.Value
        End If
    End Sub

    ''' <summary>
    ''' Any exception from the content check counts as invalid instead of reaching the caller.
    ''' </summary>
    Private Function CheckSIValidity() As Boolean
        Dim isValid As Boolean = True
        Try
            If (Not CheckDDBContent()) Then
                isValid = False
            End If
            Return isValid
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A local server gets a Windows-authenticated connection, and any other server gets a SQL
    ''' login with the stored user and password. Pooling is off, and the connection is opened before
    ''' return, so the caller owns it and must close it.
    ''' </summary>
    Private Function GetUGSConnection() As IDbConnection
        Dim conString As String
        If (DB.Administrative.IsLocalServer(Me.DBServer, Me.DBUser, Me.DBPwd)) Then
            conString = "Data Source=" + DB.Administrative.GetNormalizedLocalInstanceString(Me.DBServer) + ";Initial Catalog=" + Me.DBName + ";Packet Size=4096;Pooling=false;Trusted_Connection=True;Connection Timeout=60"
        Else
            conString = "Persist Security Info=False;User ID=" + Me.DBUser + ";Password=" + Me.DBPwd + ";Initial Catalog=" + Me.DBName + ";Data Source=" + DB.Administrative.GetNormalizedLocalInstanceString(Me.DBServer) + ";Packet Size=4096;Pooling=false;"
        End If
        Dim con As SqlConnection = New SqlConnection(conString)
        con.Open()
        Return con
    End Function


    ''' <summary>
    ''' Returns a map from .ddb path to Integer version, filled by AddDDBFiles.
    ''' </summary>
    Private Function GetAllDDBs(ByVal Folder As String, Optional getVersionFromFileName As Boolean = False) As Hashtable

        Dim hshFiles As Hashtable = New Hashtable()

        AddDDBFiles(hshFiles, Folder, getVersionFromFileName)

        Return hshFiles
    End Function
    ''' <summary>
    ''' Checks a non-blank box in this order: file exists, file lies in a standard folder, file
    ''' name, pairing with the other box. The first failure paints the box pink, shows one message
    ''' and returns False. A blank box passes. Pink is only cleared by FilesExistsForSI or
    ''' CheckDDBContent.
    ''' </summary>
    Private Function ValidateDDBPath(ddb1 As ctrBrowseMag, ddb2 As ctrBrowseMag) As Boolean

        If Not String.IsNullOrWhiteSpace(ddb1.Text) Then
            If Not FileServer.FileExists(ddb1.Text) Then
                ddb1.txtPath.BackColor = Color.Pink
                MsgBox(Singleton(Of LRS).Instance("strdDdbFileNotExists", "#<strdDdbFileNotExists>"), MsgBoxStyle.Exclamation, LogMan.strApp)
                Return False
            End If
            If Not Core.IsStdFolder(ddb1.Text) Then
                ddb1.txtPath.BackColor = Color.Pink
                MsgBox(Singleton(Of LRS).Instance("strChooseSTD", "#<strChooseSTD>"), MsgBoxStyle.Exclamation, LogMan.strApp)
                Return False
            End If
            If Not CheckDDBName(ddb1.Text) Then
                ddb1.txtPath.BackColor = Color.Pink
                MsgBox(Singleton(Of LRS).Instance("strDdbWrongName", "#<strDdbWrongName>"), MsgBoxStyle.Exclamation, LogMan.strApp)
                Return False
            End If

            If Not CheckDDBPair(ddb1.Text, ddb2.Text) Then
                ddb1.txtPath.BackColor = Color.Pink
                MsgBox(Singleton(Of LRS).Instance("strDdbWrongPair", "#<strDdbWrongPair>"), MsgBoxStyle.Exclamation, LogMan.strApp)
                Return False
            End If

        End If

        Return True
    End Function

    ''' <summary>
    ''' Passes when the file name, compared in lower case, starts with "machinerylibrary_" or
    ''' "pipinglibrary_", then the symbol of any Language value, then "_v18". For example,
    ''' "PipingLibrary_&lt;sym&gt;_V18_2.ddb" passes and "PipingLibrary_&lt;sym&gt;_V17_1.ddb"
    ''' fails. Blank paths fail.
    ''' </summary>
    Private Function CheckDDBName(ddbPath As String) As Boolean
        If (String.IsNullOrWhiteSpace(ddbPath)) Then
            Return False
        End If
        Dim fileName = FileServer.GetFileName(ddbPath)

        For Each lang As Language In AlleVia.Common.[Enum](Of Language).GetValues()
            If fileName.ToLower.StartsWith(String.Format("machinerylibrary_{0}_v18", LRS.LangToSymbol(lang).ToLower)) Then
                Return True
            End If
            If fileName.ToLower.StartsWith(String.Format("pipinglibrary_{0}_v18", LRS.LangToSymbol(lang).ToLower)) Then
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Two files form a valid pair only if their first letters differ (one of each library) and the
    ''' three characters from the first underscore match, ignoring case.
    ''' "MachineryLibrary_xx_V18.ddb" with "PipingLibrary_xx_V18.ddb" passes, since "_xx" equals
    ''' "_xx". "PipingLibrary_yy_V18.ddb" fails against the first. A blank side counts as a valid
    ''' pair.
    ''' </summary>
    Private Function CheckDDBPair(ddb1 As String, ddb2 As String) As Boolean
        If (String.IsNullOrWhiteSpace(ddb1) OrElse String.IsNullOrWhiteSpace(ddb2)) Then
            Return True
        End If
        Dim fileName1 = FileServer.GetFileName(ddb1)
        Dim fileName2 = FileServer.GetFileName(ddb2)
        If (String.IsNullOrWhiteSpace(fileName1) OrElse String.IsNullOrWhiteSpace(fileName2)) Then
            Return True
        End If

        If (String.Compare(CStr(fileName1.First()), CStr(fileName2.First()), True) = 0) Then
            Return False
        End If

        Dim startCompareIndex1 = fileName1.IndexOf("_")
        Dim startCompareIndex2 = fileName2.IndexOf("_")

        ' Guards Substring below: a name without "_", or with fewer than three characters from it,
        ' fails the pair instead of throwing.
        If startCompareIndex1 < 0 OrElse startCompareIndex2 < 0 OrElse startCompareIndex1 + 3 > fileName1.Length OrElse startCompareIndex2 + 3 > fileName2.Length Then
            Return False
        End If

        If (String.Compare(fileName1.Substring(startCompareIndex1, 3), fileName2.Substring(startCompareIndex2, 3), True) <> 0) Then
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' For each existing delivery file, a URL being downloaded first, this connects to LocalDB
    ''' master. It checks whether a database with the file's normalized name is already attached. If
    ''' its data file path differs or cannot be read, it offers to detach it. It then attaches the
    ''' file and reads its ChangeList. Declining a detach makes the result False, and the later
    ''' files then skip the attach step. Any exception also gives False. Non-blank boxes are painted
    ''' pink on failure.
    ''' </summary>
    Private Function CheckDDBContent() As Boolean
        Dim isValid As Boolean = True
        Dim dsChanges As New DataSet()
        Dim sqlCmd As New SqlCommand()
        Dim sqlAdap As New SqlDataAdapter()

        Dim versionLocalDB = DB.Executive.Access.GetLocalDbConnectionVersion()
        ' The doubled braces survive interpolation as "{0}", which String.Format fills below with
        ' each database name.
        Dim tmpConnectionString As String = $"Data Source={versionLocalDB};Initial Catalog={{0}};Integrated Security=True"

        Dim localPaths As New List(Of String)
        Try
            Dim paths As New List(Of String)
            If (Not String.IsNullOrWhiteSpace(Me.brsDeliveryPath1.Text) AndAlso FileServer.FileExists(Me.brsDeliveryPath1.Text)) Then
                paths.Add(Me.brsDeliveryPath1.Text)
            End If
            If (Not String.IsNullOrWhiteSpace(Me.brsDeliveryPath2.Text) AndAlso FileServer.FileExists(Me.brsDeliveryPath2.Text)) Then
                paths.Add(Me.brsDeliveryPath2.Text)
            End If

            For i As Integer = 0 To paths.Count - 1
                ' Later comparisons and the attach use this local copy, not the original URL.
                localPaths.Add(CStr(IIf(FileServer.IsURL(paths(i)), FileServer.DownloadForRead(paths(i)), paths(i))))
            Next
            For i As Integer = 0 To localPaths.Count - 1
                Dim attachedConString As String = String.Format(tmpConnectionString, DB.Executive.LocalDbSupport.GetNormalizedNameFromPath(localPaths(i)))

                Dim ddbName = DB.Executive.LocalDbSupport.GetNormalizedNameFromPath(localPaths(i))
                Using sqlCon = New SqlConnection($"Data Source={versionLocalDB};Initial Catalog=master;Integrated Security=True")
                    DB.Executive.LocalDbSupport.TryConnWithSqlLocalDB(sqlCon)
                    Using sqlCmd1 = New SqlCommand()
                        sqlCmd1.Connection = sqlCon
                        sqlCmd1.CommandText = "SELECT COUNT(*) FROM sys.databases WHERE name= @name"
                        sqlCmd1.Parameters.AddWithValue("@name", ddbName)
                        Dim existAtoV As Object = sqlCmd1.ExecuteScalar()
                        ' The database already exists, so its ROWS file location is read. The name
                        ' is bracket-quoted with each "]" doubled, so "a]b" becomes [a]]b].
                        If existAtoV IsNot Nothing AndAlso CInt(existAtoV) > 0 Then
                            'check attach same path
                            sqlCmd1.CommandText = $"select physical_name from [{ddbName.Replace("]", "]]")}].sys.database_files where UPPER(type_desc) = 'ROWS'"

                            Dim masterFilePathV As Object = Nothing
                            ' A failing query counts the same as a different path, so the user is
                            ' asked about detaching.
                            Try
                                masterFilePathV = sqlCmd1.ExecuteScalar()
                            Catch
                                masterFilePathV = Nothing
                            End Try

                            'if difference path or is role or it's ddb , detach
                            If masterFilePathV Is Nothing OrElse (masterFilePathV IsNot Nothing AndAlso Not masterFilePathV.ToString().Equals(localPaths(i), StringComparison.OrdinalIgnoreCase)) Then
                                ' On Yes, the database is taken offline, rolling back open work,
                                ' and detached, reusing the @name parameter still on the command.
                                ' Errors are swallowed, and the attach below is still attempted.
                                If (MessageBox.Show(String.Format(Singleton(Of LRS).Instance("strDDBDetach", "#<strDDBDetach>"), ddbName), LogMan.strApp, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes) Then
                                    Try
                                        sqlCmd1.CommandText = $"ALTER DATABASE [{ddbName.Replace("]", "]]")}] SET OFFLINE WITH ROLLBACK IMMEDIATE;exec sp_detach_db @dbname = @name"
                                        sqlCmd1.ExecuteNonQuery()
                                    Catch

                                    End Try

                                Else
                                    isValid = False
                                End If
                            End If
                        End If
                    End Using
                End Using

                If (isValid) Then
                    ' Opening this connection attaches the file under ddbName. It is closed at
                    ' once, and the database is then opened by catalog name.
                    Dim attachConString As String = String.Format($"Data Source={versionLocalDB};AttachDbFilename={{0}};Initial Catalog={{1}};Integrated Security=True", localPaths(i), ddbName)
                    Using attachCon = New SqlConnection(attachConString)
                        DB.Executive.LocalDbSupport.TryConnWithSqlLocalDB(attachCon)
                    End Using
                    dsChanges = New DataSet()
                    Using sqlCon = New SqlConnection(attachedConString)
                        DB.Executive.LocalDbSupport.TryConnWithSqlLocalDB(sqlCon)
                        sqlCmd.Connection = sqlCon
                        sqlCmd.CommandText = "SELECT * FROM ChangeList"
                        sqlAdap.SelectCommand = sqlCmd
                        Try
                            ' If the read fails, the DataSet stays empty, so Tables(0) throws and
                            ' the outer Catch marks the check as failed.
                            sqlAdap.Fill(dsChanges)
                        Catch ex As Exception
                        End Try
                        Dim dt As DataTable = dsChanges.Tables(0)

                        ' The file was attached and read, so both boxes lose any earlier pink.
                        Me.brsDeliveryPath1.txtPath.BackColor = Color.Azure
                        Me.brsDeliveryPath2.txtPath.BackColor = Color.Azure
                    End Using
                End If
            Next
        Catch ex As Exception
            isValid = False
        End Try

        If Not isValid Then
            If Not String.IsNullOrWhiteSpace(Me.brsDeliveryPath1.Text) Then
                Me.brsDeliveryPath1.txtPath.BackColor = Color.Pink
            End If
            If Not String.IsNullOrWhiteSpace(Me.brsDeliveryPath2.Text) Then
                Me.brsDeliveryPath2.txtPath.BackColor = Color.Pink
            End If
        End If

        Return isValid
    End Function

    ''' <summary>
    ''' Collects .ddb files from Folder itself and from every subfolder tree except Previews,
    ''' Previews2 and Navigation. It keeps those containing the current language symbol, then stores
    ''' each one with its version. The version comes either from the file name or from the DBconfig
    ''' table. Files without a version are left out.
    ''' </summary>
    Private Sub AddDDBFiles(ByRef DDB As Hashtable, ByVal Folder As String, Optional getVersionFromFileName As Boolean = False)
        Dim colFound As New Collection
        Dim colSubs() As String = FileServer.GetDirectories(Folder)
        Dim colPattern As New Collection
        colPattern.Add("ddb")

        For Each File As String In FileServer.GetFiles(Folder, "ddb")
            colFound.Add(File)
        Next

        For Each Sub1 As String In colSubs
            Dim LastCat As String = Core.GetLastCat(Sub1)
            If LastCat = "Previews" Or LastCat = "Previews2" Or LastCat = "Navigation" Then Continue For
            FileServer.RecurseTree(Sub1, True, True, colFound, colPattern)
        Next

        If Not colFound Is Nothing Then 'There are files to add
            colFound = FilterLangUI(colFound)

            ' VB Collection indexes start at 1.
            For colCount As Integer = 1 To colFound.Count
                Dim ddbPath = CStr(colFound(colCount))

                If getVersionFromFileName Then

                    ' Matches anywhere in the full path and needs a capital V. Paths that don't
                    ' match are skipped, so they never compete in SetDefaultDBsPaths.
                    Dim versionMatch = ddbVersionRegex.Match(ddbPath)

                    If (versionMatch.Success) Then
                        ' The first regex group holds the version number. For "V18_2.ddb" it is
                        ' "18", so the stored version is 18.
                        DDB.Add(ddbPath, CInt(versionMatch.Groups(1).Value))
                    Else
                        Continue For
                    End If
                Else

                    ' URL files are downloaded first. Version is read from the first DBconfig row
                    ' through LocalDB with a 20 second connect timeout. A failed connection, an
                    ' empty result or a bad value leaves the file out without an error.
                    Dim fullDDBPath As String = CStr(IIf(FileServer.IsURL(ddbPath), FileServer.DownloadForRead(ddbPath), ddbPath))
                    Dim dsConfig As New DataSet()

                    Dim sqlCmd As New SqlCommand()
                    Dim sqlAdap As New SqlDataAdapter()
                    Dim strConnection = String.Format($"Data Source={DB.Executive.Access.GetLocalDbConnectionVersion()};Initial Catalog={{0}};Integrated Security=True;Connect Timeout=20", DB.Executive.LocalDbSupport.GetNormalizedNameFromPath(fullDDBPath))

                    Dim sqlCon As New SqlConnection(strConnection)
                    If (DB.Executive.LocalDbSupport.TryConnWithSqlLocalDB(sqlCon, True)) Then
                        sqlCmd.Connection = sqlCon
                        sqlCmd.CommandText = "SELECT Version FROM DBconfig"
                        sqlAdap.SelectCommand = sqlCmd
                        Try
                            sqlAdap.Fill(dsConfig)
                        Catch ex As Exception
                        End Try

                        Try
                            Dim dr As DataRow = dsConfig.Tables(0).Rows(0)
                            DDB.Add(ddbPath, CInt(dr("Version")))
                        Catch ex As Exception
                        End Try
                    End If
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Returns the file's folder when the file exists, so "C:\Std\a.ddb" gives "C:\Std". A blank or
    ''' missing path gives defaultPath.
    ''' </summary>
    Private Function GetStartPathByFilename(ddbPath As String, defaultPath As String) As String
        Return If(FileServer.FileExists(ddbPath), FileServer.GetParentFolderName(ddbPath), defaultPath)
    End Function

#End Region

    ''' <summary>
    ''' Keeps only paths containing the symbol of Core.DbLanguage wrapped in underscores, so the
    ''' symbol must stand between two "_" to count.
    ''' </summary>
    Private Function FilterLangUI(ByVal NonFiltered As Collection) As Collection
        Dim Filtered As New Collection
        Dim selectLang = "_" + LRS.LangToSymbol(Core.DbLanguage) + "_"

        For Each s As String In NonFiltered
            If InStr(s, selectLang) > 0 Then Filtered.Add(s)
        Next

        Return Filtered
    End Function

    ''' <summary>
    ''' Only group 1 is read by this code.
    ''' </summary>
    Private ReadOnly ddbVersionRegex As Regex = New Regex("V(\d+)_(\d+).ddb")

End Class
End Namespace
