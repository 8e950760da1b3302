' Holds the admin tool's settings in shared fields and saves them through a typed DataSet written
' as XML to "adminSet.user" in the temp directory. Read loads that file, copies the Setting rows
' into the fields and the SelProp ids into PropList, then checks the standard folders. If any step
' throws, Read rebuilds default rows instead. Write copies the fields back into the existing
' Setting rows, so it needs Read to have run first.
Imports System.IO
Imports SMAP6.Base

Namespace SMAP6.DBAdmin
Public Class INI
	''' <summary>
	''' Shared backing store for every saved row; Paths hands out its Path table, so callers' edits
	''' to it are saved by Write.
	''' </summary>
	Private Shared ds As New dsINI

#Region "PropList"
	Public Shared PropList As New Base.PropertyIDList
#End Region

#Region "Paths"
	Public Shared ReadOnly Property Paths As dsINI.PathDataTable
		Get
			Return ds.Path
		End Get
	End Property
#End Region

#Region "CMB Values"
	Public Shared sCMBStd As String = "*.*"
	Public Shared sCMBUser As String = "*.*"

	Public Shared selectedStatus As Integer = 0
#End Region

	Public Shared sAppPath As String
	Public Shared sWritePath As String

#Region "Variables"
	Public Shared sAdd1PathS As String = ""
	Public Shared sAdd1PathU As String = ""
	Public Shared sLogPath As String = ""
	Public Shared bLog As Boolean = False
	Public Shared bShowFullPath As Boolean = False
	Public Shared StdSelected As Boolean = True
	Public Shared StdMode As STD.STDPState = STD.STDPState.MerksAndStd
	Public Shared UserMode As STD.STDPState = STD.STDPState.stdProps
