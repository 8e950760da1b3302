Imports System.IO
Imports System.Windows.Forms
Imports AlleVia.Common.Streams
Imports AlleVia.SMAP.Base
Imports AlleVia.SMAP.Base.Cad
Imports AlleVia.SMAP.Base.DB
Imports AlleVia.SMAP.DBAdmin
Imports C1.Win.C1FlexGrid
Imports Tests
Imports Tests.MainWindow
Imports Xunit

' The tests share the static settings (catalogue name, folders): one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The VB settings dialogs (frmProps, frmPrior) run from the main window behind the licence check, on a
''' fresh catalogue whose category Bolts has two parts with the properties Length and Thread.
''' </summary>
Public Class SettingsDialogsTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own fresh catalogue, which Dispose releases when the test ends.
    ''' </summary>
    Private ReadOnly db As New TestCatalogue("dbadmin_catjobs_vb")

    ''' <summary>
    ''' Builds the two Bolts parts, M8x20.prt and M8x30.prt, under the standard folder and registers
    ''' them in the catalogue before any test runs.
    ''' </summary>
    Public Sub New()
        Dim files As New List(Of String)
        For Each mm In {"20", "30"}
            ' Both parts share the branch and GUID and differ only in the Length value of their
            ' single variant.
            Dim s As New SMAPStream With {.Branch = "Bolts", .GUID = "g-Bolts", .Version = 1}
            s.Properties.Add(New SMAPProp With {.GUID = "p-len", .Name = "Length", .Class = PROP_CLASS.INPUT, .Format = VAL_FORMAT.FreeForm})
            s.Properties.Add(New SMAPProp With {.GUID = "p-thr", .Name = "Thread", .Class = PROP_CLASS.INPUT, .Format = VAL_FORMAT.FreeForm})
            ' Variant values are keyed by property GUID, not by name.
            s.Variants.Add(New Dictionary(Of String, String) From {{"p-len", mm}, {"p-thr", "M8"}})
            files.Add(Path.Combine(Settings.StandardFolder, "Bolts", "M8x" & mm & ".prt"))
            CadServer.CADMan.GeneratePart(files.Last(), s, Nothing, "Steel")
        Next
        ' Both generated files are registered in one call after the loop.
        TestCatalogue.RegisterFiles(files.ToArray())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        db.Dispose()
    End Sub

    ''' <summary>Clicks the item and lets answer fill in and close the dialog it opens.</summary>
    Private Shared Sub Run(item As DevComponents.DotNetBar.BaseItem, answer As Action(Of Form))
        ' The click is raised inside the Dialogs scope, so the answer runs on the dialog the click
        ' opens.
        Using New Dialogs(answer)
            item.RaiseClick()
        End Using
    End Sub

    <Fact>
    Public Sub TickedPropertiesBecomeTheGridColumnsAndFullPathShowsThePathColumn()
        Using f = MainWindow.Open()
            f.cmbShowItems.SelectedIndex = 2 ' selected properties
            Run(f.btnSelectedProperties, Sub(d)
                                                Dim g = Find(Of C1FlexGrid)(d, "flexProp")
                                                ' The loop starts after the fixed rows and ticks
                                                ' only the Length row, leaving Thread unselected.
                                                For r = g.Rows.Fixed To g.Rows.Count - 1
                                                    If CStr(g(r, "Name")) = "Length" Then g(r, "selected") = True
                                                Next
                                                ' Ticking this box is what should make the full-path
                                                ' column visible.
                                                Find(Of CheckBox)(d, "chbUsePath").Checked = True
                                                Find(Of Button)(d, "btnOk").PerformClick()
                                            End Sub)
            Dim grid = f.ctrSTD.flexSTD
            Dim shown = grid.Cols.Cast(Of Column)().Where(Function(c) c.Visible).ToArray()
            ' The path column is matched by its name and Length by its caption, in display order:
            ' path first.
            Assert.Equal({"DOC_filepath", "Length"}, shown.Select(Function(c) If(c.Caption = "Length", c.Caption, c.Name)))
            ' The first data row is the M8x20 part, so the expected cells are its full path and
            ' "20".
            Assert.Equal({Path.Combine(Settings.StandardFolder, "Bolts", "M8x20.prt"), "20"}, shown.Select(Function(c) grid(grid.Rows.Fixed, c.Index)))
            Assert.True(INI.bShowFullPath)
            ' The saved property list holds the GUID "p-len", not the name Length.
            Assert.Equal({"p-len"}, INI.PropList.Cast(Of String)())
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub PriorityNamesAndTheirUseAreSavedToTheCatalogueAndSettings()
        Dim lang As String = CInt(Core.DbLanguage).ToString()
        Using f = MainWindow.Open()
            Run(f.btnPriorities, Sub(d)
                                        Dim g = Find(Of C1FlexGrid)(d, "C1FlexGrid1")
                                        g(3, lang) = "High"
                                        Find(Of CheckBox)(d, "chbUsePrior").Checked = True
                                        Find(Of Button)(d, "btnOK").PerformClick()
                                    End Sub)
            ' The part-priority menu should show the new name at sub-item index 2.
            Assert.Equal("High", f.btnSetPartPriority.SubItems(2).Text)
            f.Close()
        End Using
        ' These checks run after the window has closed, so they test what was persisted rather
        ' than what the form holds.
        Assert.Equal("High", BaseDB.Scalar("SELECT name FROM priority WHERE id=3 AND lang=@p0", lang))
        Assert.Equal("High", AlleVia.SMAP.Document.PriorityDisp.Report(False).Data.Rows(3)("HZ"))
        ' Ticking chbUsePrior in the dialog should turn this setting on.
        Assert.True(Settings.UsePriority)
    End Sub
End Class
