' Runs database imports and updates from command-line arguments, dispatching on the first
' argument. /as and /asl import the listed files and folders. The /ua family re-imports standard,
' generated and user documents already in the database. /t, /d, /o and /l configure an Updater
' run. Any other first argument is read as a text file of import commands. All helpers share the
' Import object that resolveArgs creates first, so they must only run from it. Problems are
' reported in message boxes rather than thrown.
Option Compare Text

Imports SMAP6.Utilities.Importing
Imports SMAP6.Base
Imports AlleVia.Common

Namespace SMAP6.DBAdmin
Public Class Silent
    Private Shared imp As Import


    ''' <summary>
    ''' ar must hold at least one element. An empty array throws inside Try and ends in the
    ''' catch-all message box. Option Compare Text makes every switch comparison in this file
    ''' case-insensitive.
    ''' </summary>
    Friend Shared Sub resolveArgs(ByVal ar As String())
        Try
            imp = New Import(INI.sLogPath, True)
            Dim cwd As New CountableWrapStringDict(New Dictionary(Of String, String))

            Dim m As ImportMode
            Dim links As Boolean

            ' resolveML fills links and m only when ar(0) is an import switch. Every other first
            ' argument is handled by the Select and ends the method.
            If Not resolveML(ar(0), links, m) Then

                Select Case ar(0)

                    Case "/ua", "/ual", "/us", "/usl"
                        'Vetev UPDATE vyuziva UpdateNew(), UpdateAll(), AddAndUpdateAll() z Updater
                        '[/ua] Vychozi akce: UpdateNew + UpdateAll
                        '[/us] UpdateNew
                        '[/ual] Vychozi akce: UpdateNew + UpdateAll  + Linky
                        '[/usl] UpdateAll + Linky

                        Update(ar(0))
                        Exit Sub

                    ' Reached only when ar(0) is one of these switches. The scan below starts at
                    ' index 0, so that first switch is parsed as an option too.
                    Case "/t", "/d", "/o", "/l"
                        'Vetev UPDATE vyuziva AddAndUpdateNewPartsUsers() z Updater
                        'SILENT UPDATE:

                        ' /t <typ> - povinný, jedna hodnota ze třech: UpdateNew,Update,AddAndUpdateAll
                        ' /d <cesta(y)>" - povinný, jedna nebo více cest oddělených ","
                        ' /o <číslo> - volitelný, číslo db z (1..9)
                        ' /l linky (vždy se knapíše na konec)

                        Dim sTyp As String = Nothing
                        Dim sPaths As New List(Of String)
                        Dim iOwner As String = Nothing
                        Dim bReg As String = Nothing
                        Dim sAct As String = ""

                        Try
                            ' Each token consumes the next argument as its value, and the i += 1
                            ' below skips over that value. For example, /t UpdateNew /d a,b reads
                            ' indexes 0 and 2. An option at the end with no value throws, and the
                            ' Catch reports it as a parse failure naming that option.
                            For i As Integer = 0 To ar.Length - 1
                                sAct = ar(i).Trim
                                If sAct.Equals("/t") Then
                                    sTyp = ar(i + 1)
                                ElseIf sAct.Equals("/d") Then
                                    ' Every comma-separated path must exist as a file. The first
                                    ' missing one aborts the whole command after a message.
                                    For Each sPath As String In ar(i + 1).Split(","c)
                                        If Not FileServer.FileExists(sPath) Then
                                            MsgBox(String.Format(Singleton(Of LRS).Instance("strUpdaterInvalidPath", "#<strUpdaterInvalidPath>"), sAct, sPath), vbCritical, LogMan.strApp)
                                            Exit Sub
                                        End If
                                        sPaths.Add(sPath)
                                    Next
                                ElseIf sAct.Equals("/o") Then
                                    iOwner = ar(i + 1)
                                ElseIf sAct.Equals("/l") Then
                                    bReg = ar(i + 1)
                                End If
                                i += 1
                            Next
                        Catch ex As Exception
                            If sAct Is Nothing Then sAct = ""
                            MsgBox(String.Format(Singleton(Of LRS).Instance("strUpdaterParsingFailed", "#<strUpdaterParsingFailed>"), sAct, ex.Message), MsgBoxStyle.Critical, LogMan.strApp)
                            Exit Sub
                        End Try

                        If sTyp Is Nothing Then
                            MsgBox(Singleton(Of LRS).Instance("strUpdaterMissingFParam", "#<strUpdaterMissingFParam>"), MsgBoxStyle.Critical, LogMan.strApp)
                            Exit Sub
                        End If

                        If sPaths.Count = 0 Then
                            MsgBox(Singleton(Of LRS).Instance("strUpdaterMissingDParam", "#<strUpdaterMissingDParam>"), MsgBoxStyle.Critical, LogMan.strApp)
                            Exit Sub
                        End If


                        Dim updater As New SMAP6.SmartInstaller.Updater(sPaths, iOwner, bReg)

                        ' The type is matched ignoring case. An unknown type does nothing and
                        ' shows no message. /o and /l reach the Updater as raw strings, or as
                        ' Nothing when absent.
                        If sTyp.Equals("UpdateNew", StringComparison.OrdinalIgnoreCase) Then
                            'UpdateNew()
                            If Not updater.UpdateNew Then
                                MsgBox(Singleton(Of LRS).Instance("strUpdateUpdateNewFailed", "#<strUpdateUpdateNewFailed>"), MsgBoxStyle.Critical, LogMan.strApp)
                            End If
                        ElseIf sTyp.Equals("UpdateAll", StringComparison.OrdinalIgnoreCase) Then
                            'UpdateAll()
                            If Not updater.UpdateAll Then
                                MsgBox(Singleton(Of LRS).Instance("strUpdateAllFailed", "#<strUpdateAllFailed>"), MsgBoxStyle.Critical, LogMan.strApp)
                            End If
                        ElseIf sTyp.Equals("AddAndUpdateAll", StringComparison.OrdinalIgnoreCase) Then
                            'AddAndUpdateAll()
                            If Not updater.AddAndUpdateAll Then
                                MsgBox(Singleton(Of LRS).Instance("strUpdateAddAndUpdateAllFailed", "#<strUpdateAddAndUpdateAllFailed>"), MsgBoxStyle.Critical, LogMan.strApp)
                            End If
                        End If

                    Case Else
                        ' Any other first argument is treated as the path of a command file.
                        con_processTXTfile(ar(0))
                End Select

                Exit Sub
            End If

            ' Every remaining argument has quotes and trailing slashes stripped. An existing file
            ' is added once as both key and value. A directory is expanded by imp.LoadFiles into
            ' the same dictionary using mode m. Anything else is ignored.
            For i As Integer = 1 To ar.Length - 1

                ar(i) = ar(i).Trim(""""c)
                ar(i) = FileServer.TrimSlashRight(ar(i))

                If FileServer.FileExists(ar(i)) AndAlso Not cwd.Dictionary.ContainsKey(ar(i)) Then
                    cwd.Dictionary.Add(ar(i), ar(i))
                End If
                If FileServer.DirectoryExists(ar(i)) Then
                    imp.LoadFiles(cwd.Dictionary, ar(i), True, "*", m)
                End If
            Next
            ' Insert goes through Import_STD with the registering caption; the other two modes
            ' both use Import_EXIST.
            Select Case m
                Case ImportMode.Insert
                    imp.Import_STD(cwd, True, links, Singleton(Of LRS).Instance("strRegistering", "#<strRegistering>"), False, 1)
                Case ImportMode.NewerVersionOnly
                    imp.Import_EXIST(cwd, Singleton(Of LRS).Instance("strImpFile", "#<strImpFile>"), links)
                Case ImportMode.Overwrite
                    imp.Import_EXIST(cwd, Singleton(Of LRS).Instance("strImpFile", "#<strImpFile>"), links)
            End Select
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical, LogMan.strApp)
        End Try
    End Sub

    ''' <summary>
    ''' If the file cannot be opened, the method ends without a message. Lines end at CRLF, and
    ''' because CRLF is swapped for "*" before splitting, an asterisk inside a line also ends it.
    ''' </summary>
    Private Shared Sub con_processTXTfile(sPath As String)
        Dim sr As IO.TextReader
        Try
            sr = New IO.StreamReader(FileServer.DownloadForRead(sPath))
        Catch
            Exit Sub
        End Try

        Dim cwds As New Dictionary(Of String, String)

        Dim l() As String = sr.ReadToEnd.Replace(vbCrLf, "*").Split("*"c)
        sr.Close()
        Dim com() As String

        Dim m As ImportMode
        Dim links As Boolean

        For n As Integer = 0 To l.Length - 1

            ' Lines starting with # after trimming are skipped. Otherwise the first word, given a
            ' leading slash, is the switch and the rest is the path. For example, asl
            ' "libs\parts\" gives /asl with links on and the path libs\parts.
            If Not l(n).Trim.StartsWith("#") Then
                com = l(n).Split(New Char() {" "c}, 2)
                ' Reset for every line, because resolveML can only set links to True.
                links = False
                If resolveML("/" & com(0), links, m) Then
                    If com.Length > 1 Then
                        com(1) = com(1).Trim(""""c)
                        com(1) = FileServer.TrimSlashRight(com(1))

                        ' In RT mode, only lines that resolve to Insert are run.
                        If frmAdmin.Mode = frmAdmin.SMAP_MODE.RT And m <> ImportMode.Insert Then
                            Continue For
                        End If

                        Select Case m
                            Case ImportMode.Overwrite
                                Userproc(imp, com(1), links)
                            Case ImportMode.Insert
                                imp.Import_STD(New CountableWrapStringDict(Files(imp, com(1), ImportMode.Insert)), True, links, Singleton(Of LRS).Instance("strRegistering", "#<strRegistering>"), False, 1)

                            Case ImportMode.NewerVersionOnly
                                imp.Import_EXIST(New CountableWrapStringDict(Files(imp, com(1), ImportMode.NewerVersionOnly)), Singleton(Of LRS).Instance("strImpFile", "#<strImpFile>"), links)
                        End Select
                    End If
                End If
            End If
        Next


    End Sub

    ''' <summary>
    ''' Returns True and fills the ByRef values only for /as and /asl. Their third character is s,
    ''' so mode becomes Insert. The four-character /asl also turns links on. Any other line returns
    ''' False and leaves both values untouched.
    ''' </summary>
    Private Shared Function resolveML(ByVal line As String, ByRef withlinks As Boolean, ByRef mode As ImportMode) As Boolean

        Select Case line
            Case "/as", "/asl"
                If line.Length = 4 Then withlinks = True
                Select Case LCase(line.Chars(2))
                    Case "s"
                        mode = ImportMode.Insert
                    Case "u"
                        If frmAdmin.Mode = frmAdmin.SMAP_MODE.RT Then Return False
                        mode = ImportMode.Overwrite
                    Case "e"
                        mode = ImportMode.NewerVersionOnly
                        If frmAdmin.Mode = frmAdmin.SMAP_MODE.PFA Then withlinks = True
                        If frmAdmin.Mode = frmAdmin.SMAP_MODE.PF Then mode = ImportMode.Overwrite
                End Select

                Return True

            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' A directory is loaded in Overwrite mode and imported as a batch. A file path is passed to
    ''' Import_EXIST directly. A path that is neither does nothing.
    ''' </summary>
    Private Shared Sub Userproc(imp As Import, path As String, links As Boolean)
        If FileServer.DirectoryExists(path) Then
            imp.Import_EXIST(New CountableWrapStringDict(imp.LoadFiles(path, True, "*", ImportMode.Overwrite)), Singleton(Of LRS).Instance("strImpFile", "#<strImpFile>"), links)
        End If

        If FileServer.FileExists(path) Then
            imp.Import_EXIST(path, Singleton(Of LRS).Instance("strImpFile", "#<strImpFile>"), links)
        End If

    End Sub

    ''' <summary>
    ''' Collects the files for a path: a directory is expanded with the given mode, and a single
    ''' file becomes its own key and value.
    ''' </summary>
    Private Shared Function Files(imp As Import, path As String, imm As ImportMode) As Dictionary(Of String, String)
        Dim dict As New Dictionary(Of String, String)
        If FileServer.DirectoryExists(path) Then
            imp.LoadFiles(dict, path, True, "*", imm)
        End If

        If FileServer.FileExists(path) Then
            dict.Add(path, path)
        End If
        Return dict
    End Function

    ''' <summary>
    ''' The third character selects the action and a four-character switch turns links on. For
    ''' example, /ual re-imports generated and then standard documents, then user documents unless
    ''' the mode is RT. /us stops after the two standard passes.
    ''' </summary>
    Private Shared Sub Update(L As String)
        Dim links As Boolean = L.Length = 4
        Select Case L(2)
            Case "a" '/ua, /ual
                UpdateStd(True, links)
                UpdateStd(False, links)
                If frmAdmin.Mode <> frmAdmin.SMAP_MODE.RT Then
                    UpdateUser(links)
                End If
            Case "s" '/us, usl
                UpdateStd(True, links)
                UpdateStd(False, links)
            Case "u"
                If frmAdmin.Mode <> frmAdmin.SMAP_MODE.RT Then
                    UpdateUser(links)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Fetches documents with GENERATED or STANDARD status and skips the import when there are
    ''' none. The fifth Import_STD argument is True only for the standard pass.
    ''' </summary>
    Private Shared Sub UpdateStd(generated As Boolean, links As Boolean)
        Dim d As ICountable = DB.DBDoc.u_GetStdDocs(IIf(generated, STATUS.GENERATED, STATUS.STANDARD))

        If d.Count > 0 Then
            imp.Import_STD(d, True, links, Singleton(Of LRS).Instance("lp.Sup.strUpdate", "#<lp.Sup.strUpdate>"), Not generated, 1)
        End If
    End Sub

    ''' <summary>
    ''' User documents are re-imported through Import_EXIST only when there is at least one.
    ''' </summary>
    Private Shared Sub UpdateUser(links As Boolean)
        Dim d As ICountable = DB.DBDoc.u_GetUserDocs()

        If d.Count > 0 Then
            imp.Import_EXIST(d, Singleton(Of LRS).Instance("lp.Sup.strUpdate", "#<lp.Sup.strUpdate>"), links)
        End If
    End Sub


End Class

End Namespace
