Imports System.ComponentModel
Imports System.Reflection
Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Hilfen
    Private Datei As String

    ' Die Standardinstanzen der Formulare des Programms (My.Forms).
    ReadOnly Property Formulare As Global.Musik_Auswahl.My.MyProject.MyForms
        Get
            Return Global.Musik_Auswahl.My.MyProject.Forms
        End Get
    End Property

    ' Führt SQL auf der Musik-Datenbank des Tests aus; gibt den ersten Wert des Ergebnisses zurück.
    Function Abfrage(Sql As String) As Object
        Using Verbindung As New SqliteConnection("Data Source=" & Datei)
            Verbindung.Open()
            Return New SqliteCommand(Sql, Verbindung).ExecuteScalar()
        End Using
    End Function

    ' frmAuswahl hinter der Lizenzprüfung: eine eigene Musik-Datenbank aus dem mitgelieferten Schema und
    ' dem gegebenen SQL, dbOleDb darauf, und das Fenster gezeigt ohne sein Load (die Lizenzprüfung).
    Function Hauptfenster(Sql As String) As frmAuswahl
        Datei = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".mdb")
        Abfrage(IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MusikAuswahl.sql")) & Sql)
        dbOleDb = Activator.CreateInstance(GetType(modAllgemein).GetField("dbOleDb").FieldType, "PROVIDER=Microsoft.Jet.OLEDB.4.0;Data Source=" & Datei)
        dbOleDb.Open()
        Dim frm = Formulare.frmAuswahl
        Dim Ereignisse = CType(GetType(Component).GetProperty("Events", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm), EventHandlerList)
        Dim Load = GetType(Form).GetField("LoadEvent", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        Ereignisse.RemoveHandler(Load, Ereignisse(Load))
        frm.Show()
        Return frm
    End Function

    ' Die Zeilen eines Grids als "Titel|Interpret", durch ";" getrennt.
    Function Zeilen(Grid As C1.Win.C1TrueDBGrid.C1TrueDBGrid) As String
        Return String.Join(";", Enumerable.Range(0, Grid.RowCount).Select(Function(i) Grid.Columns(1).CellText(i) & "|" & Grid.Columns(3).CellText(i)))
    End Function

    Sub Warten(Bis As Func(Of Boolean))
        Dim Ende = Now.AddSeconds(15)
        While Not Bis() AndAlso Now < Ende
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    ' Beantwortet die nächsten modalen Dialoge der Reihe nach wie ein Benutzer: ein Text kommt in das
    ' Eingabefeld oder wird als Ordner gewählt und mit OK bestätigt, sonst wird der Knopf mit dem Text geklickt.
    Class Dialoge
        Private ReadOnly Meldungen As New List(Of String)
        Private ReadOnly Antworten As Queue(Of String)
        Private WithEvents Uhr As New Timer With {.Interval = 100, .Enabled = True}
        Private Letzter As Form

        Sub New(ParamArray Antworten As String())
            Me.Antworten = New Queue(Of String)(Antworten)
        End Sub

        ' Wartet, bis alle Antworten gegeben und die Dialoge zu sind; gibt ihre Texte zurück (einer Meldung,
        ' sonst des ersten Labels).
        Function Ende() As String
            Warten(Function() Antworten.Count = 0 AndAlso Letzter Is Nothing)
            Uhr.Dispose()
            Return String.Join(" / ", Meldungen)
        End Function

        Private Sub Uhr_Tick(sender As Object, e As EventArgs) Handles Uhr.Tick
            If Letzter IsNot Nothing AndAlso Not Letzter.Visible Then Letzter = Nothing
            Dim Dialog = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal)
            If Dialog Is Nothing OrElse Dialog Is Letzter OrElse Antworten.Count = 0 Then Return
            Dim Felder = Dialog.Controls.OfType(Of TextBox)
            Dim Ordner = TryCast(Dialog.GetType().GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(Dialog), FolderBrowserDialog)
            Dim Knopf = Dialog.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text = If(Felder.Any() OrElse Ordner IsNot Nothing, "OK", Antworten.Peek()))
            If Knopf Is Nothing Then Dialog.Close() : Return   ' ein unerwarteter Dialog: der Test schlägt fehl, statt zu hängen
            Letzter = Dialog
            Dim Text = Dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            Meldungen.Add(If(Text Is Nothing, Dialog.Controls.OfType(Of Label).FirstOrDefault()?.Text, CStr(Text.GetValue(Dialog))))
            For Each Feld In Felder
                Feld.Text = Antworten.Peek()
            Next
            If Ordner IsNot Nothing Then Ordner.SelectedPath = Antworten.Peek()
            Antworten.Dequeue()
            Knopf.BeginInvoke(New Action(AddressOf Knopf.PerformClick))   ' nach dem Tick, der sonst Dialoge dahinter nicht sieht
        End Sub
    End Class
End Module
