Namespace SMAP6.DBAdmin
Public Class frmProps
    Inherits System.Windows.Forms.Form
    Dim repprop As New SMAP6.Document.TableReportProps
    Private pHelp As SMAP6.Utilities.Help

    Sub New()

        ' Этот вызов является обязательным для конструктора форм Windows.
        InitializeComponent()
        ' Добавьте код инициализации после вызова метода InitializeComponent.
        FormSet.GetSet(Me)
        chbUsePath.Checked = Base.INI.bShowFullPath
        btnHelp.Text = AlleVia.Common.Singleton(Of AlleVia.Common.LRS).Instance("btnHelp", "#<btnHelp>")
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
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

        For Each wPropID As Integer In INI.PropList
            proprow = repprop.Data.FindByid_prop(wPropID)
            ' Ids in the saved list that are no longer among the properties are skipped.
            If Not proprow Is Nothing Then proprow.Selected = True
        Next
        repprop.Data.DefaultView.Sort = "Smap_type , Name"
    End Sub
    Private Sub saveProps()
        INI.PropList.Clear()
        ' DefaultView carries the Smap_type, Name sort, so the ids are saved in that order.
        For i As Integer = 0 To repprop.Data.DefaultView.Count - 1
            If CInt(repprop.Data.DefaultView(i)("Selected")) <> 0 Then
                INI.PropList.Add(CInt(repprop.Data.DefaultView(i)("id_prop")))
            End If
        Next

    End Sub
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        ' The full-path choice is stored whether the dialog was confirmed or cancelled; the
        ' property list is stored only on OK.
        Base.INI.bShowFullPath = chbUsePath.Checked
        FormSet.SaveSet(Me)
        If Me.DialogResult = Windows.Forms.DialogResult.OK Then
            saveProps()
        End If
    End Sub

    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        ' The current ticks are written to INI.PropList first, because INIT re-selects rows from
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
            If pHelp Is Nothing Then pHelp = New SMAP6.Utilities.Help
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
