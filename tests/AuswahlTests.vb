' Die Aufgaben von frmAuswahl, hinter der Lizenzprüfung, wie das Programm sie verbindet.
Public Class AuswahlTests
    Implements IDisposable

    ''' <summary>
    ''' 'Wind' is a title and is also part of the performer 'Wind Trio', so the searches below can
    ''' tell title matches from performer matches.
    ''' </summary>
    Private Const Titel As String = "INSERT INTO tblAuswahl (Titel, Pfad, Interpret) VALUES ('Wind', '/m', 'Anna'), ('Abend', '/m', 'Berg'), ('Zug', '/m', 'Wind Trio');"

    ' Auch die Dialoge, die frmAuswahl gehören: Monos Finalizer eines Dialogs stürzt sonst über sein
    ' schon freigegebenes Hauptfenster.
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each Dialog In Formulare.frmAuswahl.OwnedForms
            Dialog.Dispose()
        Next
        ' Assigning Nothing to a My.Forms default instance disposes it, so the next test's
        ' Hauptfenster gets a new frmAuswahl.
        Formulare.frmAuswahl = Nothing
        Formulare.frmTabelle = Nothing
        ' Handles the window messages left pending by the disposals before the next test opens its
        ' forms.
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub LeereTitelsucheZeigtAlleTitelNachTitel()
        Dim frm = Hauptfenster(Titel)
        frm.txtSearch.Text = "x"
        ' Clearing only after typing makes the text really change, because setting "" on an empty
        ' TextBox raises no TextChanged.
        frm.txtSearch.Text = ""
        ' All three rows are expected, sorted by title (Abend, Wind, Zug) rather than in insertion
        ' order.
        Assert.Equal("Abend|Berg;Wind|Anna;Zug|Wind Trio", Zeilen(frm.C1TrueDBGrid1))
    End Sub

    <Fact>
    Public Sub TitelsucheFindetTitelInJederSchreibweiseUndLeertDieInterpretsuche()
        Dim frm = Hauptfenster(Titel)
        frm.txtSearchI.Text = "Berg"
        frm.txtSearch.Text = "wIN"
        ' Starting a title search is expected to clear the performer search typed just before.
        Assert.Equal("", frm.txtSearchI.Text)
        ' 'wIN' matches the title Wind in any case but must not match the performer Wind Trio.
        Assert.Equal("Wind|Anna", Zeilen(frm.C1TrueDBGrid1))
    End Sub

    <Fact>
    Public Sub InterpretsucheFindetInterpretUndTitelUndLeertDieTitelsuche()
        Dim frm = Hauptfenster(Titel)
        frm.txtSearch.Text = "Zug"
        frm.txtSearchI.Text = "wind"
        Assert.Equal("", frm.txtSearch.Text)
        ' The performer search 'wind' is expected to find Wind by Anna through its title and Zug
        ' by Wind Trio through its performer.
        Assert.Equal("Wind|Anna;Zug|Wind Trio", Zeilen(frm.C1TrueDBGrid1))
    End Sub

    <Fact>
    Public Sub NeuLadenLiestMp3UndWavEinesOrdners()
        Dim frm = Hauptfenster(Titel)
        Dim Ordner = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(IO.Path.Combine(Ordner, "Rock"))
        IO.File.WriteAllBytes(IO.Path.Combine(Ordner, "eins.mp3"), Mp3("Sommer", "Kai"))
        IO.File.WriteAllBytes(IO.Path.Combine(Ordner, "zwei.mp3"), Mp3("Sommer", "Kai"))
        IO.File.WriteAllBytes(IO.Path.Combine(Ordner, "Rock", "drei.MP3"), Mp3("Nacht", "Max"))
        IO.File.WriteAllBytes(IO.Path.Combine(Ordner, "vier.mp3"), Mp3("Nachtzug", "Max"))
        IO.File.WriteAllBytes(IO.Path.Combine(Ordner, "ohne.mp3"), {1, 2, 3})
        IO.File.WriteAllBytes(IO.Path.Combine(Ordner, "ton.wav"), {1, 2, 3})
        ' Two files with the same tag, one file in a subfolder with an upper-case extension, an
        ' untagged mp3, a wav and a tagged txt file.
        IO.File.WriteAllBytes(IO.Path.Combine(Ordner, "text.txt"), Mp3("Text", "Tom"))

        ' "falsch" goes into the password box. "OK" then confirms the error message.
        Dim Dialoge As New Dialoge("falsch", "OK")
        frm.cmdNeuLaden.PerformClick()
        Assert.Equal("Eingabe / Falsches Kennwort!", Dialoge.Ende())
        ' After a wrong password, the three seeded rows must still be in tblAuswahl.
        Assert.Equal(3L, Abfrage("SELECT COUNT(*) FROM tblAuswahl"))

        ' The answers are the password, the folder to select, "Yes" to the question that follows,
        ' and "OK" to the final message.
        Dialoge = New Dialoge("Test-Kennwort", Ordner, "Yes", "OK")
        frm.cmdNeuLaden.PerformClick()
        Assert.EndsWith("Alle Titel geladen!", Dialoge.Ende())
        ' The seeded titles are gone and the two Sommer files give one row. The txt file is
        ' skipped, and untagged files show their file name with no performer. Rows are sorted by
        ' title without regard to case, so ohne.mp3 comes after Nachtzug.
        Assert.Equal("Nacht|Max;Nachtzug|Max;ohne.mp3|;Sommer|Kai;ton.wav|", Zeilen(frm.C1TrueDBGrid1))
        ' Column 2 holds the folder, so Nacht in row 0 shows the Rock subfolder.
        Assert.Equal(Ordner & "/Rock", frm.C1TrueDBGrid1.Columns(2).CellText(0))
        Assert.Equal(Ordner, frm.C1TrueDBGrid1.Columns(2).CellText(1))
    End Sub

    ' Ein paar Bytes Ton und ein ID3v1-Tag (128 Bytes) mit Titel und Interpret.
    Private Function Mp3(Titel As String, Interpret As String) As Byte()
        ' Ten zero bytes of sound, then 3 + 30 + 30 + 65 = 128 bytes: "TAG", the title and the
        ' performer each padded with NUL to 30, and 65 NULs for the remaining fields.
        Return New Byte(9) {}.Concat(Text.Encoding.ASCII.GetBytes("TAG" & Titel.PadRight(30, ChrW(0)) & Interpret.PadRight(30, ChrW(0)) & New String(ChrW(0), 65))).ToArray()
    End Function

    <Fact>
    Public Sub KlickAufEineZeileFragtUndUebernimmtDenTitel()
        Dim frm = Hauptfenster(Titel)
        frm.txtSearch.Text = "x"
        frm.txtSearch.Text = ""
        Dim Dialoge As New Dialoge("JA", "NEIN")
        ' With the search cleared, rows are sorted by title, so row 2 is Zug and row 0 is Abend.
        Klicken(frm, 2)
        Klicken(frm, 0)
        ' Each click is expected to ask with the row's title. Only Zug, answered JA, is stored,
        ' with title, path and performer from grid columns 1 to 3.
        Assert.Equal("Zug / Abend", Dialoge.Ende())
        Assert.Equal("Zug|/m|Wind Trio", Abfrage("SELECT group_concat(Titel || '|' || Pfad || '|' || Interpret, ';') FROM tblAusgesucht"))

        ' Without the table the INSERT fails, so the click must end in TitelAuswahl's error
        ' message, which "OK" closes.
        Abfrage("DROP TABLE tblAusgesucht")
        Dialoge = New Dialoge("JA", "OK")
        Klicken(frm, 1)
        Assert.Equal("Wind / Fehler beim übernehmen des Titels!", Dialoge.Ende())
        Assert.False(Formulare.frmAbfrage.Visible)
    End Sub

    ' Ein echter Mausklick auf die Titel-Spalte einer Zeile des Grids.
    Private Sub Klicken(frm As frmAuswahl, Zeile As Integer)
        ' Row positions are 50 pixels apart below a 70-pixel top at x 300; for example, row 2
        ' gives y 170.
        Dim Punkt = frm.C1TrueDBGrid1.PointToScreen(New Drawing.Point(300, 70 + Zeile * 50))
        ' xdotool moves the real pointer and clicks, so the grid's MouseDown and current-cell
        ' change run as they would for a user.
        Diagnostics.Process.Start("xdotool", "mousemove " & Punkt.X & " " & Punkt.Y & " click 1").WaitForExit()
        ' Waits, at most 15 seconds, until the clicked row is current and frmAbfrage is no longer
        ' visible.
        Warten(Function() frm.C1TrueDBGrid1.Bookmark = Zeile AndAlso Not Formulare.frmAbfrage.Visible)
    End Sub

    <Fact>
    Public Sub AusgesuchteTitelNurMitKennwort()
        ' The rows are seeded straight into tblAusgesucht. Zug gets the lower ID, and frmTabelle
        ' orders by ID.
        Dim frm = Hauptfenster("INSERT INTO tblAusgesucht (Titel, Pfad, Interpret) VALUES ('Zug', '/m', 'Wind Trio'), ('Abend', '/m', 'Berg');")
        Dim Dialoge As New Dialoge("falsch")
        frm.cmdAusgesucht.PerformClick()
        Dialoge.Ende()
        ' A wrong password must keep frmTabelle hidden.
        Assert.False(Formulare.frmTabelle.Visible)

        Dialoge = New Dialoge("Test-Kennwort")
        frm.cmdAusgesucht.PerformClick()
        Dialoge.Ende()
        Assert.True(Formulare.frmTabelle.Visible)
        ' The expected order Zug, Abend follows ID rather than title.
        Assert.Equal("Zug|Wind Trio;Abend|Berg", Zeilen(Formulare.frmTabelle.C1TrueDBGrid1))
    End Sub
End Class
