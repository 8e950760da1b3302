' Tab control that shows a database document's category previews, one tab per file, plus a
' separate picture control for the document's own preview image. Setting Document always refreshes
' that picture, but reloads the category and rebuilds the tabs only when the category ID changes.
' The rebuild first uses DXF drawings in Previews2 named by the category's DXF code. Without any,
' it uses GUID-named images in Previews, trying the database language and then the default
' language. As a last resort it uses images named after the category's branch. Both folder paths
' are computed once, on first use of the class.
Option Compare Text

Imports SMAP6.Utilities
Imports SMAP6.Document
Imports System.Windows.Forms
Imports SMAP6.Base
Imports AlleVia.Common
Imports AlleVia.Common.Streams

Namespace SMAP6.DBAdmin
Public Class PreviewTab
    Inherits AlleVia.SMAP.Controls.Visibility.TabControl

    Protected doc As DBDocument
    Protected cat As New Category
    Protected catID As Integer
    Private _hasDXF As Boolean = False
    ''' <summary>
    ''' Names of GUID images begin with a language symbol of this length followed by a GUID of
    ''' GUID_LEN characters. Together they form the prefix that is cut from tab titles.
    ''' </summary>
    Protected Friend Shared LANG_SYMBOL_LEN As Integer = 2
    Protected Friend Shared GUID_LEN As Integer = 32
    Protected Friend Shared LANG_SYMBOL_PATTERN As String = "*"
    Protected Friend Shared PIC_SEP As String = "_"
    ''' <summary>
    ''' Find/replace pairs passed to Core.ReplaceAll for the branch name in the fallback file-name
    ''' prefix.
    ''' </summary>
    Protected Friend Shared PIC_REPL_FINDS(,) As String = {{"#I", "/"}, {"#o", "°"}}

    ''' <summary>Cesta ke vsem nahledum</summary>
    ''' <remarks></remarks>
    Protected Shared viewPath As String = GetViewPath("Previews")

    Protected Shared viewPath2 As String = GetViewPath("Previews2")

    ''' <summary>
    ''' Builds the folder under Settings.StandardFolder and registers it with FileServer as a
    ''' special caching directory before returning it.
    ''' </summary>
    Protected Shared Function GetViewPath(subfolder As String) As String
        Dim sView As String = FileServer.BuildPath(Settings.StandardFolder, subfolder)

        FileServer.AddSpecialCachingDir(sView)

        Return sView
    End Function

    ''' <summary>
    ''' Does nothing while no standard folder is set. Otherwise it disposes every old tab, leaves
    ''' the control empty when catID is not positive, and fills iNameLength with the file-name
    ''' prefix length so tab titles show only the rest of the name.
    ''' </summary>
    Protected Sub RebindCat()
        If Settings.StandardFolder Is Nothing Then
            Exit Sub
        End If

        Dim defTab As Integer = Me.SelectedIndex
        Dim hidePages As Boolean = AllowPageSelection
        ' Page selection stays off during the rebuild. Finally restores it, including after the
        ' early exit for catID <= 0 and after exceptions.
        AllowPageSelection = False

        Try
            ' Pages are copied to an array first, so they can still be disposed after the
            ' collection is cleared.
            Dim oldPages = TabPages.Cast(Of TabPage)().ToArray()
            TabPages.Clear()
            For Each oldPage As TabPage In oldPages
                oldPage.Dispose()
            Next
            If catID <= 0 Then Exit Sub

            Dim aiv_path As New ArrayList
            Dim iNameLength As Integer
            If Not Core.IsDBEmpty(cat.DXFcode) Then
                iNameLength = cat.DXFcode.Length + PIC_SEP.Length
                aiv_path = New ArrayList(FileServer.GetFiles(viewPath2, cat.DXFcode & PIC_SEP & "*"))
            End If

            ' Decides both the viewer type and whether later name searches run. It is true only
            ' when at least one DXF file matched.
            _hasDXF = aiv_path.Count > 0

            If Not _hasDXF Then
                If cat.GUIDVer.GUID <> "" Then
                    iNameLength = LANG_SYMBOL_LEN + GUID_LEN
                    Dim imgs() As String = FileServer.GetFiles(viewPath, LANG_SYMBOL_PATTERN & cat.GUIDVer.GUID & "*")
                    ' The database language comes first. The loop stops after the first language
                    ' that matched any file. The ordinal StartsWith test drops wildcard matches
                    ' whose prefix belongs to another language, and it is case-sensitive despite
                    ' Option Compare Text.
                    For Each lang As String In {LRS.LangToSymbol(Core.DbLanguage), LRS.LangToSymbol(Settings.DefaultLanguage)}
                        For Each p As String In imgs
                            If FileServer.GetFileNameWithoutExtension(p).StartsWith(lang & cat.GUIDVer.GUID, StringComparison.Ordinal) Then
                                aiv_path.Add(p)
                            End If
                        Next
                        If aiv_path.Count > 0 Then
                            Exit For
                        End If
                    Next
                End If

                If aiv_path.Count = 0 Then

                    ' Worked example: for a language symbol "xx" and a GetLastCat result of
                    ' "Valves", the prefix is "xx_Valves_" and iNameLength is 10.
                    Dim iconfile As String = LRS.LangToSymbol(Core.DbLanguage) & PIC_SEP & Core.ReplaceAll(Core.GetLastCat(cat.Branch), PIC_REPL_FINDS) & PIC_SEP
                    iNameLength = iconfile.Length
                    aiv_path = New ArrayList(FileServer.GetFiles(viewPath, iconfile & "*"))
                End If
            End If

            ' Sorts the paths so the tabs appear in file-name order.
            aiv_path.Sort()

            For i As Integer = 0 To aiv_path.Count - 1
                Dim fp As String = CType(aiv_path(i), String)
                Dim s As String = FileServer.GetFileNameWithoutExtension(fp)

                ' The title is the localized view text plus the file name after the prefix. For
                ' DXF code "AB", iNameLength is 3, so a file named AB_front gets the suffix
                ' "front".
                Dim tp As New TabPage(Singleton(Of LRS).Instance("strView", "#<strView>") & " " & s.Substring(iNameLength))
                Dim view As Windows.Forms.Control
                Dim I_view As Base.Cad.I_DocPreview
                If _hasDXF Then
                    I_view = New Base.Cad.wwDXF()
                    I_view.Filepath = fp
                Else
                    Dim m_ctrScrollPict As New Base.Cad.ctrScrollPict() With {.Filepath = fp}
                    m_ctrScrollPict.Fit(True)
                    I_view = m_ctrScrollPict
                End If

                view = DirectCast(I_view, Windows.Forms.Control)
                view.Dock = DockStyle.Fill

                tp.Controls.Add(view)
                tp.Dock = DockStyle.Fill
                tp.BorderStyle = BorderStyle.None
                ' Only image tabs get the pale yellow background; DXF tabs keep the default.
                If Not _hasDXF Then tp.BackColor = Color.FromArgb(255, 255, 238)

                TabPages.Add(tp)
            Next
        Catch ex As Exception
            Trace.TraceError(ex.ToString())
        Finally
            AllowPageSelection = hidePages
            Me.SelectedIndex = 0
        End Try
    End Sub

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Browsable(False)>
    Public Property Document() As DBDocument
        Get
            Return doc
        End Get
        Set(ByVal Value As DBDocument)
            doc = Value
            ' The document's own preview: the first "<lang><document GUID>*" image in viewPath.
            _preview.Fit(True)
            ' A null document or an empty GUID clears the picture. Otherwise the first matching
            ' file is shown, or nothing when no file matches.
            _preview.Filepath = If(doc Is Nothing OrElse Core.IsDBEmpty(doc.GUID), Nothing, FileServer.GetFiles(viewPath, LANG_SYMBOL_PATTERN & doc.GUID & "*").FirstOrDefault())

            Dim prevID As Integer = 0

            ' A document without a positive category maps to 0, which makes RebindCat leave no
            ' tabs.
            If Value IsNot Nothing AndAlso doc.ID_Cat > 0 Then
                prevID = doc.ID_Cat
            End If

            ' When the category is unchanged, the tabs built by the last RebindCat are kept as
            ' they are.
            If prevID = catID Then Exit Property
            catID = prevID
            If prevID > 0 Then
                cat.DB_Load_Cat(prevID)
            End If

            RebindCat()

        End Set
    End Property


    Private ReadOnly _preview As New Base.Cad.ctrScrollPict()

    ''' <summary>Shows the preview image of the current Document (empty when it has none).</summary>
    Public ReadOnly Property PreviewControl As Control
        Get
            Return _preview
        End Get
    End Property

    ''' <summary>
    ''' Reflects the most recent RebindCat: true when its tabs are DXF views.
    ''' </summary>
    Public ReadOnly Property HasDXF() As Boolean
        Get
            Return _hasDXF
        End Get
    End Property

End Class
End Namespace
