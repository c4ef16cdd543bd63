''' <summary>
''' Whenever the form loads, it reads every row of tblAusgesucht over the shared connection dbOleDb
''' into a new table, ordered by ID, and shows that table in the grid.
''' </summary>
Public Class frmTabelle

    Private Sub frmTabelle_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim dt_Ausgesucht As New DataTable("tblAusgesucht")
        Dim daAusgesucht As New OleDb.OleDbDataAdapter("SELECT * FROM tblAusgesucht ORDER BY ID", dbOleDb)
        daAusgesucht.Fill(dt_Ausgesucht)
        C1TrueDBGrid1.DataSource = dt_Ausgesucht
    End Sub
End Class
