' Shows a set of strings in a grid, one row per value, with each value split on tabs into columns
' after its line breaks become spaces. The m_LoadData overloads turn other string collections into
' a dictionary and pass it to LoadData. The context-menu Copy puts the selected cells on the
' clipboard as tab-separated text.
Namespace SMAP6.DBAdmin
Public Class frmShowList

    Public Sub LoadData(ByRef data As Dictionary(Of String, String))
        ' Keeps only the first row, so each load replaces earlier rows.
        flexList.Rows.Count = 1
        Dim vals() As String
        For Each v As String In data.Values
            ' For example, "a" & vbTab & "b" fills two cells.
            vals = v.Replace(vbNewLine, " ").Split(vbTab.ToCharArray)

            flexList.AddItem(vals)
        Next

        flexList.AutoSizeCols()
    End Sub
    ' The program's call forms: frmProgress's error collection and a StringLogger's entries.
    Public Sub m_LoadData(ByRef data As System.Collections.Specialized.StringDictionary)
        ' Only the values reach the grid, so the keys serve only to build the dictionary.
        LoadData(data.Cast(Of DictionaryEntry).ToDictionary(Function(e) CStr(e.Key), Function(e) CStr(e.Value)))
    End Sub
    Public Sub m_LoadData(ByRef data As AlleVia.SMAP.Base.StringLogger)
        LoadData(data.Entries)
    End Sub

    Private Sub mnuCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopy.Click
        copyDataToclpb(flexList)
    End Sub
    Private Sub copyDataToclpb(ByVal g As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim clpb As String

        ' The selection bounds are inclusive, and every cell gets a trailing tab.
        For row As Integer = g.Selection.r1 To g.Selection.r2
            For col As Integer = g.Selection.c1 To g.Selection.c2
                clpb = clpb & If(CStr(g(row, col)), "").Replace(vbNewLine, " ") & vbTab
            Next col
            clpb = clpb & vbNewLine
        Next row

        ' An unassigned String equals "" in VB, so an empty result leaves the clipboard as it was.
        If clpb = "" Then
            Exit Sub
        End If
        Clipboard.SetDataObject(clpb)

    End Sub
End Class
End Namespace
