Namespace SMAP6.DBAdmin
Public Class frmProps
    Inherits System.Windows.Forms.Form
    Dim repprop As New AlleVia.SMAP.Document.TableReportProps
    Private pHelp As AlleVia.SMAP.Utilities.Help
    ' The program's INI.PropList (GUIDs of the selected properties, edited in place) and INI.bShowFullPath: handed in before ShowDialog, read after.
    Public PropList As New OrderedGuidSet
    Public bShowFullPath As Boolean

    Sub New()

        ' Этот вызов является обязательным для конструктора форм Windows.
        InitializeComponent()
        ' Добавьте код инициализации после вызова метода InitializeComponent.
        FormSet.GetSet(Me)
        btnHelp.Text = AlleVia.Common.Singleton(Of AlleVia.Common.LRS).Instance("btnHelp", "#<btnHelp>")
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        chbUsePath.Checked = bShowFullPath
        repprop.Datasource = Document.DBCache.Properties
        INIT()
    End Sub
    Private Sub INIT()
        flexProp.DataSource = repprop

        flexProp.Cols("selected").Width = 30
        flexProp.Cols("Name").AllowEditing = False
        Dim proprow As Document.dsPropRep.PropRow
        For Each row As C1.Win.C1FlexGrid.Row In flexProp.Rows
            Try
                ' Rows without a usable smap_type or matching style keep the default style.
                row.Style = flexProp.Styles(CType(row("smap_type"), AlleVia.Common.Streams.PROP_CLASS).ToString)
            Catch ex As Exception

            End Try
        Next

        ' GUIDs in the saved list that are no longer among the properties are skipped.
        For Each proprow In repprop.Data
            proprow.Selected = PropList.Contains(CStr(proprow("id_guid")))
        Next
        repprop.Data.DefaultView.Sort = "Smap_type , Name"
    End Sub
    Private Sub saveProps()
        PropList.Clear()
        ' DefaultView carries the Smap_type, Name sort, so the GUIDs are saved in that order.
        For i As Integer = 0 To repprop.Data.DefaultView.Count - 1
            If CInt(repprop.Data.DefaultView(i)("Selected")) <> 0 Then
                PropList.Add(CStr(repprop.Data.DefaultView(i)("id_guid")))
            End If
        Next

    End Sub
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        ' The full-path choice is stored whether the dialog was confirmed or cancelled; the
        ' property list is stored only on OK.
        bShowFullPath = chbUsePath.Checked
        FormSet.SaveSet(Me)
        If Me.DialogResult = Windows.Forms.DialogResult.OK Then
            saveProps()
        End If
    End Sub

    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        ' The current ticks are written to PropList first, because INIT re-selects rows from
        ' that list after the rebind.
        saveProps()
        Base.DB.DBProp.CleanProperties()
        repprop.Rebind()
        INIT()

    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub ShowHelp()
        Try
            If pHelp Is Nothing Then pHelp = New AlleVia.SMAP.Utilities.Help
            pHelp.ShowHelp(Me, "DBA_Selected_Properties.htm")
        Catch ex As Exception

        End Try

    End Sub
    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ShowHelp()
    End Sub

    Private Sub frmProps_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        ShowHelp()
    End Sub
End Class
End Namespace