#End Region

	Public Shared Sub Read()

		sAppPath = Base.FileServer.GetParentFolderName(Application.ExecutablePath)
		sWritePath = Base.Settings.SMAPFolder

		Try
			ReadImp()
			CHeckPAths()
		Catch ex As Exception
			' Clearing first removes rows left by a partial read, so the default rows below do not
			' collide with them.
			ds.Clear()
			ds.Setting.AddSettingRow("sLogPath", "")
			ds.Setting.AddSettingRow("sAdd1PathU", "")
			ds.Setting.AddSettingRow("sAdd1PathS", "")
			ds.Setting.AddSettingRow("sCMBUser", "*.*")
			ds.Setting.AddSettingRow("sCMBStd", "*.*")

			ds.Setting.AddSettingRow("bShowFullPath", CStr(False))
			ds.Setting.AddSettingRow("bLog", CStr(False))
			ds.Setting.AddSettingRow("StdSelected", CStr(True))

			' Modes are stored as enum integers in text form, the same form that Write produces
			' and ReadImp parses.
			ds.Setting.AddSettingRow("StdMode", CStr(0))
			ds.Setting.AddSettingRow("UserMode", CStr(1))

			For Each s As String In Base.Settings.StandardFoldersAll
				ds.Path.AddPathRow(True, s, utilities.Importing.ImportMode.Standard)
			Next

			ds.Path.AddPathRow(False, Base.Settings.WorkingFolder, utilities.Importing.ImportMode.User)
			' Only PFA mode gets the review, invalid, archive and import folders; the import
			' folder uses Default mode instead of User.
			If frmAdmin.Mode = frmAdmin.SMAP_MODE.PFA Then
				For Each s As String In Base.Settings.ReviewFolders
					ds.Path.AddPathRow(False, s, utilities.Importing.ImportMode.User)
				Next
				ds.Path.AddPathRow(False, Base.Settings.InvalidFolder, utilities.Importing.ImportMode.User)
				ds.Path.AddPathRow(False, Base.Settings.ArchiveFolder, utilities.Importing.ImportMode.User)
				ds.Path.AddPathRow(False, Base.Settings.ImportFolder, utilities.Importing.ImportMode.Default)
			End If

		End Try
	End Sub

	Public Shared Sub Write()
		' SelProp is rebuilt from PropList on each call, so ids removed from PropList are not
		' saved.
		ds.SelProp.Clear()
		If PropList IsNot Nothing Then
			For Each lng As Integer In PropList
				ds.SelProp.AddSelPropRow(lng)
			Next
		End If


		' FindByName returns Nothing for a missing name, so each of these rows must already exist,
		' from the file or the defaults.
		ds.Setting.FindByName("sLogPath").sValue = sLogPath
		ds.Setting.FindByName("sAdd1PathU").sValue = sAdd1PathU
		ds.Setting.FindByName("sAdd1PathS").sValue = sAdd1PathS
		ds.Setting.FindByName("sCMBUser").sValue = sCMBUser
		ds.Setting.FindByName("sCMBStd").sValue = sCMBStd

		ds.Setting.FindByName("bShowFullPath").sValue = CStr(bShowFullPath)
		ds.Setting.FindByName("bLog").sValue = CStr(bLog)
		ds.Setting.FindByName("StdSelected").sValue = CStr(StdSelected)

		ds.Setting.FindByName("StdMode").sValue = CStr(CInt(StdMode))
		ds.Setting.FindByName("UserMode").sValue = CStr(CInt(UserMode))

		' Save errors are swallowed, so the settings simply stay unsaved.
		Try
			ds.WriteXml(FileServer.BuildPath(FileServer.GetTempDirectory, "adminSet.user"))
		Catch ex As Exception
		End Try

	End Sub

	Private Shared Sub ReadImp()
		ds.ReadXml(FileServer.BuildPath(FileServer.GetTempDirectory, "adminSet.user"))

		' Ids are appended to PropList, not replacing what it already holds.
		For Each p As dsINI.SelPropRow In ds.SelProp
			PropList.Add(p.id)
		Next

		sLogPath = ds.Setting.FindByName("sLogPath").sValue
		sAdd1PathU = ds.Setting.FindByName("sAdd1PathU").sValue
		sAdd1PathS = ds.Setting.FindByName("sAdd1PathS").sValue
		sCMBStd = ds.Setting.FindByName("sCMBStd").sValue
		sCMBUser = ds.Setting.FindByName("sCMBUser").sValue

		' CBool reads the "True"/"False" text written by CStr. Bad text, or a missing row, throws
		' here and sends Read to the defaults.
		bShowFullPath = CBool(ds.Setting.FindByName("bShowFullPath").sValue)
		bLog = CBool(ds.Setting.FindByName("bLog").sValue)
		StdSelected = CBool(ds.Setting.FindByName("StdSelected").sValue)
		StdMode = CType(CInt(ds.Setting.FindByName("StdMode").sValue), STD.STDPState)
		UserMode = CType(CInt(ds.Setting.FindByName("UserMode").sValue), STD.STDPState)

	End Sub

	Private Shared Sub CHeckPAths()
		' Accepting changes first means Delete only marks the rows during the loop instead of
		' removing them. The later AcceptChanges then drops the marked rows.
		ds.Path.AcceptChanges()
		Dim n As Integer
		Try
			For Each r As dsINI.PathRow In ds.Path
				If r.Type = utilities.Importing.ImportMode.Standard Then
					n += 1
					If Core.IsStdFolder(r.Path) = False Then
						r.Delete()
						n -= 1
					End If
				End If
			Next
		Catch ex As Exception
		End Try
		ds.AcceptChanges()
		For Each s As String In Settings.StandardFoldersAll
			Try
				' The key array is (path, type). Any standard folder missing from the table is
				' added back, and errors are skipped folder by folder.
				If ds.Path.Rows.Contains(New Object() {s, utilities.Importing.ImportMode.Standard}) = False Then
					ds.Path.AddPathRow(True, s, utilities.Importing.ImportMode.Standard)
				End If
			Catch ex As Exception
			End Try
		Next
		ds.AcceptChanges()
	End Sub

End Class
End Namespace
