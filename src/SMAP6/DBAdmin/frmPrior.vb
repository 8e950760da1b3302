' Lets the user view and edit a priority table in a grid. OnLoad fetches the report from
' Document.PriorityDisp and binds its data, and LoadGrid shows only the column for the database
' language. UpdateToDB rebuilds the stored table from the grid and then reloads PriorityDisp.
' Closing always saves the form's layout, but saves the priority checkbox only on OK.
Namespace SMAP6.DBAdmin
Public Class frmPrior
    Inherits System.Windows.Forms.Form

    Private d As Document.TableReport
    Private pHelp As AlleVia.SMAP.Utilities.Help

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer
        InitializeComponent()

        AlleVia.SMAP.Base.FormSet.GetSet(Me)
        Me.chbUsePrior.Checked = Base.Settings.UsePriority
        btnHelp.Text = AlleVia.Common.Singleton(Of AlleVia.Common.LRS).Instance.Item("btnHelp", "#<btnHelp>")
    End Sub

#End Region

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        d = Document.PriorityDisp.Report(True)
        C1FlexGrid1.DataSource = d.Data
        LoadGrid(d.Data, Base.Core.DbLanguage)
    End Sub

    Private Sub LoadGrid(ByVal t As DataTable, ByVal lng As AlleVia.Common.Language)
        C1FlexGrid1.DataSource = t
        ' The id column is left visible but locked, so edits stay in the value columns.
        C1FlexGrid1.Cols("HZ").Visible = False
        C1FlexGrid1.Cols("id").AllowEditing = False
        ' Each supported language needs a column named by its CStr value, and only the one equal
        ' to lng stays visible.
        For Each lg As AlleVia.Common.Language In AlleVia.SMAP.Base.Settings.SupportedLanguages
            C1FlexGrid1.Cols(CStr(lg)).Visible = (lg = lng)
        Next
    End Sub

    Public Sub UpdateToDB()
        ' The table is emptied first, so the grid content becomes its whole content.
        AlleVia.SMAP.Base.DB.Administrative.Truncate(Base.TBLNames.PrTab)
        ' Exactly rows 0 through 9 are written, whatever the grid's row count.
        For i As Integer = 0 To 9
            ' From index 2 on, each column is stored as one entry keyed by the row's id and the
            ' column name, hidden columns included.
            For j As Integer = 2 To C1FlexGrid1.Cols.Count - 1
                AlleVia.SMAP.Base.DB.Administrative.AddPriority(Me.C1FlexGrid1.Item(i, "id"), Me.C1FlexGrid1.Cols(j).Name, Me.C1FlexGrid1.Item(i, j))
            Next
        Next
        AlleVia.SMAP.Document.PriorityDisp.Reload()
    End Sub

    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        AlleVia.SMAP.Base.FormSet.SaveSet(Me)
        If Me.DialogResult = Windows.Forms.DialogResult.OK Then
            Base.Settings.UsePriority = Me.chbUsePrior.Checked
            Base.Settings.SaveSettings()
        End If
    End Sub

#Region "Help"

    Private Sub ShowHelp()
        Try
            ' The help object is created on first use and reused afterwards.
            If pHelp Is Nothing Then pHelp = New AlleVia.SMAP.Utilities.Help
            pHelp.ShowHelp(Me, "DBA_Priorities.htm")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ShowHelp()
    End Sub

    Private Sub frmPrior_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        ShowHelp()
    End Sub
#End Region

End Class
End Namespace
