Module modAllgemein
    Public SerienNr As String
    Public Test As String
    Public SuchKz As String
    Public SQLText As String
    Public IhreWahl As MsgBoxResult

    'Variablendefinitionen OLE-DB (Musik-Datenbank)
    Public dbOleDb As OleDb.OleDbConnection
    Public daMusikAuswahl As OleDb.OleDbDataAdapter
    Public ds_MusikAuswahl As DataSet
    Public dt_MusikAuswahl As DataTable
    Public dv_MusikAuswahl As DataView

    ' -1: Datum1 liegt vor Datum2, 0: derselbe Tag, 1: Datum1 liegt danach
    Public Function compareDate(ByVal Datum1 As Date, ByVal Datum2 As Date) As Integer
        Return Date.Compare(Datum1.Date, Datum2.Date)
    End Function

    ' Datum als SQL-Server-Literal, das in jeder Sprache gleich gelesen wird
    Public Function changeDateSQL(ByVal Datum As Date) As String
        Return "'" & Datum.ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture) & "'"
    End Function

    Public Function GetComputerName() As String
        Return My.Computer.Name
    End Function

    ' Ersetzt die Zeichen, die den SQL-Text oder die LIKE-Suche stören; Ordner-Trennzeichen bleiben
    Public Function Clean_DB_Name(ByVal Name As String, ByVal Ersatz As String) As String
        For Each Zeichen As String In {"'", "%", "_", "["}
            Name = Name.Replace(Zeichen, Ersatz)
        Next
        Return Name
    End Function

    ' Speichert den im Grid von frmAuswahl gewählten Titel in tblAusgesucht
    Public Sub TitelAuswahl()
        Try
            Dim Zeile As Integer = frmAuswahl.C1TrueDBGrid1.Bookmark
            Dim cmd As New OleDb.OleDbCommand
            cmd.Connection = dbOleDb
            cmd.CommandText = "INSERT INTO tblAusgesucht (Titel, Pfad, Interpret) VALUES(?, ?, ?)"
            For Each Spalte As Integer In {1, 2, 3}
                cmd.Parameters.AddWithValue("?", frmAuswahl.C1TrueDBGrid1.Columns(Spalte).CellText(Zeile))
            Next
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show("Fehler beim übernehmen des Titels!")
        End Try
    End Sub
End Module
