' Hosts a category tree and a document grid with previews, context menus and a text search, and
' keeps them in step. Selecting an end category rebuilds the property columns of repSTDDocReport
' from the display mode in INI.StdMode, then fills StdDocs with a category-ID filter, so flexSTD
' (bound through repSTDDocReport to StdDocs) lists that category's documents. Grid selection then
' drives the preview controls, the enabled menu items and the DocumentSelected event. Menu
' commands generate, update, open, delete, reprioritise and edit documents or whole category
' subtrees, then refresh the grid and counts. Bind must run first: it creates the reports and sets
' LoadOK, which guards the handlers that touch them, while the search keeps its hits in FindDocs
' and walks them one category group at a time.
Imports C1.Win.C1FlexGrid
Imports SMAP6.Base
Imports SMAP6.Base.Cad
Imports SMAP6.Base.DB
Imports SMAP6.Controls
Imports SMAP6.Document
Imports SMAP6.Utilities

Namespace SMAP6.DBAdmin

    Public Class STD

        ''' <summary>
        ''' Set by InitForm once the category tree is bound. Until then, the handlers that check it
        ''' do nothing, and ShowFullPath and RebindProps only record or skip, because the reports
        ''' they would touch do not exist yet.
        ''' </summary>
        Private LoadOK As Boolean

        Public Sub New()
            MyBase.New()

            'This call is required by the Windows Form Designer.
            InitializeComponent()

            'Add any initialization after the InitializeComponent() call
        End Sub

        ''' <summary>
        ''' Carries the document count of the selected category as text; raised on tree selection,
        ''' on becoming visible and after deletions.
        ''' </summary>
        Friend Event CountTextChanged(ByVal str As String)
        ''' <summary>
        ''' Carries the seconds a category load took, formatted with three decimals by loadcat.
        ''' </summary>
        Friend Event TimeTextChanged(ByVal str As String)
        Friend Event EndCatSelected(ByVal c As CatNode)
        Friend Event DocumentSelected(ByVal d As DBDocument)
        Friend Event AllCountChanged()
        Friend Event NumCatChanged()
        ''' <summary>
        ''' The Extend menu command only raises this event and refreshes the menu; no extending is
        ''' done here.
        ''' </summary>
        Friend Event ExtendDocsEve()
        Friend Event ToolbarCategory()
        ''' <summary>
        ''' ToolbarCategory and ToolbarDocument are raised after the tree and grid menus recompute
        ''' their enabled items, letting listeners mirror those states.
        ''' </summary>
        Friend Event ToolbarDocument()

        ''' <summary>
        ''' Both reports are rebuilt by each InitForm. repcatReport feeds the tree from cats;
        ''' repSTDDocReport feeds the grid from StdDocs and owns the column filters, DAfilter for
        ''' document attributes and Pfilter for property IDs.
        ''' </summary>
        Friend WithEvents repcatReport As TableReportCat
        Friend WithEvents repSTDDocReport As TableReport

        ''' <summary>
        ''' Documents shown in the grid; its Filter is rebuilt per category by loadcat, and grid
        ''' rows refer to its documents through the id_doc column.
        ''' </summary>
        Friend StdDocs As MultiDocArray

        ''' <summary>
        ''' Created on the first InitForm and kept afterwards; later calls only clear and reload it.
        ''' </summary>
        Friend cats As CatDict

        ''' <summary>
        ''' Two attribute column sets for the grid: DocAttFP is used when ShowFullPath is on,
        ''' DocAttPN otherwise.
        ''' </summary>
        Private DocAttPN() As DOCATTRIB
        Private DocAttFP() As DOCATTRIB

        Private m_ShowPath As Boolean

        ''' <summary>
        ''' End category whose documents are loaded. Priority changes, deletions and custom-property
        ''' reloads dereference it, so they assume an end category has been selected.
        ''' </summary>
        Friend SelectedIDCat As CatNode

        ''' <summary>
        ''' Document ID last reported through DocumentSelected; reset to 0 while a new one is being
        ''' chosen.
        ''' </summary>
        Private flexDocSelected As Integer

        ''' <summary>
        ''' Set after the first paint has sized the display-style label, so the measuring runs once.
        ''' </summary>
        Private bSizeLoaded As Boolean
        ''' <summary>
        ''' True when the last mouse-down was a left click in the fixed header rows, letting the
        ''' double-click handler ignore header double-clicks.
        ''' </summary>
        Private _DbclcHeader As Boolean

        ''' <summary>
        ''' Search hits: each document maps to a combined category/version code, the category ID
        ''' times 10^10 plus the version, decoded in FindNext.
        ''' </summary>
        Friend FindDocs As Dictionary(Of DBDocument, Long)
        ''' <summary>
        ''' Distinct codes from FindDocs, one per category group, in the order Distinct yields them.
        ''' </summary>
        Private FindCats As Long()
        ''' <summary>
        ''' 1-based position of the current group in FindCats; 0 right after FindFirst, so the first
        ''' FindNext moves to group 1.
        ''' </summary>
        Private FindIndex As Integer
        ''' <summary>
        ''' Document IDs of the current group not selected yet; an empty list makes FindNext advance
        ''' to the next group.
        ''' </summary>
        Private FindCatDocs As List(Of Integer)
        Private FindCatID, FindCatVer As Integer

