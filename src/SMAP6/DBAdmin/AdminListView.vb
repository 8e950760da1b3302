' A document list grid keyed by the id_doc column, styled as a borderless list with lavender
' alternate rows and list-box style row selection. It puts a document-type icon beside each row
' whenever the grid becomes visible, finishes initialising or is rebound, and then resizes the
' columns.
Imports SMAP6.Controls
Imports C1.Win.C1FlexGrid
Imports SMAP6.Document
Imports AlleVia.Common

Namespace SMAP6.DBAdmin
Public Class AdminListView
    Inherits DocumentListView

    Public Sub New()
        MyBase.New()
        overrideColType = True
        Me.IDColumnName = "id_doc"
        Me.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        ExtendLastCol = True

        FocusRect = FocusRectEnum.None
        SelectionMode = SelectionModeEnum.ListBox
        Styles("Normal").Border.Style = BorderStyleEnum.None
        Styles("Alternate").Border.Style = BorderStyleEnum.None
        Styles("Alternate").BackColor = Color.Lavender
    End Sub

    Protected Overrides Sub OnVisibleChanged(e As EventArgs)
        MyBase.OnVisibleChanged(e)

        loadIcons()

    End Sub

    ''' <summary>
    ''' Icons go into DOC_filepath when that column exists, otherwise into DOC_partname, otherwise
    ''' into column 0, which is iiCol's default. Any exception, such as a missing DOC_type column,
    ''' silently ends the loop, but AutoSizeCols still runs.
    ''' </summary>
    Public Sub loadIcons()
        Dim iiCol As Integer
        Dim iCols As ctrIconStorage = New ctrIconStorage
        If Cols.Contains("DOC_partname") Then iiCol = Cols("DOC_partname").Index
        If Cols.Contains("DOC_filepath") Then iiCol = Cols("DOC_filepath").Index

        Try
            ' Starts at row 1 to skip the header row.
            For i As Integer = 1 To Rows.Count - 1
                SetCellImage(i, iiCol, iCols.GetDocTypeIcon(Me(i, "DOC_type")))
            Next
        Catch ex As Exception

        End Try
        AutoSizeCols()
    End Sub

    Public Overrides Sub SetGrid()
        MyBase.SetGrid()
        loadIcons()


    End Sub

    Public Overrides Sub EndInit()
        MyBase.EndInit()
        loadIcons()
    End Sub

    Protected Overrides Sub OnBeginLoadData()
        MyBase.OnBeginLoadData()
        ' Cuts the grid back to two columns before new data loads, so columns added by an earlier
        ' load do not remain.
        Me.Cols.Count = 2
    End Sub

End Class
End Namespace
