'Hochladen, Herunterladen, Öffnen und die Kommandozeile
Public Class UebertragungTests
    Inherits FensterTest

    ''' <summary>
    ''' lokal is a fresh local folder for each test. NUnit runs the base SetUp first, so the form
    ''' already exists when this runs.
    ''' </summary>
    Private lokal As String

    <SetUp>
    Public Sub LokalerOrdner()
        lokal = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(lokal)
    End Sub

    <TearDown>
    Public Sub LokalerOrdnerWeg()
        Directory.Delete(lokal, True)
    End Sub

    ''' <summary>
    ''' Antworter picks Auswahl in the file dialog. The upload ends in its completion handler, so
    ''' Warten pumps messages until the success message arrives.
    ''' </summary>
    <Test>
    Public Sub HochladenSpeichertDateiImZielverzeichnis()
        Auswahl = Path.Combine(lokal, "hoch.txt")
        File.WriteAllText(Auswahl, "hoch")
        ftpForm.cmdVerbinden.PerformClick()
        ftpForm.cmdHochladen.PerformClick()
        Warten(Function() Meldungen.Count = 1)
        Assert.That(Meldungen, [Is].EqualTo({"Übertragung erfolgreich!"}))
        Assert.That(File.ReadAllText(ServerDatei("Datenbanken", "hoch.txt")), [Is].EqualTo("hoch"))
        File.Delete(ServerDatei("Datenbanken", "hoch.txt"))

        'Ein fehlender Zielordner wird als Fehler gemeldet, nicht als Erfolg
        ftpForm.txtZielverzeichnis.Text = "Fehlt"
        ftpForm.cmdHochladen.PerformClick()
        ' This waits until lblWarten is hidden again, which signals that the failed transfer has
        ' been reported.
        Warten(Function() Not ftpForm.lblWarten.Visible)
        Assert.That(Meldungen.Count, [Is].EqualTo(2))
        Assert.That(Meldungen(1), Does.Contain("550"))
    End Sub

    <Test>
    Public Sub HerunterladenHoltDateiAusOberstemUndUnterordner()
        ' txtFileIN names an existing folder, so dateiHolen appends the file name, and a.txt lands
        ' at lokal/a.txt.
        ftpForm.txtFileIN.Text = lokal
        ftpForm.cmdVerbinden.PerformClick()
        ftpForm.ListBox1.SelectedItem = "Datei: a.txt"
        ftpForm.cmdHerunterladen.PerformClick()
        Warten(Function() Meldungen.Count = 1)
        ' After the double-click the path is "Datenbanken", so the second download fetches c.txt
        ' from that folder.
        Doppelklick("Datenbanken")
        ftpForm.ListBox1.SelectedItem = "Datei: c.txt"
        ftpForm.cmdHerunterladen.PerformClick()
        Warten(Function() Meldungen.Count = 2)
        Assert.That(File.ReadAllText(Path.Combine(lokal, "a.txt")), [Is].EqualTo("eins"))
        Assert.That(File.ReadAllText(Path.Combine(lokal, "c.txt")), [Is].EqualTo("drei"))
    End Sub

    <Test>
    Public Sub DoppelklickAufDateiHoltSieNachTemp()
        ftpForm.cmdVerbinden.PerformClick()
        Doppelklick("Datei: b.txt")
        'Mono übergibt die Datei keinem Programm: das wird gemeldet, und oeffnen ist für die nächste Übertragung zurückgesetzt
        Warten(Function() Meldungen.Count = 2)
        ' The file dialog is not involved here; Antworter answers both message boxes with Yes.
        Assert.That(Meldungen, [Is].EqualTo({"Wollen Sie die Datei öffnen?!", "Das Öffnen der Datei ist leider nicht möglich!"}))
        Assert.That(oeffnen, [Is].False)
        Assert.That(File.ReadAllText("C:\TEMP\b.txt"), [Is].EqualTo("zwei"))
        'Unter Linux ist "C:\TEMP\b.txt" ein Dateiname im Arbeitsordner, neben dem Ordner "C:\TEMP"
        File.Delete("C:\TEMP\b.txt")
        Directory.Delete("C:\TEMP")
    End Sub

    <Test>
    Public Sub KommandozeileLaedtHochUndEndet()
        File.WriteAllText(Path.Combine(lokal, "zeile.txt"), "zeile")
        ' Five fields: the local file, "x", the full target URL, the user and the password. The
        ' program must upload and then exit on its own within 30 seconds.
        Dim programm As Process = ProgrammStarten(Path.Combine(lokal, "zeile.txt") & ";x;" & FtpServer.Host & "/Datenbanken/zeile.txt;" & FtpServer.User & ";" & FtpServer.Pwd)
        Assert.That(programm.WaitForExit(30000), "Das Programm hat sich nicht beendet")
        Assert.That(File.ReadAllText(ServerDatei("Datenbanken", "zeile.txt")), [Is].EqualTo("zeile"))
        File.Delete(ServerDatei("Datenbanken", "zeile.txt"))
    End Sub

    <Test>
    Public Sub KommandozeileHoltAlleDateienUndLoeschtSie()
        Directory.CreateDirectory(ServerDatei("Stapel", "Unterordner"))
        File.WriteAllText(ServerDatei("Stapel", "x.txt"), "x")
        File.WriteAllText(ServerDatei("Stapel", "y.txt"), "y")
        Dim programm As Process = ProgrammStarten(FtpServer.Host & ";/Stapel/*;" & FtpServer.User & ";" & FtpServer.Pwd & ";" & lokal & ";1")
        Assert.That(programm.WaitForExit(30000), "Das Programm hat sich nicht beendet")
        Assert.That(Directory.GetFileSystemEntries(lokal).Select(Function(eintrag) File.ReadAllText(eintrag)), [Is].EquivalentTo({"x", "y"}))
        Assert.That(Directory.GetFileSystemEntries(ServerDatei("Stapel")), [Is].EqualTo({ServerDatei("Stapel", "Unterordner")}))
        Directory.Delete(ServerDatei("Stapel"), True)
    End Sub

    <Test>
    Public Sub KommandozeileLaesstEinzelneDateiBeiNull()
        Dim programm As Process = ProgrammStarten(FtpServer.Host & ";/Datenbanken/c.txt;" & FtpServer.User & ";" & FtpServer.Pwd & ";" & lokal & ";0")
        Assert.That(programm.WaitForExit(30000), "Das Programm hat sich nicht beendet")
        Assert.That(File.ReadAllText(Path.Combine(lokal, "c.txt")), [Is].EqualTo("drei"))
        Assert.That(File.Exists(ServerDatei("Datenbanken", "c.txt")))
    End Sub
End Class