#Region "Common Methods"

        ''' <summary>
        ''' Rebuilds the whole view in a fixed order: old reports and documents are disposed before
        ''' new ones are made, column filters are set before the reports are bound, the category
        ''' dictionary is loaded before the tree is bound, and LoadOK is raised before SetUpCatInfo
        ''' and resolveState run.
        ''' </summary>
        Private Sub InitForm()
            ' Any error from clearing the grid is ignored so a rebuild always continues.
            Try
                flexSTD.Clear(ClearFlags.All)
            Catch ex As Exception
            End Try

            If Not repcatReport Is Nothing Then
                repcatReport.Dispose()
                repcatReport = Nothing
            End If

            If Not repSTDDocReport Is Nothing Then
                repSTDDocReport.Dispose()
                repSTDDocReport = Nothing
            End If

            If Not StdDocs Is Nothing Then
                StdDocs.Dispose()
                StdDocs = Nothing
            End If

            ' The dictionary is created only on the first call, with LoadDocCounts on; later calls
            ' reuse it and just clear it before DB_Load.
            If cats Is Nothing Then
                cats = New CatDict
                cats.LoadDocCounts = True
                cats.HRT = "InitForm"
            End If
            cats.Clear()
            repcatReport = New TableReportCat
            repSTDDocReport = New TableReport
            repSTDDocReport.DisplayUnits = False
            StdDocs = New MultiDocArray(True)
            ' The attribute columns follow ShowFullPath, the same choice its setter makes after
            ' loading.
            repSTDDocReport.DAfilter.Clear()
            If ShowFullPath Then
                repSTDDocReport.DAfilter.AddFrom(DocAttFP)
            Else
                repSTDDocReport.DAfilter.AddFrom(DocAttPN)
            End If
            cats.DB_Load()
            repcatReport.DataSource = cats

            tvwCat.DataSource = repcatReport

            ' Set before the grid binding, SetUpCatInfo and resolveState; resolveState, for one,
            ' does nothing unless it is set.
            LoadOK = True

            repSTDDocReport.DataSource = StdDocs
            flexSTD.DataSource = repSTDDocReport

            SetUpCatInfo()

            ' resolveState syncs the display-style combo with INI.StdMode and, if an end category
            ' is already selected, rebuilds the property columns and rebinds the grid.
            resolveState()

        End Sub

        ''' <summary>
        ''' Makes sure some node is selected and shows its counts. With an empty tree, Nodes(0)
        ''' throws and the labels and caption are reset instead.
        ''' </summary>
        Private Sub SetUpCatInfo()
            Try
                If tvwCat.SelectedNode Is Nothing Then
                    tvwCat.SelectedNode = tvwCat.Nodes(0)
                End If
                tvwCats_CatNodeSelected(tvwCat.SelectedNode)
            Catch ex As Exception
                lblDocCnt.Text = "0"
                lblSubCatCnt.Text = "0"
                grpSTD.Text = ""
            End Try

        End Sub

        ''' <summary>
        ''' Chooses between the name and the full-path attribute column sets. Before Bind it only
        ''' stores the flag; after it, DAfilter is swapped and the grid rebound at once.
        ''' </summary>
        Public Property ShowFullPath() As Boolean
            Get
                Return m_ShowPath
            End Get
            Set(ByVal s As Boolean)
                m_ShowPath = s
                If LoadOK Then
                    repSTDDocReport.DAfilter.Clear()
                    If m_ShowPath Then
                        repSTDDocReport.DAfilter.AddFrom(DocAttFP)
                    Else
                        repSTDDocReport.DAfilter.AddFrom(DocAttPN)
                    End If
                    repSTDDocReport.Rebind()
                End If
            End Set
        End Property

        ''' <summary>
        ''' Only the UserDefined mode is re-applied, by assigning it to itself so the State setter
        ''' rebuilds the columns from INI.PropList.
        ''' </summary>
        Public Sub RebindProps()
            If LoadOK Then
                If State = STDPState.UserDefined Then
                    State = STDPState.UserDefined
                End If
            End If
        End Sub

        ''' <summary>
        ''' Entry point that builds, or rebuilds, the view through InitForm, reloading the
        ''' categories each time.
        ''' </summary>
        Public Sub Bind()
            InitForm()
        End Sub

        ''' <summary>
        ''' Rebinds the grid without reloading documents or changing the column filters.
        ''' </summary>
        Public Sub RefreshData()
            repSTDDocReport.Rebind()
        End Sub

        ''' <summary>
        ''' Relabels the priority items already created by CreatePriorityMenus, keeping their tags;
        ''' it assumes both menus hold at least ten items, and item i shows priority i + 1.
        ''' </summary>
        Public Sub RefreshPriors()
            Dim i As Integer
            Dim s As String
            Dim fit As ToolStripMenuItem
            Dim tit As ToolStripMenuItem
            For i = 0 To 9
                s = PriorityDisp.PriorityStr(i + 1)
                fit = mnuFxPrior.DropDownItems(i)
                tit = mnuTVPrior.DropDownItems(i)
                fit.Text = s
                tit.Text = s
            Next
        End Sub

#End Region

#Region " Category handlers "

        ''' <summary>
        ''' Updates the count labels for any node; the document count comes from the node's cached
        ''' DocCount, not from the grid.
        ''' </summary>
        Private Sub tvwCats_CatNodeSelected(ByVal cnode As CatNode) Handles tvwCat.CatNodeSelected
            Dim C As Integer
            C = cnode.DocCount
            RaiseEvent CountTextChanged(C.ToString)
            lblDocCnt.Text = C.ToString
            lblSubCatCnt.Text = cnode.getEndNodesCount.ToString
        End Sub

        ''' <summary>
        ''' Parent nodes only refresh the tree menu; the grid keeps the documents last loaded.
        ''' </summary>
        Private Sub tvwCats_ParentCategorySelected(ByVal cnode As CatNode) Handles tvwCat.ParentCategorySelected
            SetTVPopupMenu()
        End Sub

        ''' <summary>
        ''' This handler and tvwCats_EndCategorySelected are both attached to EndCategorySelected.
        ''' Besides loading the category as LoadCatNode does, this one reports that no document is
        ''' selected and refreshes the tree menu, the latter even when LoadOK is false.
        ''' </summary>
        Private Sub tvwCats__EndCategorySelected(ByVal cnode As CatNode) Handles tvwCat.EndCategorySelected
            If LoadOK Then
                SelectedIDCat = cnode

                Dim ids As CatList = GetCatList(cnode)

                setupRepFilter(ids)
                loadcat(ids)

                RaiseEvent EndCatSelected(cnode)
                RaiseEvent DocumentSelected(Nothing)

                grpSTD.Text = AlleVia.Common.Singleton(Of AlleVia.Common.LRS).Instance("dbaAvailableSize", "#<dbaAvailableSize>") & " - " & cnode.Specification

                ' Sorting comes after loading because SortOrder looks for a column belonging to
                ' the category's properties, and those columns exist only once setupRepFilter has
                ' rebuilt them.
                SortOrder()

            End If
            SetTVPopupMenu()
        End Sub

        Private Sub tvwCats_EndCategorySelected(ByVal cnode As CatNode) Handles tvwCat.EndCategorySelected
            If LoadOK Then
                SelectedIDCat = cnode

                LoadCatNode(cnode)

                RaiseEvent EndCatSelected(cnode)
            End If
        End Sub

        ''' <summary>
        ''' Modes below Locations load just the node's own ID; Locations and above use the node's
        ''' SuperList, so one tree node can stand for several category IDs.
        ''' </summary>
        Private Function GetCatList(ByVal cnode As CatNode) As CatList
            Dim ids As CatList

            If CatViewer.VersionBranchesMode < CatViewer.VersionBranchesModeEnum.Locations Then
                ids = New CatListID
                DirectCast(ids, CatListID).Add(cnode.ID)
            Else
                ids = cnode.SuperList
            End If
            Return ids
        End Function

        ''' <summary>
        ''' Same load sequence as the end-category handler (columns, documents, caption, sorting);
        ''' also used to reload after custom properties change.
        ''' </summary>
        Private Sub LoadCatNode(ByVal cnode As CatNode)
            Dim ids As CatList = GetCatList(cnode)
            setupRepFilter(ids)
            loadcat(ids)
            grpSTD.Text = AlleVia.Common.Singleton(Of AlleVia.Common.LRS).Instance("dbaAvailableSize", "#<dbaAvailableSize>") & " - " & cnode.Specification
            SortOrder()
        End Sub

        ''' <summary>
        ''' Rebuilds the property columns for the current display mode: MerksOnly takes the category
        ''' properties of classes INPUT, INPUT_USER, OUTPUT and ATTRIBUTE; stdProps takes every CAD
        ''' property ID; MerksAndStd takes both; UserDefined takes INI.PropList when it has entries.
        ''' Any other mode leaves the filter empty.
        ''' </summary>
        Private Sub setupRepFilter(ByVal ids As CatList)
            Dim c_id As Integer
            repSTDDocReport.Pfilter.Clear()

            Select Case Me.State
                Case STDPState.MerksOnly
                    For Each c_id In ids
                        ' Properties not found in DBCache.Properties are skipped, and the Contains
                        ' check keeps a property shared by several category IDs to one column: IDs
                        ' 12 and 13 both listing property 40 yield a single column 40.
                        Dim CatProp As PropertyIDList = DirectCast(DBCache.CatProp, CatPropDict).FindByID_CAT(c_id)
                        For Each PropId As Integer In CatProp
                            If DirectCast(DBCache.Properties, PropsDict).ContainsKey(PropId.ToString) Then
                                Dim SmapType As AlleVia.Common.Streams.PROP_CLASS = DirectCast(DBCache.Properties, PropsDict)(PropId).SmapType
                                If (SmapType = AlleVia.Common.Streams.PROP_CLASS.INPUT Or
                                   SmapType = AlleVia.Common.Streams.PROP_CLASS.INPUT_USER Or
                                   SmapType = AlleVia.Common.Streams.PROP_CLASS.OUTPUT Or
                                   SmapType = AlleVia.Common.Streams.PROP_CLASS.ATTRIBUTE) AndAlso
                                    Not repSTDDocReport.Pfilter.Contains(PropId) Then
                                    repSTDDocReport.Pfilter.Add(PropId)
                                End If
                            End If
                        Next
                    Next

                Case STDPState.stdProps
                    ' CAD property IDs are added in the order GetAll_PropertyNames returns them.
                    For Each p_Id As Integer In CadServer.CADMan.GetAll_PropertyNames
                        repSTDDocReport.Pfilter.Add(p_Id)
                    Next

                Case STDPState.MerksAndStd
                    For Each c_id In ids
                        Dim CatProp As PropertyIDList = DirectCast(DBCache.CatProp, CatPropDict).FindByID_CAT(c_id)
                        For Each PropId As Integer In CatProp
                            If DirectCast(DBCache.Properties, PropsDict).ContainsKey(PropId.ToString) Then
                                Dim SmapType As AlleVia.Common.Streams.PROP_CLASS = DirectCast(DBCache.Properties, PropsDict)(PropId).SmapType
                                If (SmapType = AlleVia.Common.Streams.PROP_CLASS.INPUT Or
                                   SmapType = AlleVia.Common.Streams.PROP_CLASS.INPUT_USER Or
                                   SmapType = AlleVia.Common.Streams.PROP_CLASS.OUTPUT Or
                                   SmapType = AlleVia.Common.Streams.PROP_CLASS.ATTRIBUTE) AndAlso
                                    Not repSTDDocReport.Pfilter.Contains(PropId) Then
                                    repSTDDocReport.Pfilter.Add(PropId)
                                End If
                            End If
                        Next
                    Next
                    For Each p_Id As Integer In CadServer.CADMan.GetAll_PropertyNames
                        repSTDDocReport.Pfilter.Add(p_Id)
                    Next

                Case STDPState.UserDefined
                    ' An empty or absent user list leaves the grid without property columns.
                    If Not (INI.PropList Is Nothing) AndAlso INI.PropList.Count > 0 Then
                        repSTDDocReport.Pfilter.AddFrom(INI.PropList)
                    End If
            End Select

            ' The report is notified once, after all additions, rather than per property.
            repSTDDocReport.onRepFilterChanged()
        End Sub

        ''' <summary>
        ''' Replaces the document filter with one term per category ID, each holding a single
        ''' DOC_ID_CAT equality clause, then applies it. A wait cursor and a forced garbage
        ''' collection come first, and the elapsed time is reported through TimeTextChanged.
        ''' </summary>
        Private Sub loadcat(ByVal ids As CatList)
            Me.FindForm().Cursor = Cursors.WaitCursor
            Dim t1 As TimeSpan = Now.TimeOfDay
            GC.Collect()
            StdDocs.Filter.Clear()
            Dim f As DocDNFTerm

            For Each c_id As Integer In ids

                f = New DocDNFTerm
                f.AddDocClause(DOCATTRIB.DOC_ID_CAT, Comparation.Equal, c_id)
                StdDocs.Filter.DocFilter.Add(f)

            Next
            StdDocs.Filter.UpdateFilterContent()

            Dim t2 As TimeSpan = Now.TimeOfDay

            ' Elapsed seconds go through the ####0.000 pattern, so 0.4 seconds is shown as 0.400.
            RaiseEvent TimeTextChanged(Format(t2.TotalSeconds - t1.TotalSeconds, "####0.000"))

            Me.FindForm().Cursor = Cursors.Default
        End Sub

        ''' <summary>
        ''' Sorts the grid ascending by the first column, left to right, whose name is a positive
        ''' property ID listed for the selected category. Columns such as id_doc fail the
        ''' conversion, keep -1 and are skipped; if nothing matches, the grid stays unsorted.
        ''' </summary>
        Private Sub SortOrder()


            If Not SelectedIDCat Is Nothing Then
                Dim props As PropertyIDList = DirectCast(DBCache.CatProp, CatPropDict).FindByID_CAT(SelectedIDCat.ID)
                Dim i, p_id As Integer
                Dim p_str As String

                For i = 0 To flexSTD.Cols.Count - 1
                    p_str = flexSTD.Cols(i).Name
                    p_id = -1

                    Try
                        p_id = CInt(p_str)
                    Catch ex As Exception
                    End Try

                    If p_id > 0 AndAlso props.Contains(p_id) Then
                        flexSTD.Sort(p_str, SortFlags.Ascending)
                        Exit For
                    End If

                Next

            End If

        End Sub

        ''' <summary>
        ''' Answers for the selected node by looking at the rows now in the grid: True when no node
        ''' is selected or every listed document is past the raw not-generated status; False for an
        ''' empty grid and for nodes that have children and an ID of 0 or less. Rows whose document
        ''' cannot be found are skipped.
        ''' </summary>
        Private Function IsAllEndCategoryItemsGenerated() As Boolean
            Dim N As CatNode = Me.tvwCat.SelectedNode
            If Not N Is Nothing Then
                If N.Nodes.Count = 0 Or N.ID > 0 Then
                    Dim r As Integer
                    If flexSTD.Rows.Count > 1 Then
                        For r = 1 To flexSTD.Rows.Count - 1
                            Try
                                If (StdDocs.Item(CInt(flexSTD.Item(r, "id_doc"))).StatusID = STATUS.DOC_RAW_NOT_GENERATED) Then
                                    Return False
                                End If
                            Catch ex As Exception
                            End Try
                        Next
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
            End If
            Return True
        End Function

#End Region

#Region " Category popupmenu handlers "

        ''' <summary>
        ''' The menu items are recomputed on each opening, so their state follows the current node
        ''' and grid.
        ''' </summary>
        Private Sub mnuTV_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mnuTV.Opening
            SetTVPopupMenu()
        End Sub

        Private Sub mnuTVGenerate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTVGenerate.Click
            GenerateCategory()
            SetTVPopupMenu()
        End Sub

        Private Sub mnuTVGenerateAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTVGenerateAll.Click
            GenerateAllCategories()
            SetTVPopupMenu()
        End Sub

        Private Sub mnuTVRenameVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTVRenameVersion.Click
            RenameVersion()
            SetTVPopupMenu()
        End Sub

        Private Sub mnuTVDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTVDelete.Click
            DeleteCategory()
            SetTVPopupMenu()
        End Sub

        Private Sub mnuTVAddCustomProps_Click(sender As Object, e As EventArgs) Handles mnuTVAddCustomProps.Click
            AddCustomPropsCat()
        End Sub

        ''' <summary>
        ''' Collects every end category at or beneath the selected node and opens the
        ''' custom-property dialog for them. NodesHT keys are compared with the upper-cased full
        ''' path, alone or followed by a backslash, so for A\B the nodes A\B and A\B\C match but
        ''' A\BC does not. The grid is reloaded only when the loaded category is among them and the
        ''' dialog returns OK.
        ''' </summary>
        Public Sub AddCustomPropsCat()
            If Not Me.tvwCat.SelectedNode Is Nothing Then
                Dim ids As New List(Of Integer)
                Dim fp As String = Me.tvwCat.SelectedNode.FullPath.ToUpper
                Dim need_rel As Boolean = False
                For Each kvp As DictionaryEntry In Me.tvwCat.NodesHT
                    If CStr(kvp.Key).StartsWith(fp & "\") OrElse CStr(kvp.Key) = fp Then
                        Dim n As CatNode = kvp.Value
                        If n.Nodes.Count = 0 Then
                            ' In Locations mode each leaf contributes every ID in its SuperList,
                            ' otherwise just its own ID.
                            If CatViewer.VersionBranchesMode = CatViewer.VersionBranchesModeEnum.Locations Then
                                For Each u As Integer In n.SuperList
                                    ids.Add(u)
                                Next
                            Else
                                ids.Add(n.ID)
                            End If
                            If SelectedIDCat IsNot Nothing Then
                                If SelectedIDCat.ID = n.ID Then need_rel = True
                            End If
                        End If
                    End If
                Next
                If ids.Count > 0 Then
                    Dim ap As New frmAddCustomProps
                    ap.Mode = frmAddCustomProps.AddingMode.Categories
                    ap.Ids = ids
                    If ap.ShowDialog(Me) = DialogResult.OK Then
                        If need_rel Then
                            LoadCatNode(SelectedIDCat)
                        End If
                    End If
                End If
            End If
        End Sub

#End Region

#Region " repReport handlers "

        Private Sub STDDocReport_ReportDataChanged(ByVal data As Object) Handles repSTDDocReport.ReportDataChanged

        End Sub

#End Region

#Region " GridView popupmenu handlers "

        ''' <summary>
        ''' Display modes for the property columns; values are stored in INI.StdMode and mapped to
        ''' combo indexes 0 MerksAndStd, 1 MerksOnly, 2 stdProps and 3 UserDefined.
        ''' </summary>
        Enum STDPState
            MerksOnly
            stdProps
            UserDefined
            MerksAndStd
        End Enum

        ''' <summary>
        ''' Reads and writes INI.StdMode; each assignment, even of the current value, re-runs
        ''' resolveState.
        ''' </summary>
        Private Property State() As STDPState
            Get
                Return INI.StdMode
            End Get
            Set(ByVal Value As STDPState)
                INI.StdMode = Value
                resolveState()
            End Set
        End Property

        ''' <summary>
        ''' Selects the combo index for the mode. A combo raises SelectedIndexChanged only when the
        ''' index actually changes, so its handler setting State again ends after one more pass.
        ''' Then, with a wait cursor and message pumping before and after, the property columns are
        ''' rebuilt for the selected category, the grid is rebound and sorted.
        ''' </summary>
        Private Sub resolveState()
            If LoadOK Then
                Select Case INI.StdMode
                    Case STDPState.MerksOnly
                        cboDisplayStyle.SelectedIndex = 1
                    Case STDPState.stdProps
                        cboDisplayStyle.SelectedIndex = 2
                    Case STDPState.UserDefined
                        cboDisplayStyle.SelectedIndex = 3
                    Case STDPState.MerksAndStd
                        cboDisplayStyle.SelectedIndex = 0
                End Select


                Application.DoEvents()
                If FindForm() IsNot Nothing Then FindForm.Cursor = Cursors.WaitCursor

                If Not SelectedIDCat Is Nothing Then
                    setupRepFilter(GetCatList(SelectedIDCat))
                End If
                repSTDDocReport.Rebind()
                SortOrder()
                Application.DoEvents()
                If FindForm() IsNot Nothing Then FindForm.Cursor = Cursors.Default
            End If

        End Sub

        ''' <summary>
        ''' Both cursor moves and selection changes route to onAfterFlexRowColl, so the previews and
        ''' menus follow either.
        ''' </summary>
        Private Sub flexSTD_AfterRowColChange(ByVal sender As Object, ByVal e As RangeEventArgs) Handles flexSTD.AfterRowColChange
            onAfterFlexRowColl()
        End Sub

        Private Sub flexSTD_AfterSelChange(ByVal sender As Object, ByVal e As RangeEventArgs) Handles flexSTD.AfterSelChange
            onAfterFlexRowColl()
        End Sub

        ''' <summary>
        ''' Enables the tree commands: delete, generate-all and priority need only a selected node;
        ''' generate and custom properties also need a raw document among the grid rows; rename
        ''' needs a childless version node whose version is above 0. AndAlso keeps SelectedNode from
        ''' being read when nothing is selected.
        ''' </summary>
        Public Sub SetTVPopupMenu()
            Dim isNode As Boolean = Not tvwCat.SelectedNode Is Nothing
            Dim isAllGenerated As Boolean = IsAllEndCategoryItemsGenerated()
            mnuTVDelete.Enabled = isNode
            mnuTVGenerate.Enabled = isNode AndAlso Not isAllGenerated
            mnuTVGenerateAll.Enabled = isNode
            mnuTVPrior.Enabled = isNode
            mnuTVAddCustomProps.Enabled = isNode AndAlso Not isAllGenerated
            mnuTVRenameVersion.Enabled = isNode AndAlso tvwCat.SelectedNode.nPartVersion > 0 AndAlso tvwCat.SelectedNode.Nodes.Count = 0 AndAlso tvwCat.SelectedNode.IsVersionNode
            RaiseEvent ToolbarCategory()
        End Sub

        ''' <summary>
        ''' Enables the grid commands from the selected rows' statuses. A deleted document in the
        ''' selection leaves only Update and Delete enabled. Otherwise Edit needs exactly one row,
        ''' Generate and custom properties a raw row, and Open, delete-from-disk and Update a
        ''' non-raw row; one raw plus one generated row enables everything but Edit.
        ''' </summary>
        Public Sub SetFlexPopupMenu()
            Dim isSelected As Boolean = False
            Dim isNoGenerated As Boolean
            Dim isGenerated As Boolean
            Dim isDocDeleted As Boolean = False
            Dim selectedDocsCnt As Integer = 0

            Dim r As Integer
            ' Row 0 is the header, so scanning starts at 1; rows whose document lookup fails are
            ' ignored.
            For r = 1 To flexSTD.Rows.Count - 1
                If flexSTD.Rows(r).Selected Then
                    Try
                        selectedDocsCnt += 1
                        isSelected = True
                        Dim dD As DBDocument = StdDocs.Item(CInt(flexSTD.Item(r, "id_doc")))
                        If dD.StatusID = STATUS.DOC_RAW_NOT_GENERATED Then
                            isNoGenerated = True
                        End If
                        If dD.StatusID <> STATUS.DOC_RAW_NOT_GENERATED Then
                            isGenerated = True
                        End If
                        If dD.StatusID = STATUS.DOC_DELETED Then
                            isDocDeleted = True
                        End If
                    Catch ex As Exception
                    End Try
                End If
            Next

            If isDocDeleted Then
                isSelected = False
            End If

            ' All items start from the same state, then individual ones are switched off or back
            ' on below.
            For Each item As ToolStripItem In mnuFlex.Items
                item.Enabled = isSelected
            Next

            If isDocDeleted And selectedDocsCnt >= 1 Then
                mnuFxUpdate.Enabled = True
                mnuFxDelete.Enabled = True
            Else
                If selectedDocsCnt > 1 Then
                    mnuFxEdit.Enabled = False
                End If
                Try
                    If Not isNoGenerated Then
                        mnuFxGenerate.Enabled = False
                        mnuFxAddCustomProps.Enabled = False
                    End If

                    If Not isGenerated Then
                        mnuFxOpen.Enabled = False
                        mnuFxDelKill.Enabled = False
                        mnuFxUpdate.Enabled = False
                    End If
                Catch ex As Exception
                End Try
            End If

            RaiseEvent ToolbarDocument()
        End Sub

        ''' <summary>
        ''' Keeps the previews and the selection state in step with the grid. The category preview
        ''' always shows the first data row's document, whatever is selected. With nothing selected
        ''' the document preview is cleared; with one selection that document is previewed and
        ''' fitted; with several, the document on the cursor row is reported through
        ''' DocumentSelected but no preview is shown.
        ''' </summary>
        Private Sub onAfterFlexRowColl()
            If LoadOK Then


                If flexSTD.Rows.Count > 1 AndAlso flexSTD.Cols.Contains("id_doc") Then
                    ctrPreviewCat.Document = StdDocs.GetISmapDoc(CInt(flexSTD.Item(1, "id_doc")))
                Else
                    ctrPreviewCat.Document = Nothing
                End If

                If flexSTD.SelectedDocumentIDs.Count = 0 Then
                    LoadDocPreview(Nothing)
                    Exit Sub
                End If

                Try
                    flexDocSelected = 0
                    If flexSTD.Rows.Count > 1 Then
                        SetFlexPopupMenu()

                        If flexSTD.SelectedDocumentIDs.Count = 1 Then
                            flexDocSelected = flexSTD.SelectedDocumentIDs(0)
                        Else
                            flexDocSelected = CInt(flexSTD.Item(flexSTD.Row, "id_doc"))
                        End If

                        Dim D As DBDocument = StdDocs.GetISmapDoc(flexDocSelected)
                        RaiseEvent DocumentSelected(D)
                        If flexSTD.SelectedDocumentIDs.Count = 1 Then
                            LoadDocPreview(D)
                            ctrPreviewDoc.Fit(True)
                        Else
                            LoadDocPreview(Nothing)
                        End If

                    End If
                Catch ex As Exception
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Raw documents preview their source file and the others their generated file, both
        ''' fetched through FileServer.DownloadForRead; Nothing clears the preview by setting an
        ''' empty path.
        ''' </summary>
        Private Sub LoadDocPreview(ByVal doc As DBDocument)
            If doc Is Nothing Then
                ctrPreviewDoc.Filepath = ""
                Return
            End If
            If doc.StatusID = STATUS.DOC_RAW_NOT_GENERATED Then
                ctrPreviewDoc.Filepath = FileServer.DownloadForRead(doc.SourceFP)
            Else
                ctrPreviewDoc.Filepath = FileServer.DownloadForRead(CType(doc, FileDocument).FilePath)
            End If
        End Sub

        ''' <summary>
        ''' Before Bind the base method is skipped, so VisibleChanged is not raised. Once loaded,
        ''' becoming visible republishes the node's count, or 0 when no node is selected, and
        ''' refreshes the previews.
        ''' </summary>
        Protected Overrides Sub OnVisibleChanged(ByVal e As System.EventArgs)
            If LoadOK Then
                MyBase.OnVisibleChanged(e)
                If Me.Visible Then
                    Try
                        RaiseEvent CountTextChanged(tvwCat.SelectedNode.DocCount.ToString)
                    Catch ex As Exception
                        RaiseEvent CountTextChanged("0")
                    End Try
                    onAfterFlexRowColl()

                End If
            End If
        End Sub

        ''' <summary>
        ''' Maps combo indexes to modes; any other index, including -1 when nothing is selected,
        ''' falls back to MerksAndStd.
        ''' </summary>
        Private Sub cboDisplayStyle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDisplayStyle.SelectedIndexChanged
            Select Case cboDisplayStyle.SelectedIndex
                Case 0
                    State = STDPState.MerksAndStd
                Case 1
                    State = STDPState.MerksOnly
                Case 2
                    State = STDPState.stdProps
                Case 3
                    State = STDPState.UserDefined

                Case Else
                    State = STDPState.MerksAndStd

            End Select
        End Sub

#End Region

#Region " Flexgrid document handlers "

        Private Sub mnuFxGenerate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFxGenerate.Click
            GenerateDoc()
            SetFlexPopupMenu()
        End Sub

        ''' <summary>
        ''' False keeps files on disk and removes only the database entries; the tree menu is
        ''' refreshed too because counts change.
        ''' </summary>
        Private Sub mnuFxDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFxDelete.Click
            RemoveDoc(False)
            SetTVPopupMenu()
            SetFlexPopupMenu()
        End Sub

        Private Sub mnuFxDelKill_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFxDelKill.Click
            RemoveDoc(True)
            SetTVPopupMenu()
            SetFlexPopupMenu()
        End Sub

        ''' <summary>
        ''' Subtracts the deleted count from the selected node and from its first child node, then
        ''' removes the category from the database once its count reaches 0: a category with 3
        ''' documents and 3 deleted drops to 0 and is removed. EndCatSelected is raised with the
        ''' updated node.
        ''' </summary>
        Private Sub DecreaseSelCnode(ByVal cnt As Integer)
            Dim Cnode As CatNode = SelectedIDCat
            Cnode.DocCount -= cnt
            If SelectedIDCat.Nodes.Count > 0 Then
                Dim versNode As CatNode = SelectedIDCat.Nodes(0)
                versNode.DocCount -= cnt
            End If
            Dim parentNode As CatNode = SelectedIDCat.Parent
            If SelectedIDCat.DocCount = 0 Then
                DBCat.RemoveCategory(SelectedIDCat.ID)
            End If
            RaiseEvent EndCatSelected(SelectedIDCat)
        End Sub

        ''' <summary>
        ''' Recomputes counts after deletions by resetting the selected node's DocCount from
        ''' StdDocs.Count. When the grid is left with only its header row, it is cut back to 8
        ''' columns and the caption shows [].
        ''' </summary>
        Private Sub countChanged()
            RaiseEvent AllCountChanged()

            If Me.tvwCat.Nodes.Count = 0 Then
                lblDocCnt.Text = "0"
                lblSubCatCnt.Text = "0"
            Else
                SelectedIDCat.DocCount = StdDocs.Count
                RaiseEvent CountTextChanged(SelectedIDCat.DocCount.ToString)
                lblDocCnt.Text = SelectedIDCat.DocCount.ToString
                Try
                    lblSubCatCnt.Text = tvwCat.SelectedNode.getEndNodesCount.ToString
                Catch ex As Exception
                End Try
            End If

            If flexSTD.Rows.Count = 1 Then 'Sets the default value in cat properties list
                flexSTD.Cols.Count = 8
                grpSTD.Text = "[]"
            End If
        End Sub

        Private Sub mnuFxOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFxOpen.Click
            OpenDoc()
            SetFlexPopupMenu()
        End Sub

        ''' <summary>
        ''' Depth-first walk adding the ID of every leaf at or below node; in Locations mode a leaf
        ''' adds its whole SuperList.
        ''' </summary>
        Private Sub RecGetCatID(ByVal node As CatNode, ByVal C As CatListID)
            If node.Nodes.Count = 0 Then
                If CatViewer.VersionBranchesMode = CatViewer.VersionBranchesModeEnum.Locations Then
                    C.Add(node.SuperList)
                Else
                    C.Add(node.ID)
                End If
            Else
                Dim subnode As CatNode
                For Each subnode In node.Nodes
                    RecGetCatID(subnode, C)
                Next
            End If
        End Sub

        Private Sub mnuFxEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFxEdit.Click
            EditProperties()
            SetFlexPopupMenu()
        End Sub

        Private Sub mnuFxEditFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFxEditFile.Click
            EditMultiselect()
            SetFlexPopupMenu()
        End Sub

        Private Sub mnuFxUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFxUpdate.Click
            UpdateDoc()
            SetFlexPopupMenu()
        End Sub

        Private Sub mnuFxExtend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFxExtend.Click
            RaiseEvent ExtendDocsEve()
            SetFlexPopupMenu()
        End Sub

        Private Sub mnuFxAddCustomProps_Click(sender As Object, e As EventArgs) Handles mnuFxAddCustomProps.Click
            AddCustomProps()
            SetFlexPopupMenu()
        End Sub

        ''' <summary>
        ''' On the first paint only, widens the label to its measured text plus 30 pixels and places
        ''' the combo 20 pixels to its right.
        ''' </summary>
        Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
            MyBase.OnPaint(e)
            If Not bSizeLoaded Then
                lblDisplayType.Width = e.Graphics.MeasureString(lblDisplayType.Text, Me.Font).Width + 30
                cboDisplayStyle.Left = lblDisplayType.Left + lblDisplayType.Width + 20
                bSizeLoaded = True
            End If
        End Sub

        ''' <summary>
        ''' Records whether a left click landed on a fixed header row, which the double-click
        ''' handler reads.
        ''' </summary>
        Private Sub flexUser_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles flexSTD.MouseDown
            _DbclcHeader = False
            If e.Button = MouseButtons.Left AndAlso flexSTD.HitTest(e.X, e.Y).Row < flexSTD.Rows.Fixed Then
                _DbclcHeader = True
            End If
        End Sub

        ''' <summary>
        ''' A double-click on a data row opens the property editor; the static lock ignores a second
        ''' double-click arriving while the editor is still running, such as one pumped through
        ''' Application.DoEvents.
        ''' </summary>
        Private Sub flexUser_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles flexSTD.DoubleClick
            Static dbclcLock As Boolean
            If Not _DbclcHeader And Not dbclcLock Then
                dbclcLock = True
                mnuFxEdit_Click(sender, e)
                dbclcLock = False
            End If
        End Sub

#End Region

#Region "Category tab code"

        ''' <summary>
        ''' Removes every category whose row shows 0 documents. The database removals run with DBCat
        ''' events off, and the rows are taken out of the report table in a second loop so the table
        ''' is not changed while it is enumerated. NotifyDataChange and NumCatChanged follow once,
        ''' and only if something was removed.
        ''' </summary>
        Friend Sub RemoveEmptyCats()
            FindForm.Cursor = Cursors.WaitCursor
            Dim bMustRefresh As Boolean = False
            Dim toremove As New IDSet
            DBCat.RaiseEvents = False

            For Each r As dsCatReo.CatRow In repcatReport.Data
                If r.DocCount = 0 Then
                    DBCat.RemoveCategory(r.id_cat)
                    toremove.Add(r.id_cat)
                    bMustRefresh = True
                End If
            Next

            For Each cat_id As Integer In toremove
                repcatReport.Data.RemoveCatRow(repcatReport.Data.FindByid_cat(cat_id))
            Next
            DBCat.RaiseEvents = True

            FindForm.Cursor = Cursors.Default
            If bMustRefresh Then
                repcatReport.NotifyDataChange()
                RaiseEvent NumCatChanged()
            End If
        End Sub

#End Region

#Region " Common code for Admin and Standard"

        ''' <summary>
        ''' Deletes the documents of the selected grid rows after a yes/no confirmation and returns
        ''' how many were deleted. With disk False only the database entry goes. With disk True a
        ''' linked document prompts a question: Yes deletes the entry, plus the file unless chbQuest
        ''' is checked, and other answers skip it; once do-not-show is checked, later linked
        ''' documents lose file and entry without asking. A failing row is skipped and not counted,
        ''' and datasrc must be a DBDocArray.
        ''' </summary>
        Friend Shared Function DeleteItems(ByVal deletetext As String, ByVal grid As C1FlexGrid, ByVal disk As Boolean, ByVal datasrc As I_SMAPDocArray) As Integer
            Dim i As Integer
            Dim id_doc As Integer
            Dim D As DBDocument
            Dim delcount As Integer = 0

            Dim qf As New frmSimpleQuestion
            Dim DoNotShow As Boolean = False

            If MsgBox(AlleVia.Common.Singleton(Of AlleVia.Common.LRS).Instance("strAreUSure", "#<strAreUSure>"), MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo, LogMan.strApp) <> MsgBoxResult.Yes Then Return 0

            DirectCast(datasrc, DBDocArray).EventRememberStart()

            grid.BeginInit()

            Dim row As Row
            ' Walks from the last row up to row 0; the header row's id_doc fails conversion and
            ' lands in the Catch.
            For i = grid.Rows.Count - 1 To 0 Step -1
                row = grid.Rows(i)
                If row.Selected Then
                    Try
                        id_doc = CInt(row.Item("id_doc"))

                        D = datasrc.Item(id_doc)

                        If disk Then
                            If DB.DBDoc.IsDocLinked(D) And Not DoNotShow Then
                                qf.SetValues(AlleVia.Common.Singleton(Of AlleVia.Common.LRS).Instance("strFileIsLinked", "#<strFileIsLinked>"), DirectCast(D, FileDocument).DisplayPath, AlleVia.Common.Singleton(Of AlleVia.Common.LRS).Instance("strDeleting", "#<strDeleting>"), AlleVia.Common.Singleton(Of AlleVia.Common.LRS).Instance("strFile", "#<strFile>"), AlleVia.Common.Singleton(Of AlleVia.Common.LRS).Instance("strLeaveFile", "#<strLeaveFile>"))
                                qf.chDoNotShow.Visible = True
                                qf.chDoNotShow.Text = AlleVia.Common.Singleton(Of AlleVia.Common.LRS).Instance("strDNSagain", "#<strDNSagain>")
                                Dim answer As DialogResult = qf.ShowDialog
                                If answer = DialogResult.Yes Then
                                    If Not qf.chbQuest.Checked Then
                                        DirectCast(D, FileDocument).Delete()
                                    End If
                                    D.DB_Delete()
                                End If
                                If qf.chDoNotShow.Checked Then DoNotShow = True
                                If answer <> DialogResult.Yes Then Continue For
                            Else
                                DirectCast(D, FileDocument).Delete()
                                D.DB_Delete()
                            End If
                        Else
                            D.DB_Delete()
                        End If
                        delcount += 1
                    Catch ex As Exception

                    End Try
                End If
            Next
            grid.EndInit()
            DirectCast(datasrc, DBDocArray).EventRememberEnd()

            Return delcount
        End Function

        ''' <summary>
        ''' Rebuilds both priority submenus with ten items each, tagged 1 to 10 and labelled from
        ''' PriorityDisp after reloading it; grid items call ChangePriorityMenu, tree items
        ''' ChangeTVPriorMenu.
        ''' </summary>
        Friend Sub CreatePriorityMenus(ByVal mnuFxPrior As ToolStripMenuItem, ByVal mnuTVPrior As ToolStripMenuItem)
            Dim i As Integer
            Dim s As String
            Dim newit As ToolStripMenuItem
            PriorityDisp.Reload()

            mnuFxPrior.DropDownItems.Clear()
            mnuTVPrior.DropDownItems.Clear()

            For i = 0 To 9
                s = PriorityDisp.PriorityStr(i + 1)
                newit = New ToolStripMenuItem(s)
                newit.Tag = i + 1
                AddHandler newit.Click, AddressOf ChangePriorityMenu
                mnuFxPrior.DropDownItems.Add(newit)
                newit = New ToolStripMenuItem(s)
                newit.Tag = i + 1
                AddHandler newit.Click, AddressOf ChangeTVPriorMenu
                mnuTVPrior.DropDownItems.Add(newit)
            Next
        End Sub

        ''' <summary>
        ''' Writes the priority in Tag to each selected row's document in the database, then reloads
        ''' the selected category so the grid shows the new values; SelectedIDCat must be set.
        ''' </summary>
        Public Sub ChangePriorityMenu(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim P As Integer = CInt(DirectCast(sender, ToolStripMenuItem).Tag)
            Dim S As String = DirectCast(sender, ToolStripMenuItem).Text
            For Each R As Row In flexSTD.Rows
                If (R.Selected) Then
                    DB.DBDoc.UpdateDocPriority(CInt(R.Item("id_doc")), P)
                End If
            Next
            loadcat(GetCatList(SelectedIDCat))
        End Sub

        ''' <summary>
        ''' Applies the priority to every end category at or beneath the selected node, matched by
        ''' upper-cased path as in AddCustomPropsCat, and reloads the grid only when the loaded
        ''' category was among them.
        ''' </summary>
        Private Sub ChangeTVPriorMenu(ByVal sender As Object, ByVal e As System.EventArgs)
            If tvwCat.SelectedNode Is Nothing Then Exit Sub
            Dim P As Integer = CInt(DirectCast(sender, ToolStripMenuItem).Tag)
            Dim S As String = DirectCast(sender, ToolStripMenuItem).Text
            Dim fp As String = tvwCat.SelectedNode.FullPath
            fp = fp.ToUpper
            Dim need_rel As Boolean = False


            For Each DCT As DictionaryEntry In tvwCat.NodesHT
                If CStr(DCT.Key).StartsWith(fp & "\") OrElse CStr(DCT.Key) = fp Then
                    Dim node As CatNode = DirectCast(DCT.Value, CatNode)
                    If node.Nodes.Count = 0 Then
                        If CatViewer.VersionBranchesMode = CatViewer.VersionBranchesModeEnum.Locations Then
                            For Each u As Integer In node.SuperList
                                DB.DBCat.Update_Priority_Cat(u, P)
                            Next
                        Else
                            DB.DBCat.Update_Priority_Cat(node.ID, P)
                        End If
                        If Not SelectedIDCat Is Nothing Then
                            If SelectedIDCat.ID = node.ID Then
                                need_rel = True
                            End If
                        End If
                    End If
                End If
            Next
            If need_rel Then
                loadcat(GetCatList(SelectedIDCat))
            End If
        End Sub

        Private Sub mnuFlex_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFlex.Opening
            SetFlexPopupMenu()
        End Sub

        ''' <summary>
        ''' For one particular language setting, grid rows are fixed at 1.2 times the header row's
        ''' height and tree items are made 1.2 times taller.
        ''' </summary>
        Protected Overrides Sub OnLoad(e As EventArgs)
            MyBase.OnLoad(e)
            If AlleVia.Common.Singleton(Of AlleVia.Common.LRS).Instance.Language = 7 Then
                flexSTD.Rows.MaxSize = flexSTD.Rows(0).HeightDisplay * 1.2
                flexSTD.Rows.MinSize = flexSTD.Rows(0).HeightDisplay * 1.2
                tvwCat.ItemHeight = 1.2 * tvwCat.ItemHeight
            End If

            ctrPreviewDoc.SetBorderStyle(BorderStyle.None)
        End Sub

        ''' <summary>
        ''' Generates documents for all end categories under the selected node, but only if one of
        ''' them holds a raw not-generated document; the scan loads each category and stops at the
        ''' first such document, so isAnyGenerated is True when something still needs generating.
        ''' Errors are routed to frmAdmin.StartErrShowList, and the grid refreshes only if it has
        ''' documents.
        ''' </summary>
        Public Sub GenerateCategory()
            FindForm.Cursor = Cursors.WaitCursor
            Dim CatList As New CatListID()
            RecGetCatID(tvwCat.SelectedNode, CatList)
            Dim dCat As Category
            Dim isAnyGenerated As Boolean = False
            For Each cat As Integer In CatList
                dCat = New Category
                dCat.DB_Load(cat)
                For Each item As DictionaryEntry In dCat
                    If DirectCast(item.Value, StdDocument).StatusID = STATUS.DOC_RAW_NOT_GENERATED Then
                        isAnyGenerated = True
                    End If
                    If isAnyGenerated Then Exit For
                Next
                If isAnyGenerated Then Exit For
            Next
            If Not isAnyGenerated Then
                FindForm.Cursor = Cursors.Default
                Exit Sub
            End If
            StdDocs.EventRememberStart()

            Dim pFrm As New frmProgress("", INI.bLog, INI.sLogPath)

            AddHandler pFrm.StartErrShowList, AddressOf frmAdmin.StartErrShowList

            pFrm.Generate_Cats(CatList)
            pFrm.Dispose()

            StdDocs.EventRememberEnd()

            If StdDocs.Count > 0 Then
                StdDocs.onFilterChanged()
            End If
            FindForm.Cursor = Cursors.Default
            Application.DoEvents()
        End Sub

        Public Sub RenameVersion()
            Me.tvwCat.EditSelectedCategory()
        End Sub

        ''' <summary>
        ''' Generates every end category of the tree, without the pre-scan GenerateCategory does and
        ''' without attaching the error-list handler.
        ''' </summary>
        Public Sub GenerateAllCategories()
            FindForm.Cursor = Cursors.WaitCursor
            Dim CatList As New CatListID()
            Dim node As TreeNode
            For Each node In tvwCat.Nodes
                RecGetCatID(DirectCast(node, CatNode), CatList)
            Next
            StdDocs.EventRememberStart()

            Dim pFrm As New frmProgress("", INI.bLog, INI.sLogPath)
            pFrm.Generate_Cats(CatList)
            pFrm.Dispose()

            StdDocs.EventRememberEnd()

            If StdDocs.Count > 0 Then
                StdDocs.onFilterChanged()
            End If
            FindForm.Cursor = Cursors.Default
            Application.DoEvents()
        End Sub

        ''' <summary>
        ''' Deletes the selected node and every node beneath it after confirmation. A key qualifies
        ''' when it equals the path length exactly or has a backslash right after it, and starts
        ''' with the upper-cased path: for A\B, keys A\B and A\B\C qualify, A\BC does not. Only
        ''' nodes with an ID above 0 are removed, their whole SuperList in Locations mode. A
        ''' search-server window serves as a busy indicator while DBCat events are off.
        ''' </summary>
        Public Sub DeleteCategory()
            Dim cat_list As New PropertyIDList
            If MessageBox.Show(AlleVia.Common.Singleton(Of AlleVia.Common.LRS).Instance("strCatDelete", "#<strCatDelete>") & vbCrLf & tvwCat.SelectedNode.FullPath, _
                            LogMan.strApp, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub

            Application.DoEvents()
            Dim F As New Base.Licensing.frmSearchSvr
            F.Text = LogMan.strApp
            F.lblSearchForServer.Text = AlleVia.Common.Singleton(Of AlleVia.Common.LRS).Instance("strDeleting", "#<strDeleting>") & " [" & tvwCat.SelectedNode.Text & "]"
            F.pcbIcon.Image = Me.FindForm.Icon.ToBitmap
            F.Show()
            Application.DoEvents()
            FindForm.Cursor = Cursors.WaitCursor
            Dim cnode As CatNode
            DBCat.RaiseEvents = False
            For Each item As DictionaryEntry In tvwCat.NodesHT
                Dim i As Integer = tvwCat.SelectedNode.FullPath.Length
                Dim found As Boolean = False
                If CStr(item.Key).Length <= i Then
                    If CStr(item.Key).Length <> i Then
                        Continue For
                    Else
                        found = True
                    End If
                End If
                If Not found Then
                    found = CStr(item.Key).ToCharArray()(i).Equals("\"c)
                End If
                If CStr(item.Key).StartsWith(tvwCat.SelectedNode.FullPath.ToUpper) Then
                    If found Then
                        cnode = DirectCast(item.Value, CatNode)
                        If cnode.ID > 0 Then
                            If CatViewer.VersionBranchesMode = CatViewer.VersionBranchesModeEnum.Locations Then
                                For Each u As Integer In cnode.SuperList
                                    DB.DBCat.RemoveCategory(u)
                                Next
                            Else
                                DB.DBCat.RemoveCategory(cnode.ID)
                            End If
                            cat_list.Add(cnode.ID)
                        End If
                    End If
                End If
            Next
            ' Copies the collected node IDs into a plain array for onCategoriesDeleted; an empty
            ' list gives a zero-length array.
            Dim A(cat_list.Count - 1) As Integer
            Dim i2 As Integer
            For i2 = 0 To cat_list.Count - 1
                A(i2) = cat_list(i2)
            Next
            ' Events are switched back on before the single deletion notice, then the grid is
            ' emptied and SetUpCatInfo selects and shows the first node.
            DBCat.RaiseEvents = True
            DB.DBCat.onCategoriesDeleted(A)
            RaiseEvent AllCountChanged()
            StdDocs.Clear()
            repSTDDocReport.Rebind()
            F.Close()
            Try
                F.Dispose()
            Catch ex As Exception

            End Try
            SetUpCatInfo()
            Application.DoEvents()
            FindForm.Cursor = Cursors.Default

            F = Nothing
        End Sub

        ''' <summary>
        ''' Opens the part editor on the single selected document. Afterwards, if its original
        ''' category has no documents left, the category is removed, and the grid and counts are
        ''' refreshed; a document not found in StdDocs only resets the cursor.
        ''' </summary>
        Public Sub EditProperties()
            Application.DoEvents()
            Me.FindForm().Cursor = Cursors.WaitCursor

            Dim id_doc As Integer = flexSTD.SelectedDocumentID
            Dim d As StdDocument = DirectCast(StdDocs.Item(id_doc), StdDocument)


            If Not d Is Nothing Then


                Dim curr_group As Integer = d.ID_Cat
                Dim edit As New PartEditor.PartEditorApp(Nothing)
                PartEditor.PartEditorApp.lic = frmAdmin.LIC
                Try
                    Me.FindForm.UseWaitCursor = True
                    edit.Edit(d, PartEditor.EDIT_MODE.EM_MODALESS_Finish, CType(15, PartEditor.PART_TYPE))
                Finally
                    Me.FindForm.UseWaitCursor = False
                End Try
                edit.Dispose()
                edit = Nothing
                ' The category was read before editing, so the check applies to where the document
                ' was, not where it is now.
                If DBCat.GetDocCountByIDCat(curr_group) <= 0 Then
                    DBCat.RemoveCategory(curr_group)
                End If
                StdDocs.onFilterChanged()
                RaiseEvent AllCountChanged()
            End If
            Me.FindForm.Cursor = Cursors.Default
        End Sub

        ''' <summary>
        ''' Multi-document property editing: snapshot each selected document's CAD material, show
        ''' the editor, collect modified rows by GUID, apply them to documents freshly loaded from
        ''' the database, clear read-only flags, write the properties into the files, push changed
        ''' materials to the CAD side, restore the read-only flags, then synchronise each document
        ''' and reapply its priority. Nothing is written when the dialog is cancelled or no row
        ''' changed.
        ''' </summary>
        Sub EditMultiselect()
            Dim fEdit As New DocumentPropertyEditor
            Dim TS As New TableReport
            Dim SelectedDocs As New MultiDocArray
            EditMSPreparation(fEdit, SelectedDocs, TS)

            Dim CadHash As New Hashtable
            ' Materials are recorded before editing so changes can be detected after writing;
            ' documents without one map to Nothing.
            For Each line As DictionaryEntry In SelectedDocs
                Dim sDoc As StdDocument = DirectCast(line.Value, StdDocument)
                If sDoc.Properties.HasCad(AlleVia.Common.Streams.CAD_ID.Cad) Then
                    CadHash.Add(sDoc, sDoc.Properties.Cad(AlleVia.Common.Streams.CAD_ID.Cad))
                Else
                    CadHash.Add(sDoc, Nothing)
                End If
            Next

            If fEdit.ShowDialog(Me) = DialogResult.OK Then
                Dim AfterPartyList As New Hashtable
                EditMSProcessing(TS, SelectedDocs, AfterPartyList)
                Me.Cursor = Cursors.WaitCursor
                If AfterPartyList.Count > 0 Then
                    Dim filesToWrite As New MultiDocArray
                    Dim PFrm As New frmProgress("File changes", False, "")
                    PFrm.NumericProgress(AlleVia.Common.Singleton(Of AlleVia.Common.LRS).Instance("dbaMSCaption", "#<dbaMSCaption>"), 5, False)
                    PFrm.TopMost = True
                    PFrm.Show()

                    PFrm.ShowProgress(AlleVia.Common.Singleton(Of AlleVia.Common.LRS).Instance("dbaMSWrite2Docs", "#<dbaMSWrite2Docs>"), 1)
                    For Each line As DictionaryEntry In AfterPartyList
                        filesToWrite.Add(WriteChanges2Doc(line.Key.ToString, DirectCast(line.Value, DataRow), TS.Data))
                    Next

                    PFrm.ShowProgress(AlleVia.Common.Singleton(Of AlleVia.Common.LRS).Instance("dbaMSClearReadOnly", "#<dbaMSClearReadOnly>"), 2)
                    ' Keyed by path, so a file shared by several documents is unlocked once and
                    ' set read-only again once; raw documents use their source file, the others
                    ' their generated file.
                    Dim ReadOnly_Files As New Hashtable
                    Dim sDoc As StdDocument
                    For Each line As DictionaryEntry In filesToWrite
                        sDoc = DirectCast(line.Value, StdDocument)
                        If sDoc.StatusID = STATUS.DOC_RAW_NOT_GENERATED Then
                            If FileServer.IsReadOnly(sDoc.SourceFP) Then
                                If Not ReadOnly_Files.ContainsKey(sDoc.SourceFP) Then
                                    FileServer.ClearReadOnly(sDoc.SourceFP)
                                    ReadOnly_Files.Add(sDoc.SourceFP, line)
                                End If
                            End If
                        Else
                            If FileServer.IsReadOnly(CType(sDoc, FileDocument).FilePath) Then
                                If Not ReadOnly_Files.ContainsKey(CType(sDoc, FileDocument).FilePath) Then
                                    FileServer.ClearReadOnly(CType(sDoc, FileDocument).FilePath)
                                    ReadOnly_Files.Add(CType(sDoc, FileDocument).FilePath, line)
                                End If
                            End If
                        End If
                    Next

                    PFrm.ShowProgress(AlleVia.Common.Singleton(Of AlleVia.Common.LRS).Instance("dbaMSWriteChanges", "#<dbaMSWriteChanges>"), 3)
                    ' Properties are written while the files are unlocked; only DOC_LOADED
                    ' documents whose material now differs from the snapshot, ignoring case, get
                    ' g_SetMaterial, and a CAD failure there is ignored.
                    filesToWrite.File_WriteProps()
                    For Each line As DictionaryEntry In filesToWrite
                        sDoc = DirectCast(line.Value, StdDocument)
                        If sDoc.StatusID = STATUS.DOC_LOADED Then
                            If sDoc.Properties.HasCad(AlleVia.Common.Streams.CAD_ID.Cad) Then
                                If Not sDoc.Properties.Cad(AlleVia.Common.Streams.CAD_ID.Cad).Equals(CStr(CadHash(sDoc)), StringComparison.InvariantCultureIgnoreCase) Then
                                    CadServer.CADMan.Connect()
                                    Try
                                        CadServer.CADMan.g_SetMaterial(sDoc.Properties.Cad(AlleVia.Common.Streams.CAD_ID.Cad), CType(sDoc, FileDocument).FilePath, True)
                                    Catch ex As Exception
                                    End Try
                                End If
                            End If
                        End If
                    Next

                    PFrm.ShowProgress(AlleVia.Common.Singleton(Of AlleVia.Common.LRS).Instance("dbaMSSerReadOnly", "#<dbaMSSerReadOnly>"), 4)
                    ' Only the paths unlocked above are set back to read-only, and a failure on
                    ' one does not stop the others.
                    For Each line As DictionaryEntry In ReadOnly_Files
                        Try
                            FileServer.SetReadOnly(CStr(line.Key))
                        Catch ex As Exception
                        End Try
                    Next
                    PFrm.Dispose()

                    ' A second progress window counts one step per written document while each is
                    ' synchronised.
                    PFrm = New frmProgress("File changes", False, "")
                    PFrm.NumericProgress(AlleVia.Common.Singleton(Of AlleVia.Common.LRS).Instance("dbaMSSynchronize", "#<dbaMSSynchronize>"), filesToWrite.Count, False)
                    PFrm.TopMost = True
                    PFrm.Show()
                    Dim i As Integer = 1
                    For Each line As DictionaryEntry In filesToWrite
                        Dim D As StdDocument = DirectCast(line.Value, StdDocument)
                        PFrm.ShowProgress(D.FileName, i)
                        DocSynchronize(D)
                        DB.DBDoc.UpdateDocPriority(D.ID, D.PriorityID)
                        i += 1
                    Next
                    StdDocs.onFilterChanged()
                    PFrm.Dispose()
                End If
                Me.Cursor = Cursors.Default
            End If
            fEdit.Dispose()

        End Sub

        ''' <summary>
        ''' Shared comparer that orders the property columns shown in the multi-document editor.
        ''' </summary>
        Private Shared propIDComparer As New PropIDByTypeNameComparer
        ''' <summary>
        ''' Fills SelectedDocs with the selected grid documents in grid order and records their IDs
        ''' in CatList, which here holds document IDs. The editor gets ID and file-name columns plus
        ''' every property whose SmapType lies between 300 and 400 inclusive. AcceptChanges marks
        ''' the loaded table unchanged, so afterwards only rows the user edits report RowState
        ''' Modified to EditMSProcessing.
        ''' </summary>
        Private Sub EditMSPreparation(ByVal fEdit As DocumentPropertyEditor, ByVal SelectedDocs As MultiDocArray, ByVal tr As TableReport)
            Dim CatList As New List(Of Integer)
            fEdit.Icon = Me.ParentForm.Icon
            For i As Integer = 1 To flexSTD.Rows.Count - 1
                If flexSTD.Rows(i).Selected Then
                    Dim id_doc As Integer = CInt(flexSTD.Item(i, "id_doc"))
                    SelectedDocs.Add(StdDocs(id_doc))
                    CatList.Add(id_doc)
                End If
            Next

            tr.DAfilter.Add(DOCATTRIB.ID_DOC)
            tr.DAfilter.Add(DOCATTRIB.DOC_FN)

            For Each line As DictionaryEntry In DBCache.Properties
                Dim pdef As PropDef = DirectCast(line.Value, PropDef)
                If pdef.SmapType >= 300 AndAlso pdef.SmapType <= 400 Then
                    tr.Pfilter.Add(pdef.ID)
                End If
            Next
            tr.Pfilter.Sort(propIDComparer)

            SelectedDocs.UseViewIndex = True
            tr.DataSource = SelectedDocs
            fEdit.DataSource = tr
            fEdit.SortDocsByList(CatList)
            tr.Data.AcceptChanges()

        End Sub

        ''' <summary>
        ''' Collects each modified row keyed by document GUID, reading the document ID from column
        ''' 0. At the first read-only file a single question is asked: Yes (2) lets all read-only
        ''' documents through, No (1) skips them, and writable documents always pass. A row whose
        ''' document or file check fails is skipped.
        ''' </summary>
        Private Sub EditMSProcessing(ByVal tr As TableReport, ByVal SelectedDocs As MultiDocArray, ByRef afterparty As Hashtable)
            Dim msg_read_only As Integer = 0
            For Each DR As DataRow In tr.Data.Rows
                If DR.RowState = DataRowState.Modified Then

                    Dim is_ro As Boolean = False
                    Try
                        If SelectedDocs(CInt(DR(0))).StatusID = STATUS.DOC_RAW_NOT_GENERATED Then
                            is_ro = FileServer.IsReadOnly(DirectCast(SelectedDocs(CInt(DR(0))), StdDocument).SourceFP)
                        Else
                            is_ro = FileServer.IsReadOnly(SelectedDocs(CInt(DR(0))).FilePath)
                        End If
                    Catch ex As Exception
                        Continue For
                    End Try

                    If msg_read_only = 0 Then
                        If is_ro Then
                            If MessageBox.Show(AlleVia.Common.Singleton(Of AlleVia.Common.LRS).Instance("dbaEditReadOnly", "#<dbaEditReadOnly>"), _
                                               LogMan.strApp, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, CType(&H40000, MessageBoxOptions)) = DialogResult.Yes Then
                                msg_read_only = 2
                            Else
                                msg_read_only = 1
                            End If
                        End If
                    End If
                    If Not is_ro OrElse msg_read_only <> 1 Then
                        Dim E As String = SelectedDocs(CInt(DR(0))).GUIDVer.GUID
                        afterparty.Add(E, DR)
                    End If
                End If
            Next
        End Sub

        ''' <summary>
        ''' Applies one edited row to a database copy of the document found by GUID. Columns from 3
        ''' on are property IDs by name; others convert to -1 and are ignored. An existing value
        ''' with text, or a non-numeric entry, is compared and replaced as text (M8 to M10); an
        ''' existing value without text takes a numeric entry as both NumVal and StrVal (5 to 7). A
        ''' value not yet present is created as FreeForm only for a non-empty entry.
        ''' </summary>
        Private Function WriteChanges2Doc(ByVal Guid As String, ByVal Row As DataRow, ByVal table As DataTable) As StdDocument
            Dim Doc As StdDocument = StdDocument.DB_GetDOCByGUID(Guid)
            For i As Integer = 3 To table.Columns.Count - 1
                Dim p_id As Integer
                Try
                    p_id = CInt(table.Columns(i).ColumnName)
                Catch ex As Exception
                    p_id = -1
                End Try
                Dim v As I_Value = Doc.Properties.GetValue(p_id)
                Dim s As Object = Row.Item(i)
                If p_id > 0 Then
                    If Not v Is Nothing Then
                        Dim V_D As Double = 0
                        If v.StrVal.Length > 0 Or Not Double.TryParse(s.ToString, V_D) Then
                            If s.ToString <> v.StrVal Then
                                v.StrVal = s.ToString
                                Doc.Properties.RemoveVal(v.ID_Prop)
                                Doc.Properties.Add(v)
                            End If
                        Else
                            If Not String.IsNullOrEmpty(s.ToString) Then
                                If CDbl(s) <> v.NumVal Then
                                    v.NumVal = CDbl(s)
                                    v.StrVal = s.ToString
                                    Doc.Properties.RemoveVal(v.ID_Prop)
                                    Doc.Properties.Add(v)
                                End If
                            End If
                        End If
                    Else
                        If s.ToString.Length > 0 Then
                            Dim V2 As I_Value = New ValueDef
                            V2.StrVal = s.ToString
                            V2.ID_Prop = p_id
                            V2.ValFormat = AlleVia.Common.Streams.VAL_FORMAT.FreeForm
                            V2.ID_Doc = Doc.ID
                            Doc.Properties.Add(V2)
                        End If
                    End If
                End If

            Next
            Return Doc
        End Function

        ''' <summary>
        ''' Refreshes one edited document. For a generated document a missing file is synchronised
        ''' directly; otherwise the file is read into a temporary Category (read errors ignored),
        ''' the source path is copied to that category's document at -2 unless SourceFP is #, and
        ''' the category is synchronised. A raw document is read from its source file and
        ''' synchronised with its own GUID passed in catVInfo.
        ''' </summary>
        Private Sub DocSynchronize(ByVal Doc As StdDocument)
            If Doc.StatusID <> STATUS.DOC_RAW_NOT_GENERATED Then
                If Not Doc.FileExists Then
                    Doc.Synchronize()
                    Exit Sub
                End If
                Dim DestCat As New Category
                Dim changedstate As Boolean
                Try
                    DestCat.CheckVersion = True
                    DestCat.ReadSmapInfo(Doc.FilePath, changedstate, False, True, True)
                Catch ex As Exception

                End Try
                If Doc.SourceFP <> "#" Then
                    Dim genDoc As I_SMAPDocument = DestCat.GetISmapDoc(-2)
                    If Not genDoc Is Nothing Then
                        genDoc.SourceFP = Doc.SourceFP
                    End If
                End If
                DestCat.Synchronize(changedstate)
            Else
                Dim DestCat As New Category
                Dim changedstate As Boolean
                Dim catVInfo As New Dictionary(Of String, String)
                catVInfo.Add(Doc.GUIDVer.GUID, Doc.GUIDVer.GUID)
                Try
                    DestCat.CheckVersion = True
                    DestCat.ReadSmapInfo(Doc.SourceFP, changedstate, False, True, True)
                Catch ex As Exception

                End Try
                If Doc.SourceFP <> "#" Then
                    Dim genDoc As I_SMAPDocument = DestCat.GetISmapDoc(-2)
                    If Not genDoc Is Nothing Then
                        genDoc.SourceFP = Doc.SourceFP
                    End If
                End If
                DestCat.Synchronize(changedstate, catVInfo)
            End If
        End Sub

        ''' <summary>
        ''' Opens each selected generated document whose file exists; the CAD connection is made
        ''' only for supported extensions, while DocumentOpen is called either way. Raw documents
        ''' are skipped, a missing file gets a message, and any exception ends the loop with an
        ''' error message; the CAD link is disconnected in every case.
        ''' </summary>
        Public Sub OpenDoc()
            Application.DoEvents()
            Try
                FindForm.Cursor = Cursors.WaitCursor
                Dim D As DBDocument
                Dim r As Integer
                For r = 1 To flexSTD.Rows.Count - 1
                    If flexSTD.Rows(r).Selected Then
                        D = StdDocs.Item(CInt(flexSTD.Item(r, "id_doc")))
                        If D.StatusID <> STATUS.DOC_RAW_NOT_GENERATED Then
                            If FileServer.FileExists(CType(D, FileDocument).FilePath) Then
                                If CadServer.CADMan.IsExtensionSupported(D.Extension) Then
                                    CadServer.CADMan.Connect(True)
                                End If
                                CadServer.CADMan.DocumentOpen(CType(D, FileDocument).FilePath)
                            Else
                                MessageBox.Show(AlleVia.Common.Singleton(Of AlleVia.Common.LRS).Instance("strFileNotExists", "#<strFileNotExists>"), _
                                                LogMan.strApp, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, CType(&H40000, MessageBoxOptions))
                            End If
                        End If
                    End If
                Next
            Catch ex As Exception
                MessageBox.Show(AlleVia.Common.Singleton(Of AlleVia.Common.LRS).Instance("strErrOpen", "#<strErrOpen>"), _
                                LogMan.strApp, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, CType(&H40000, MessageBoxOptions))
            Finally
                CadServer.CADMan.Disconnect()
                FindForm.Cursor = Cursors.Default
            End Try
        End Sub

        ''' <summary>
        ''' Generates the selected documents in one progress run, with errors routed to the admin
        ''' error list, then refreshes preview and menus and reactivates the parent form.
        ''' </summary>
        Public Sub GenerateDoc()
            Dim selArray As New MultiDocArray

            Application.DoEvents()
            FindForm.Cursor = Cursors.WaitCursor

            Dim r As Integer
            For r = 1 To flexSTD.Rows.Count - 1
                If flexSTD.Rows(r).Selected Then
                    selArray.Add(StdDocs.Item(CInt(flexSTD.Item(r, "id_doc"))))
                End If
            Next
            StdDocs.EventRememberStart()
            Dim pFrm As New frmProgress("", INI.bLog, INI.sLogPath)
            AddHandler pFrm.StartErrShowList, AddressOf frmAdmin.StartErrShowList
            pFrm.Generate_Docs(selArray)
            pFrm.Dispose()
            StdDocs.EventRememberEnd()

            onAfterFlexRowColl()
            FindForm.Cursor = Cursors.Default
            ParentForm.Activate()
        End Sub

        ''' <summary>
        ''' Re-reads each selected generated document from its file into a temporary Category and
        ''' synchronises it, the same steps DocSynchronize takes; a missing file is synchronised
        ''' directly, raw documents are skipped, and a failure affects only its own document. The
        ''' grid refreshes when anything was selected.
        ''' </summary>
        Public Sub UpdateDoc()
            Application.DoEvents()
            FindForm.Cursor = Cursors.WaitCursor

            Dim D As StdDocument
            Dim selArray As New DBDocArray
            Dim r As Integer
            For r = 1 To flexSTD.Rows.Count - 1
                If flexSTD.Rows(r).Selected Then
                    selArray.Add(StdDocs.Item(CInt(flexSTD.Item(r, "id_doc"))))
                End If
            Next

            For Each line As DictionaryEntry In selArray
                Try
                    D = DirectCast(line.Value, StdDocument)
                    If D.StatusID <> STATUS.DOC_RAW_NOT_GENERATED Then
                        If Not D.FileExists Then
                            D.Synchronize()
                            Continue For
                        End If
                        Dim DestCat As New Category
                        Dim changedstate As Boolean
                        Try
                            DestCat.CheckVersion = True
                            DestCat.ReadSmapInfo(D.FilePath, changedstate, False, True, True)
                        Catch ex As Exception

                        End Try
                        If D.SourceFP <> "#" Then
                            Dim genDoc As I_SMAPDocument = DestCat.GetISmapDoc(-2)
                            If Not genDoc Is Nothing Then genDoc.SourceFP = D.SourceFP
                        End If
                        DestCat.Synchronize(changedstate)
                    End If
                Catch ex As Exception

                End Try
            Next

            If selArray.Count > 0 Then
                StdDocs.onFilterChanged()
            End If


            selArray = Nothing

            FindForm.Cursor = Cursors.Default
        End Sub

        ''' <summary>
        ''' Deletes the selected documents, lowers the selected node's count by the number actually
        ''' deleted and recomputes the counts; SelectedIDCat must be set.
        ''' </summary>
        Public Sub RemoveDoc(ByVal delete As Boolean)
            FindForm.Cursor = Cursors.WaitCursor

            Dim count As Integer = DeleteItems(mnuFxDelete.Text, flexSTD, delete, StdDocs)
            DecreaseSelCnode(count)
            countChanged()

            FindForm.Cursor = Cursors.Default
        End Sub

        ''' <summary>
        ''' Opens the custom-property dialog for the selected documents and reloads the category on
        ''' OK; with nothing selected it returns at once.
        ''' </summary>
        Public Sub AddCustomProps()
            Dim ids As New List(Of Integer)
            For Each r As C1.Win.C1FlexGrid.Row In flexSTD.Rows
                If r.Selected Then
                    ids.Add(CInt(r("id_doc")))
                End If
            Next
            If ids.Count = 0 Then Exit Sub

            Dim ap As New frmAddCustomProps
            ap.Mode = frmAddCustomProps.AddingMode.Documents
            ap.Ids = ids
            If ap.ShowDialog(Me) = DialogResult.OK Then
                LoadCatNode(SelectedIDCat)
            End If
            ap.Dispose()


        End Sub

        ''' <summary>
        ''' Selection changes also recompute the grid menu on their own, apart from the preview
        ''' refresh.
        ''' </summary>
        Private Sub flexSTD_SelChange(ByVal sender As System.Object, _
                                      ByVal e As System.EventArgs) Handles flexSTD.SelChange
            SetFlexPopupMenu()
        End Sub

#End Region

#Region " Text search "

        ''' <summary>
        ''' Runs a database search, replacing earlier results, and jumps to the first hit. Returns
        ''' the number of matching documents; with 0, the group index and group list keep their old
        ''' values.
        ''' </summary>
        Friend Function FindFirst(ByVal query As String, ByVal wholeWord As Boolean, ByVal caseSens As Boolean) As Integer

            Me.FindForm.Cursor = Cursors.WaitCursor

            Try
                If FindDocs IsNot Nothing Then
                    FindDocs.Clear()
                    FindDocs = Nothing
                End If

                FindDocs = FindManagerControl.FindDocumentsInDB(query, wholeWord, caseSens)

                FindCats = FindDocs.Values.Distinct.ToArray

            Finally
                Me.FindForm.Cursor = Cursors.Default
            End Try

            If FindDocs.Count = 0 Then Return 0

            FindIndex = 0
            FindCatDocs = New List(Of Integer)

            FindNext(False)

            Return FindDocs.Count
        End Function

        ''' <summary>
        ''' Selects the next hit. While the current group has unselected documents, the next one is
        ''' taken; otherwise, or with skipGroup, the index moves on cyclically (with 3 groups: 1, 2,
        ''' 3, 1) and the group code is split into category ID and version, 120000000003 giving ID
        ''' 12 and version 3. Returns the 1-based group index, or -1 without results.
        ''' </summary>
        Friend Function FindNext(Optional ByVal skipGroup As Boolean = False) As Integer
            If FindDocs Is Nothing Then Return -1
            If FindDocs.Count = 0 Then Return -1

            Dim res As Integer
            If FindCatDocs.Count = 0 Or skipGroup Then
                Dim lookupcat As Long
                FindIndex += 1
                If FindIndex > FindCats.Count Then FindIndex = 1
                lookupcat = FindCats(FindIndex - 1)
                ' The split holds for version parts below 5000000000, since / divides in floating
                ' point and CInt rounds to the nearest whole number.
                FindCatID = CInt(lookupcat / 10000000000)
                FindCatVer = CInt(lookupcat - FindCatID * 10000000000L)

                FindCatDocs = (From pair As KeyValuePair(Of DBDocument, Long) In FindDocs Where pair.Value = lookupcat Select pair.Key.ID).ToList
            End If

            ' The selected ID is dropped from the group so the following call picks another; a
            ' result of 0 or less leaves the list unchanged.
            res = FindSelectDoc(FindCatDocs.ToArray)
            If res > 0 Then
                FindCatDocs.Remove(res)
            End If

            Return FindIndex
        End Function

        ''' <summary>
        ''' Returns the branch text of a loaded category, or the bare ID as text when the dictionary
        ''' does not hold it.
        ''' </summary>
        Public Function GetCatBranch(ByVal id_cat As Integer) As String
            If cats IsNot Nothing AndAlso cats.Contains(id_cat) Then
                Return cats(id_cat).Branch
            Else
                Return id_cat.ToString
            End If
        End Function

        ''' <summary>
        ''' Selects the tree node for the current group's category and version, then the given
        ''' documents in the grid; returns -1 when the node is not found, otherwise the grid's
        ''' result.
        ''' </summary>
        Friend Function FindSelectDoc(ByVal doc_ids As Integer()) As Integer
            Dim C As CatNode = tvwCat.SelectNode(FindCatID, FindCatVer)
            If C IsNot Nothing Then
                Return flexSTD.SelectDoc(doc_ids)
            Else
                Return -1
            End If

        End Function

#End Region

    End Class

End Namespace
