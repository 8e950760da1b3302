Imports System.Collections.Specialized
Imports System.Data
Imports System.Windows.Forms
Imports AlleVia.SMAP.Base
Imports AlleVia.SMAP.Base.DB
Imports AlleVia.SMAP.Document
Imports C1.Win.C1FlexGrid
Imports SMAP6.DBAdmin
Imports Tests
Imports Tests.MainWindow
Imports Xunit

Public Class DialogsTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own fresh catalogue named "dbadmin_vbtests", which Dispose releases when
    ''' the test ends.
    ''' </summary>
    Private ReadOnly db As New TestCatalogue("dbadmin_vbtests")

    Public Sub Dispose() Implements IDisposable.Dispose
        db.Dispose()
    End Sub

    <Fact>
    Public Sub PriorityNamesEditedInTheGridReplaceTheStoredOnes()
        ' The priority table keys names by id and language, and the number of the current database
        ' language is used both as the SQL parameter and as the grid column key.
        Dim lang As String = CInt(Core.DbLanguage).ToString()
        BaseDB.Execute("INSERT INTO priority (id, lang, name) VALUES (3, @p0, 'Old'), (5, @p0, 'Gone')", lang)
        ' Reloading makes the cached priority names include the two inserted rows before the form
        ' reads them.
        PriorityDisp.Reload()
        Using f As New frmPrior()
            f.Show()
            Dim g = Find(Of C1FlexGrid)(f, "C1FlexGrid1")
            Assert.Equal("Old", g(3, lang))
            ' Three cases: id 3 is renamed, id 5 is cleared, and id 9, which was never stored,
            ' gets a new name.
            g(3, lang) = "High"
            g(5, lang) = Nothing
            g(9, lang) = "Low"
            f.UpdateToDB()
        End Using
        ' Only ids 3 and 9 should keep a non-null name, so the cleared id 5 drops out whether its
        ' row was deleted or set to null.
        Dim named = BaseDB.Select("SELECT id, name FROM priority WHERE lang=@p0 AND name IS NOT NULL ORDER BY id", lang)
        Assert.Equal({"3 High", "9 Low"}, named.Rows.Cast(Of DataRow).Select(Function(r) r("id") & " " & r("name")))
        Assert.Equal("High", PriorityDisp.Report(False).Data.Rows(3)("HZ"))
    End Sub

    <Fact>
    Public Sub CollectedErrorsAreListedAsPathAndMessage()
        Dim errs As New StringLogger()
        ' Only error-level entries added while the logger is registered are collected, and
        ' DeRegister in Finally stops it from collecting entries logged later.
        errs.Register(LogEvent.LV_ERRORS)
        Try
            Log.Add(LogEvent.LV_ERRORS, "/std/a.par", "locked")
            Log.Add(LogEvent.LV_ERRORS, "/std/b.par", "no stream")
        Finally
            errs.DeRegister()
        End Try
        Dim coll As New StringDictionary()
        coll.Add("1", "unexpected error")
        Using f As New frmShowList()
            Dim g = Find(Of C1FlexGrid)(f, "flexList")
            f.m_LoadData(errs)
            ' One fixed header row plus one row per logged error gives 1 + 2 = 3.
            Assert.Equal(3, g.Rows.Count)
            Assert.Equal({"/std/a.par", "locked", "/std/b.par", "no stream"}, {g(1, "Path"), g(1, "Message"), g(2, "Path"), g(2, "Message")})
            ' Loading the dictionary replaces the earlier rows, giving 1 + 1 = 2, and its only
            ' value appears in the Path column.
            f.m_LoadData(coll)
            Assert.Equal(2, g.Rows.Count)
            Assert.Equal("unexpected error", g(1, "Path"))
        End Using
    End Sub
End Class
