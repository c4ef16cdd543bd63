' Der Start des Programms als eigener Prozess unter Xvfb, mit eigenem HOME (dort liegen seine
' Einstellungen); seine Dialoge beantwortet xdotool wie ein Benutzer.
Public Class StartTests

    <Fact>
    Public Sub StartEndetAnDerLizenzpruefung()
        Dim Home = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Programm(Home, False, "=ALT-1", "No", "OK")
        Assert.Equal("", Einstellung(Home, "sernr"))
        Programm(Home, False, "=ALT-1", "Yes", "=NEU-2", "OK")
        Assert.Contains(">NEU-2<", Einstellung(Home, "sernr"))
        Programm(Home, False, "No", "OK")
        Assert.Equal("", Einstellung(Home, "license"))
    End Sub

    <Fact>
    Public Sub OhneNetzEndetDerStartOhneLizenzserver()
        Dim Home = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Programm(Home, True, "=ALT-1", "OK")
        Assert.Equal("", Einstellung(Home, "license"))
    End Sub

    ' Was das Programm unter HOME als Einstellung LicSrvDJ/Schluessel gespeichert hat ("" für nichts).
    Private Function Einstellung(Home As String, Schluessel As String) As String
        Dim Datei = IO.Path.Combine(Home, ".mono/registry/CurrentUser/software/vb and vba program settings/licsrvdj", Schluessel, "values.xml")
        Return If(IO.File.Exists(Datei), IO.File.ReadAllText(Datei), "")
    End Function

    ' Startet das Programm (Offline: ohne Netz außer loopback) und geht seine Dialoge durch: "=Text"
    ' tippt den Text in das Eingabefeld und bestätigt, sonst wird der Knopf mit dem Namen geklickt.
    ' Das Hauptfenster darf nie zu sehen sein, und danach muss das Programm enden.
    Private Sub Programm(Home As String, Offline As Boolean, ParamArray Schritte As String())
        Dim Exe = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MusikAuswahl.exe")
        Dim Start = If(Offline, New Diagnostics.ProcessStartInfo("unshare", "-n sh -c ""ip link set lo up && exec mono " & Exe & """"), New Diagnostics.ProcessStartInfo("mono", Exe))
        Start.UseShellExecute = False
        Start.RedirectStandardOutput = True
        Start.RedirectStandardError = True
        Start.EnvironmentVariables("HOME") = Home
        Dim Prozess = Diagnostics.Process.Start(Start)
        Try
            For Each Schritt In Schritte
                Dim Fenster = "search --onlyvisible --name ^" & If(Schritt.StartsWith("="), "Eingabe", Schritt) & "$"
                Warten(Function() Prozess.HasExited OrElse Xdotool(Fenster & " mousemove --window %1 5 5") OrElse Xdotool(Hauptfenster))
                Assert.False(Xdotool(Hauptfenster), "Hauptfenster zu sehen")
                Assert.False(Prozess.HasExited, "Programm endet vor " & Schritt)
                If Schritt.StartsWith("=") Then
                    Xdotool("type " & Schritt.Substring(1))
                    Xdotool("key Return")
                Else
                    Xdotool("click 1")
                End If
                Warten(Function() Not Xdotool(Fenster))
            Next
            Assert.True(Prozess.WaitForExit(30000), "Programm endet nicht")
        Finally
            If Not Prozess.HasExited Then Prozess.Kill()
        End Try
    End Sub

    Private Const Hauptfenster As String = "search --onlyvisible --name ^Auswahl.neu.laden$"

    Private Function Xdotool(Argumente As String) As Boolean
        Using Prozess = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("xdotool", Argumente) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
            Prozess.WaitForExit()
            Return Prozess.ExitCode = 0
        End Using
    End Function
End Class
