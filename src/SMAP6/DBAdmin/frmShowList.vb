Namespace SMAP6.DBAdmin
Public Class frmShowList

    Public Sub LoadData(ByRef data As Dictionary(Of String, String))
        ' Keeps only the header row, dropping rows from an earlier load.
        flexList.Rows.Count = 1
        Dim vals() As String
        For Each val In data.Values
            ' Keys are ignored; tabs split each value into cells, e.g. "a.db" & vbTab & "locked"
            ' fills Path and Message.
            vals = val.Replace(vbNewLine, " ").Split(vbTab.ToCharArray)

            flexList.AddItem(vals)
        Next

        flexList.AutoSizeCols()
    End Sub

    Private Sub mnuCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopy.Click
        copyDataToclpb(flexList)
    End Sub
    Private Sub copyDataToclpb(ByVal g As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim clpb As String

        For row As Integer = g.Selection.r1 To g.Selection.r2
            For col As Integer = g.Selection.c1 To g.Selection.c2
                clpb = clpb & If(CStr(g(row, col)), "").Replace(vbNewLine, " ") & vbTab
            Next col
            clpb = clpb & vbNewLine
        Next row

        If clpb = "" Then
            Exit Sub
        End If
        Clipboard.SetDataObject(clpb)

    End Sub
End Class
End Namespace
