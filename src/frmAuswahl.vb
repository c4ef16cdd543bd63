Imports VB = Microsoft.VisualBasic
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb

Public Class frmAuswahl
    Private Structure MP3Info
        Public Titel As String
        Public Interpret As String
        Public Album As String
        Public Jahr As String
        Public Kommentar As String
        Public Genre As String
    End Structure
    Private PWD As String
    Private DoppeltVorh As String
    Private SuchAufruf As String
    Private FehlerAnz As Integer
    Private ServerOnline As Boolean
    Private letzteModulAuswahl As String
    Private letztesDatum As String
    Private LicenseAct As Boolean
    Private letzterComputerName As String

    'Variablendefinitionen OLE-DB
    Private dbLic As New OleDb.OleDbConnection()
    Private daLic As OleDb.OleDbDataAdapter
    Private LicCom As OleDb.OleDbCommand
    Private dbLicRead As OleDb.OleDbDataReader
    Private ds_tblLicense As DataSet
    Private dt_tblLicense As DataTable
    Private dv_tblLicense As DataView

    Private daLicMod As OleDb.OleDbDataAdapter
    Private LicModCom As OleDb.OleDbCommand
    Private dbLicModRead As OleDb.OleDbDataReader
    Private ds_tblLicenseMod As DataSet
    Private dt_tblLicenseMod As DataTable
    Private dv_tblLicenseMod As DataView

    Private Declare Function InternetGetConnectedState Lib "wininet.dll" _
    (ByRef lpdwFlags As Integer, ByVal dwReserved As Integer) As Boolean

    Private Const ERROR_SUCCESS As Integer = 0
    Private Const ERROR_INVALID_PARAMETER As Integer = 135

    Private Enum Flags
        INTERNET_CONNECTION_MODEM = 1
        INTERNET_CONNECTION_LAN = 2
        INTERNET_CONNECTION_PROXY = 4
        INTERNET_RAS_INSTALLED = 16
    End Enum

    Private Enum DialUpOptions
        INTERNET_DIAL_UNATTENDED = 32768
        INTERNET_DIAL_SHOW_OFFLINE = 16384
        INTERNET_DIAL_FORCE_PROMPT = 8192
    End Enum

    Private Declare Function InternetDial Lib "Wininet.dll" (ByVal hwndParent As IntPtr, _
                                        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)> ByRef lpszConnectoid As String, _
                                        ByVal dwFlags As Integer, ByRef lpdwConnection As Integer, _
                                        ByVal dwReserved As Integer) As Integer

    Private Declare Function InternetHangUp Lib "Wininet.dll" _
    (ByVal lpdwConnection As Integer, ByVal dwReserved As Integer) As Integer

    Private mlConnection As Integer

    ''' <summary>
    ''' Returns the ID3v1 tag stored in the last 128 bytes of a file. Field layout: bytes 0-2 "TAG",
    ''' 3-32 title, 33-62 artist, 63-92 album, 93-96 year, 97-126 comment, 127 genre. If the file is
    ''' missing, has no "TAG" marker, or is shorter than 128 bytes, the result has every field left
    ''' as Nothing. A short file makes the negative Seek throw, and the empty Catch swallows that.
    ''' </summary>
    Private Function ReadMP3Info(ByVal sFile As String) As MP3Info
        Dim MP3Inf As New MP3Info

        If System.IO.File.Exists(sFile) Then
            Try
                Using stream As New System.IO.FileStream(sFile, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                    ' Seeking relative to the end reaches the tag without reading the audio data
                    ' before it.
                    stream.Seek(-128, System.IO.SeekOrigin.End)

                    Dim sRead As Byte() = New Byte(127) {}
                    stream.Read(sRead, 0, 128)

                    ' Decoding uses the system default code page. The fixed substring offsets
                    ' below assume one character per byte.
                    Dim sData As String = System.Text.Encoding.Default.GetString(sRead)

                    If (sData.Substring(0, 3) = "TAG") Then
                        MP3Inf.Titel = StripNull(sData.Substring(3, 30))
                        MP3Inf.Interpret = StripNull(sData.Substring(33, 30))
                        MP3Inf.Album = StripNull(sData.Substring(63, 30))
                        MP3Inf.Jahr = StripNull(sData.Substring(93, 4))
                        MP3Inf.Kommentar = StripNull(sData.Substring(97, 30))
                        ' Genre keeps the raw byte as a one-character string, not a numeric genre
                        ' index.
                        MP3Inf.Genre = StripNull(sData.Substring(127, 1))
                    End If

                End Using
            Catch ex As Exception

            End Try
        End If
        Return MP3Inf
    End Function

    ''' <summary>
    ''' Cuts a fixed-width tag field at its first NUL and trims trailing whitespace, so padded
    ''' fields come back short. Example: "Song\0\0\0" and "Song   " both give "Song".
    ''' </summary>
    Private Function StripNull(ByVal sData As String) As String
        Dim nIndex As Integer = sData.IndexOf(ControlChars.NullChar)

        If (nIndex >= 0) Then
            Return sData.Substring(0, nIndex).TrimEnd()
        Else
            Return sData.TrimEnd()
        End If
    End Function

    ''' <summary>
    ''' Runs the license check, then loads the local title list. The serial comes from the registry,
    ''' or from a prompt; an empty answer ends the program. When offline, or when the license server
    ''' can't be reached, a 7-day grace period counted from the last stored successful check decides
    ''' whether to continue. When online, the active license row is checked for test expiry and
    ''' computer binding, then updated. Only after that is the local database opened and bound to
    ''' the grid.
    ''' </summary>
    Private Sub frmAuswahl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim SaveDaten As Boolean
        Dim Modulnamen As String
        ServerOnline = True
        SerienNr = GetSetting("LicSrvDJ", "SerNr", "stamp", "")
        If SerienNr = "" Then
            SerienNr = InputBox("Eingabe", "Geben Sie Ihre Serien-Nummer ein:")
            If SerienNr = "" Then
                End
            End If
        End If

        ' IfOnline gives "Offline" only when the API call fails. "Online", or Nothing when no
        ' tested bit is set, both take the server path.
        If IfOnline() = "Offline" Then
            ' The stored date is written only after a successful online check (SaveDaten True), so
            ' the grace period counts from that check. Example: stored 5 days ago gives 5, a
            ' warning is shown and the program continues; 8 days ends it; exactly 7 is still
            ' allowed.
            letztesDatum = GetSetting("LicSrvDJ", "License", "stamp", "")
            letzteModulAuswahl = GetSetting("LicSrvDJ", "Module", "stamp", "")
            If letztesDatum = "" Then
                MessageBox.Show("Keinen Lizenzserver gefunden, stellen Sie sicher, dass Sie beim ersten Programmaufruf mit dem Internet verbunden sind!")
                End
            Else
                Dim letzteVerbindungVor As Long
                Dim LetzteVerDat As TimeSpan
                ' Both dates sit at midnight, so TotalDays is a whole number before it goes into a
                ' Long.
                LetzteVerDat = VB.DateAndTime.Today.Subtract(VB.DateAndTime.DateValue(letztesDatum))
                letzteVerbindungVor = LetzteVerDat.TotalDays
                If letzteVerbindungVor > 7 Then
                    MessageBox.Show("Seit mehr als 7 Tage keinen Lizenzserver gefunden, stellen Sie sicher, dass Sie mit dem Internet verbunden sind!")
                    End
                Else
                    MessageBox.Show("Bitte beachten Sie, dass Sie maximal 7 Tage ohne eine Verbindung zum Lizenzserver das Programm nutzen können! Abgelaufene Tage: " & letzteVerbindungVor.ToString)
                    ' SaveDaten stays False so an offline start never moves the stored date
                    ' forward.
                    LicenseAct = True
                    SaveDaten = False
                    Modulnamen = letzteModulAuswahl
                End If

            End If
        Else
            ' VerbPosi holds the last progress text and is shown in the Catch message. Because
            ' some texts are set after their step, a failure in Fill shows the "Tabellen" text
            ' assigned just before it.
            Dim VerbPosi As String

            ' The outer Try ends the program silently on any exception that escapes the inner
            ' handler, for example from the grace-period logic or SaveSetting.
            Try
                Try

                    dbLic = New OleDb.OleDbConnection("PROVIDER=SQLOLEDB;Server=203.0.113.10,1433;Database=License;UID=licreader;PWD=<DB_PASSWORD>;")
                    VerbPosi = "Fehler beim öffnen der Verbindung zum Lizenzserer!"
                    dbLic.Open()
                    VerbPosi = "Verbindung zum Lizenzserer erfolgreich!"
                    ' The adapter is created with empty SQL. Its SelectCommand gets text,
                    ' parameter and type below and must be complete before Fill.
                    daLic = New OleDb.OleDbDataAdapter("", dbLic)

                    VerbPosi = "Fehler beim öffnen des Data-Adatpers zum Lizenzserer!"
                    ds_tblLicense = New DataSet
                    dt_tblLicense = New DataTable("tblLicenseDJ")
                    ds_tblLicense.Tables.Add(dt_tblLicense)
                    VerbPosi = "Fehler beim öffnen der Tabellen zum Lizenzserer!"
                    ' OLE DB binds "?" placeholders by position; the parameter name is ignored.
                    daLic.SelectCommand.CommandText = "SELECT * FROM tblLicenseDJ WHERE SerienNr = ? AND aktiv = 1"
                    daLic.SelectCommand.Parameters.AddWithValue("?", SerienNr)
                    daLic.SelectCommand.CommandType = CommandType.Text
                    daLic.Fill(dt_tblLicense)
                    VerbPosi = "Fehler beim füllen der Tabellen zum Lizenzserer!"
                    dv_tblLicense = New DataView(ds_tblLicense.Tables("tblLicenseDJ"))
                    VerbPosi = "Fehler beim öffnen des Tableviews zum Lizenzserer!"

                    ' With no active row, LicenseAct stays False. If the user declines to enter a
                    ' new serial, execution reaches the "nicht vorhanden" message below and ends.
                    ' A new serial is stored unchecked and only used on the next start.
                    If dt_tblLicense.Rows.Count = 0 Then
                        LicenseAct = False
                        SaveDaten = True
                        Modulnamen = ""
                        If MessageBox.Show("Ihre Seriennummer ist nicht aktiviert. Möchten Sie eine neue Seriennummer eingeben?", "Seriennummern-Abfrage", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                            Dim eingabe As String
                            eingabe = InputBox("Eingabe", "Seriennummer:")
                            SaveSetting("LicSrvDJ", "SerNr", "stamp", eingabe)
                            MessageBox.Show("Die neue Seriennummer wurde gespeichert, bitte starten Sie das Programm neu!")
                            End
                        End If

                    Else
                        ' Only the first returned row is read, even if several rows are active for
                        ' the serial.
                        If (ds_tblLicense.Tables("tblLicenseDJ").Rows(0)("Module")).ToString = "test" Then
                            ' A test license is treated as expired when compareDate returns -1 for
                            ' its expiry date against today. The row is then set inactive, so
                            ' later starts find no active row at all.
                            If compareDate(CDate((ds_tblLicense.Tables("tblLicenseDJ").Rows(0)("Ablaufdatum")).ToString), VB.DateAndTime.Today) = -1 Then
                                MessageBox.Show("Ihre Testzeit ist abgelaufen, für die weitere Nutzung erwerben Sie bitte eine Lizenz!")

                                Dim eingabe As String
                                eingabe = "UPDATE tblLicenseDJ SET aktiv = 0 WHERE SerienNr = ?"
                                Dim LicCom2 As New OleDb.OleDbCommand
                                LicCom2.Connection = dbLic
                                LicCom2.CommandText = eingabe
                                LicCom2.Parameters.AddWithValue("?", SerienNr)
                                LicCom2.ExecuteNonQuery()

                                End
                            End If
                        End If
                        Test = (ds_tblLicense.Tables("tblLicenseDJ").Rows(0)("Ablaufdatum")).ToString
                        LicenseAct = True
                        SaveDaten = True
                        ' The stored ComputerName ties the serial to one machine; it is compared
                        ' below.
                        letzterComputerName = (ds_tblLicense.Tables("tblLicenseDJ").Rows(0)("ComputerName")).ToString
                        Modulnamen = (ds_tblLicense.Tables("tblLicenseDJ").Rows(0)("Module")).ToString
                    End If
                    If LicenseAct = True Then
                        If Modulnamen = "" Then
                            MessageBox.Show("Es wurde kein aktives Modul gefunden, Programm wird beendet!")
                            End
                        End If
                        ' Errors while checking the machine or updating the row are swallowed, so
                        ' the license stays active. End still exits immediately.
                        Try
                            ' One fixed serial skips both the machine check and the row update.
                            If SerienNr <> "<MASTER_SERIAL>" Then
                                Dim LicCom3 As New OleDb.OleDbCommand
                                Dim eingabe As String
                                ' An empty ComputerName means the serial is not yet bound. The
                                ' update below then records this computer.
                                If letzterComputerName <> "" Then
                                    If letzterComputerName <> GetComputerName() Then
                                        MessageBox.Show("Ihre Seriennummer " & SerienNr & " wurde bereits einem anderen Computer zugewiesen. Geben Sie eine neue Seriennummer!")
                                        eingabe = InputBox("Eingabe", "Seriennummer:")
                                        SaveSetting("LicSrvDJ", "SerNr", "stamp", eingabe)
                                        MessageBox.Show("Die neue Seriennummer wurde gespeichert, bitte starten Sie das Programm neu!")
                                        End
                                    End If
                                End If

                                ' Date and version are concatenated into the text. The two "?" are
                                ' ComputerName then SerienNr, so the AddWithValue calls must stay
                                ' in that order.
                                eingabe = "UPDATE tblLicenseDJ SET ComputerName = ?, Datum = " & changeDateSQL(DateAndTime.Today) & ", Version = '" & My.Application.Info.Version.ToString & "' WHERE SerienNr = ?"
                                LicCom3.Connection = dbLic
                                LicCom3.CommandText = eingabe
                                LicCom3.Parameters.AddWithValue("?", GetComputerName())
                                LicCom3.Parameters.AddWithValue("?", SerienNr)
                                LicCom3.ExecuteNonQuery()
                            End If

                        Catch
                        End Try

                    End If

                Catch ex As Exception
                    ' Any failure in the online block, including a failed Open or Fill, falls back
                    ' to the same grace-period rules as the offline branch.
                    MessageBox.Show("Verbindung zum Lizenzserver konnte nicht aufgebaut werden! Fehlermeldung: " & VerbPosi)
                    ServerOnline = False
                    letztesDatum = GetSetting("LicSrvDJ", "License", "stamp", "")
                    letzteModulAuswahl = GetSetting("LicSrvDJ", "Module", "stamp", "")
                    If letztesDatum = "" Then
                        MessageBox.Show("Keinen Lizenzserver gefunden, stellen Sie sicher, dass Sie beim ersten Programmaufruf mit dem Internet verbunden sind!")
                        End
                    Else
                        Dim letzteVerbindungVor As Long
                        Dim LetzteVerDat As TimeSpan
                        LetzteVerDat = VB.DateAndTime.Today.Subtract(VB.DateAndTime.DateValue(letztesDatum))
                        letzteVerbindungVor = LetzteVerDat.TotalDays
                        If letzteVerbindungVor > 7 Then
                            MessageBox.Show("Seit mehr als 7 Tage keinen Lizenzserver gefunden, stellen Sie sicher, dass Sie mit dem Internet verbunden sind!")
                            End
                        Else
                            MessageBox.Show("Bitte beachten Sie, dass Sie maximal 7 Tage ohne eine Verbindung zum Lizenzserver das Programm nutzen können! Abgelaufene Tage: " & letzteVerbindungVor.ToString)
                            LicenseAct = True
                            SaveDaten = False
                            Modulnamen = letzteModulAuswahl
                        End If
                    End If
                End Try
                ' Only a successful online check saves today's date and the serial, which restarts
                ' the 7-day window.
                If LicenseAct = True Then
                    If SaveDaten = True Then
                        SaveSetting("LicSrvDJ", "License", "stamp", VB.DateAndTime.Today)
                        SaveSetting("LicSrvDJ", "SerNr", "stamp", SerienNr)
                    End If
                Else
                    MessageBox.Show("Ihre Lizenz ist nicht vorhanden oder deaktiviert! Programm wird beendet!")
                    End

                End If
            Catch ex As Exception
                End
            End Try

        End If
        ' SuchKz is the flag shared by the grid Click and RowColChange handlers. "Suche" means a
        ' row change opens nothing.
        SuchKz = "Suche"

        ' The local Jet connection is opened once and stays open. StartSuche and cmdNeuLaden_Click
        ' reuse it for queries and writes.
        dbOleDb = New OleDb.OleDbConnection("PROVIDER=Microsoft.Jet.OLEDB.4.0;Data Source=C:\Daten\MusikAuswahl.mdb;Jet OLEDB:Database Password=")
        dbOleDb.Open()
        daMusikAuswahl = New OleDb.OleDbDataAdapter("", dbOleDb)
        ds_MusikAuswahl = New DataSet
        dt_MusikAuswahl = New DataTable("tblAuswahl")
        ds_MusikAuswahl.Tables.Add(dt_MusikAuswahl)

        SQLText = ("SELECT * FROM tblAuswahl")

        daMusikAuswahl.SelectCommand.CommandText = SQLText & " ORDER BY Titel"
        daMusikAuswahl.SelectCommand.CommandType = CommandType.Text
        daMusikAuswahl.Fill(dt_MusikAuswahl)
        dv_MusikAuswahl = New DataView(ds_MusikAuswahl.Tables("tblAuswahl"))
        ' The grid binds to the DataTable itself; the DataView is built but not bound.
        C1TrueDBGrid1.DataSource = dt_MusikAuswahl
        C1TrueDBGrid1.Caption = "Musik-Auswahl"

        ' Called after every rebinding so the column widths are applied again.
        Grid_Design()
        lblAnzahl.Text = "Titel-Anzahl: " & C1TrueDBGrid1.RowCount
        Me.Text = "Titel-Auswahl, Vers.: " & My.Application.Info.Version.ToString
    End Sub

    ''' <summary>
    ''' Hides columns 0, 2 and 4 by setting their width to 0, leaving columns 1 and 3 visible.
    ''' RowColChange reads column 1 as the title. On Error Resume Next skips any index that doesn't
    ''' exist and continues with the rest.
    ''' </summary>
    Private Sub Grid_Design()
        On Error Resume Next
        C1TrueDBGrid1.RowHeight = 50

        C1TrueDBGrid1.Splits(0).DisplayColumns(0).Width = 0
        C1TrueDBGrid1.Splits(0).DisplayColumns(1).Width = 1000
        C1TrueDBGrid1.Splits(0).DisplayColumns(2).Width = 0
        C1TrueDBGrid1.Splits(0).DisplayColumns(3).Width = 500
        C1TrueDBGrid1.Splits(0).DisplayColumns(4).Width = 0

    End Sub

    ''' <summary>
    ''' Returns "Online" when the call succeeds and the LAN, modem or proxy bit is set, and
    ''' "Offline" when it fails. Example: Status 2 gives "Online". A success with only bit 16 set
    ''' assigns nothing, so the result is Nothing.
    ''' </summary>
    Public Function IfOnline() As Object
        Dim Status As Integer

        If InternetGetConnectedState(Status, 0) = True Then

            If CBool(Status And Flags.INTERNET_CONNECTION_LAN) Then
                IfOnline = "Online"
            ElseIf CBool(Status And Flags.INTERNET_CONNECTION_MODEM) Then
                IfOnline = "Online"
            ElseIf CBool(Status And Flags.INTERNET_CONNECTION_PROXY) Then
                IfOnline = "Online"
            End If

        Else
            IfOnline = "Offline"
        End If
    End Function

    ''' <summary>
    ''' Rebuilds tblAuswahl from a folder tree, guarded by the admin password from AppSettings. The
    ''' order is: password, folder choice, confirmation, delete all rows, scan files, insert
    ''' non-duplicates, rebind the grid. Cancelling the folder dialog or the confirmation exits
    ''' before anything is deleted.
    ''' </summary>
    Private Sub cmdNeuLaden_Click(sender As Object, e As EventArgs) Handles cmdNeuLaden.Click
        Dim sql As String
        Dim cmd As New System.Data.OleDb.OleDbCommand

        PWD = InputBox("Eingabe", "Geben Sie das Kennwort ein:")
        If PWD <> System.Configuration.ConfigurationManager.AppSettings("AdminKennwort") Then
            MessageBox.Show("Falsches Kennwort!")
            Exit Sub
        End If

        Dim Datei As String
        Dim i As Integer
        Dim FExt As String
        Dim Suchstring As String
        Dim Interpret As String
        FehlerAnz = 0
        Try
            Using Ordnerwahl As New FolderBrowserDialog
                If Ordnerwahl.ShowDialog() = DialogResult.OK Then
                    Suchstring = Ordnerwahl.SelectedPath
                Else
                    Exit Sub
                End If
            End Using
            IhreWahl = MsgBox("Möchten Sie wirklich die Auswahl neu laden?", MsgBoxStyle.YesNo)
            If IhreWahl <> MsgBoxResult.Yes Then
                Exit Sub
            End If

            ' The table is emptied before the scan. Rows inserted before an exception remain after
            ' the error message.
            sql = "DELETE FROM tblAuswahl"
            cmd.Connection = dbOleDb
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            i = 0
            Dim MP3 As MP3Info
            Cursor.Current = Cursors.WaitCursor
            ' GetFiles returns the complete list before the loop starts, so reusing Suchstring
            ' inside the loop doesn't affect it. Tags are read before the extension filter, so
            ' every file is opened.
            For Each foundFile As String In My.Computer.FileSystem.GetFiles(Suchstring, FileIO.SearchOption.SearchAllSubDirectories, "*.*")
                MP3 = ReadMP3Info(foundFile)
                ' The tag title is used when present; otherwise the file name, including its
                ' extension.
                Datei = MP3.Titel

                If Datei = "" Or Datei = Nothing Then
                    Datei = System.IO.Path.GetFileName(foundFile)
                End If
                Datei = Clean_DB_Name(Datei, " ")
                ' From here on Suchstring holds the current file's folder and is stored as Pfad.
                Suchstring = System.IO.Path.GetDirectoryName(foundFile)
                Suchstring = Clean_DB_Name(Suchstring, " ")
                FExt = System.IO.Path.GetExtension(foundFile)
                Interpret = MP3.Interpret
                If Interpret = "" Or Interpret = Nothing Then
                    Interpret = Interpret
                Else
                    Interpret = Clean_DB_Name(Interpret, " ")
                End If
                ' UCase makes the extension test case-insensitive, so ".Mp3" and ".wav" both
                ' qualify.
                If UCase(FExt) = ".MP3" Or UCase(FExt) = ".WAV" Then
                    SuchAufruf = "Dateisuche"
                    ' Dateisuche runs an exact LIKE on Titel and sets DoppeltVorh. Example: two
                    ' files titled "Intro" in different folders; only the first is inserted. If
                    ' the lookup throws, DoppeltVorh becomes "nein" and the file is still
                    ' inserted.
                    Call StartSuche(Datei)
                    If DoppeltVorh = "nein" Then
                        ' Today's date is concatenated as text in the current culture. Titel, Pfad
                        ' and Interpret bind positionally in that order.
                        sql = "INSERT INTO tblAuswahl (Titel, Pfad, Interpret, Datum) VALUES(?, ?, ?, '" & DateAndTime.Today & "')"
                        cmd.Connection = dbOleDb
                        cmd.CommandText = sql
                        ' The command is reused for every file, so old parameters are cleared
                        ' first. Without this the "?" count and the parameter count would no
                        ' longer match.
                        cmd.Parameters.Clear()
                        ' If(x, "") turns Nothing into an empty string. Interpret stays Nothing
                        ' for files without a tag.
                        cmd.Parameters.AddWithValue("?", If(Datei, ""))
                        cmd.Parameters.AddWithValue("?", If(Suchstring, ""))
                        cmd.Parameters.AddWithValue("?", If(Interpret, ""))
                        cmd.ExecuteNonQuery()
                        ' i counts inserted rows only. The label below updates for every file
                        ' scanned.
                        i = i + 1
                    End If
                End If
                lblAnzahl.Text = "Titel-Anzahl: " & i & ", Fehler: " & FehlerAnz
            Next

            ' Repeats the load from form start so the grid shows the new contents sorted by title.
            daMusikAuswahl = New OleDb.OleDbDataAdapter("", dbOleDb)
            ds_MusikAuswahl = New DataSet
            dt_MusikAuswahl = New DataTable("tblAuswahl")
            ds_MusikAuswahl.Tables.Add(dt_MusikAuswahl)

            SQLText = ("SELECT * FROM tblAuswahl")

            daMusikAuswahl.SelectCommand.CommandText = SQLText & " ORDER BY Titel"
            daMusikAuswahl.SelectCommand.CommandType = CommandType.Text
            daMusikAuswahl.Fill(dt_MusikAuswahl)
            dv_MusikAuswahl = New DataView(ds_MusikAuswahl.Tables("tblAuswahl"))
            C1TrueDBGrid1.DataSource = dt_MusikAuswahl
            C1TrueDBGrid1.Caption = "Musik-Auswahl"
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            ' Reached for any exception in the password-checked block, including a failed DELETE
            ' or INSERT.
            MessageBox.Show("Fehler beim hinzufügen!")
            Cursor.Current = Cursors.Default
            Exit Sub
        End Try
        ' Runs only after a successful reload, because the Catch exits the sub first.
        Call Grid_Design()
        MessageBox.Show("Alle Titel geladen!")

    End Sub

    ''' <summary>
    ''' Opens frmTabelle only after the admin password matches. Unlike cmdNeuLaden_Click, a wrong
    ''' password exits without a message.
    ''' </summary>
    Private Sub cmdAusgesucht_Click(sender As Object, e As EventArgs) Handles cmdAusgesucht.Click
        PWD = InputBox("Eingabe", "Geben Sie das Kennwort ein:")
        If PWD <> System.Configuration.ConfigurationManager.AppSettings("AdminKennwort") Then
            Exit Sub
        End If
        frmTabelle.Show()
    End Sub

    ''' <summary>
    ''' Shared query routine; SuchAufruf picks the mode and must be set before the call. Titelsuche
    ''' and Interpretsuche read their text boxes and rebind the grid. Dateisuche uses the argument
    ''' and only sets DoppeltVorh. With any other mode, sql stays unset and the query fails into the
    ''' Catch.
    ''' </summary>
    Private Sub StartSuche(ByVal SuchText As String)
        Dim sql As String
        Dim SuchWerte As New List(Of String)
        Try
            If SuchAufruf = "Titelsuche" Or SuchAufruf = "Dateisuche" Then
                If SuchAufruf = "Titelsuche" Then
                    ' Title search ignores the argument and always uses the text box.
                    SuchText = txtSearch.Text
                End If
                If SuchText <> "" Then
                    sql = "SELECT * FROM tblAuswahl WHERE Titel like ?"
                    ' Dateisuche matches the exact title. Titelsuche wraps it in % for a substring
                    ' match, e.g. "love" becomes "%love%".
                    SuchWerte.Add(If(SuchAufruf = "Dateisuche", SuchText, "%" & SuchText & "%"))
                Else
                    sql = "SELECT * FROM tblAuswahl"
                End If
            End If
            If SuchAufruf = "Interpretsuche" Then
                SuchText = txtSearchI.Text
                If SuchText <> "" Then
                    ' The same pattern is bound twice, once for each "?", matching artist or
                    ' title.
                    sql = "SELECT * FROM tblAuswahl WHERE Interpret like ? OR Titel like ?"
                    SuchWerte.Add("%" & SuchText & "%")
                    SuchWerte.Add("%" & SuchText & "%")
                Else
                    sql = "SELECT * FROM tblAuswahl"
                End If
            End If

            ' A new adapter per call starts with an empty parameter list, so values from the
            ' previous search don't carry over.
            daMusikAuswahl = New OleDb.OleDbDataAdapter("", dbOleDb)
            For Each SuchWert As String In SuchWerte
                daMusikAuswahl.SelectCommand.Parameters.AddWithValue("?", SuchWert)
            Next
            ds_MusikAuswahl = New DataSet
            dt_MusikAuswahl = New DataTable("tblAuswahl")
            ds_MusikAuswahl.Tables.Add(dt_MusikAuswahl)

            daMusikAuswahl.SelectCommand.CommandText = sql & " ORDER BY Titel"
            daMusikAuswahl.SelectCommand.CommandType = CommandType.Text
            daMusikAuswahl.Fill(dt_MusikAuswahl)
            dv_MusikAuswahl = New DataView(ds_MusikAuswahl.Tables("tblAuswahl"))
            ' Zero matching rows means the title is not yet in the table.
            If SuchAufruf = "Dateisuche" Then

                If dt_MusikAuswahl.Rows.Count = 0 Then
                    DoppeltVorh = "nein"
                Else
                    DoppeltVorh = "ja"
                End If
            End If

            ' Dateisuche leaves the grid alone, so a reload doesn't rebind it on every file.
            If SuchAufruf = "Titelsuche" Or SuchAufruf = "Interpretsuche" Then
                C1TrueDBGrid1.DataSource = dt_MusikAuswahl
                C1TrueDBGrid1.Caption = "Musik-Auswahl"
            End If
        Catch ex As Exception
            ' Treating an error as "not present" lets the reload go on and insert the file.
            ' FehlerAnz records the error for the label.
            DoppeltVorh = "nein"
            FehlerAnz = FehlerAnz + 1
            If SuchAufruf = "Titelsuche" Or SuchAufruf = "Interpretsuche" Then
                MessageBox.Show("Fehler beim suchen!")
            End If
        End Try
        If SuchAufruf = "Titelsuche" Or SuchAufruf = "Interpretsuche" Then
            Call Grid_Design()
        End If
    End Sub

    ''' <summary>
    ''' Enter repeats the title search that TextChanged already runs on each change.
    ''' </summary>
    Private Sub txtSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSearch.KeyDown
        If e.KeyCode = Keys.Enter Then
            SuchAufruf = "Titelsuche"
            Call StartSuche("")
        End If
    End Sub

    ''' <summary>
    ''' Clearing txtSearchI fires its own TextChanged first, which runs an artist search on empty
    ''' text (all rows). This handler then sets Titelsuche and searches again, so the title result
    ''' is what stays in the grid.
    ''' </summary>
    Private Sub txtSearch_TextChanged(sender As Object, e As EventArgs) Handles txtSearch.TextChanged
        If txtSearch.Text <> "" Then
            txtSearchI.Text = ""
        End If
        SuchAufruf = "Titelsuche"
        Call StartSuche("")
    End Sub

    Private Sub C1TrueDBGrid1_Change(sender As Object, e As EventArgs) Handles C1TrueDBGrid1.Change

    End Sub

    ''' <summary>
    ''' Opens frmAbfrage only for a row change while SuchKz is "Auswahl", i.e. after a grid click.
    ''' Resetting to "Suche" means keyboard moves and rebinding don't open the dialog.
    ''' </summary>
    Private Sub C1TrueDBGrid1_RowColChange(sender As Object, e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid1.RowColChange
        If SuchKz = "Auswahl" Then
            ' CellText at the current Bookmark gives the displayed text of column 1 in the
            ' selected row.
            frmAbfrage.lblTitel.Text = C1TrueDBGrid1.Columns(1).CellText(C1TrueDBGrid1.Bookmark)
            frmAbfrage.ShowDialog()
        End If
        SuchKz = "Suche"
    End Sub

    ''' <summary>
    ''' Marks the next row change as a user selection for RowColChange.
    ''' </summary>
    Private Sub C1TrueDBGrid1_Click(sender As Object, e As EventArgs) Handles C1TrueDBGrid1.Click
        SuchKz = "Auswahl"
    End Sub

    ''' <summary>
    ''' Same pattern as txtSearch_TextChanged: clearing the title box first triggers a title search
    ''' on empty text, then the artist search runs.
    ''' </summary>
    Private Sub txtSearchI_TextChanged(sender As Object, e As EventArgs) Handles txtSearchI.TextChanged
        If txtSearchI.Text <> "" Then
            txtSearch.Text = ""
        End If
        SuchAufruf = "Interpretsuche"
        Call StartSuche("")
    End Sub

End Class
