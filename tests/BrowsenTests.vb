'Verbinden, Ordner wechseln, Suchen, Löschen und Trennen im vollen Fenster
Public Class BrowsenTests
    Inherits FensterTest

    ''' <summary>
    ''' Connecting lists the root: aktuellerPfad is empty, so auflisten puts "/" at entry 0. Folders
    ''' then appear bare and files carry the "Datei: " prefix. SupersetOf accepts further entries in
    ''' the root.
    ''' </summary>
    <Test>
    Public Sub VerbindenListetOberstenOrdner()
        ftpForm.cmdVerbinden.PerformClick()
        Assert.That(Eintraege()(0), [Is].EqualTo("/"))
        Assert.That(Eintraege(), [Is].SupersetOf({"Datenbanken", "Datei: a.txt", "Datei: b.txt"}))
    End Sub

    ''' <summary>
    ''' Double-clicking "Datenbanken" makes aktuellerPfad "Datenbanken", so the header becomes
    ''' "/Datenbanken". EquivalentTo ignores order, so the second assertion pins the header to
    ''' position 0.
    ''' </summary>
    <Test>
    Public Sub DoppelklickAufOrdnerListetIhn()
        ftpForm.cmdVerbinden.PerformClick()
        Doppelklick("Datenbanken")
        Assert.That(Eintraege(), [Is].EquivalentTo({"/Datenbanken", "Datei: c.txt", "Datei: d.db"}))
        Assert.That(Eintraege()(0), [Is].EqualTo("/Datenbanken"))

        'Eintrag 0 wechselt nicht den Ordner
        Doppelklick("/Datenbanken")
        ' If the header were passed on as a folder name, it would be appended to the path, and
        ' aktuellerPfad would no longer equal "Datenbanken".
        Assert.That(aktuellerPfad, [Is].EqualTo("Datenbanken"))
    End Sub

    ''' <summary>
    ''' auflisten keeps only names that contain the keyword, with a case-sensitive Contains. So "db"
    ''' keeps d.db and drops c.txt, while the header is added before the filter and stays in the
    ''' list.
    ''' </summary>
    <Test>
    Public Sub SuchenBehaeltNurTreffer()
        ftpForm.cmdVerbinden.PerformClick()
        unterVerzeichnisse("Datenbanken")
        ftpForm.txtStichwort.Text = "db"
        ftpForm.cmdSuchen.PerformClick()
        Assert.That(Eintraege(), [Is].EqualTo({"/Datenbanken", "Datei: d.db"}))
    End Sub

    ''' <summary>
    ''' weg.txt is written straight into the served folder on disk and then deleted through the
    ''' form. Both the disk and the refreshed listing are checked, and a.txt must still be listed.
    ''' </summary>
    <Test>
    Public Sub LoeschenEntferntDateiAufDemServer()
        File.WriteAllText(ServerDatei("weg.txt"), "weg")
        ftpForm.cmdVerbinden.PerformClick()
        ftpForm.ListBox1.SelectedItem = "Datei: weg.txt"
        ftpForm.cmdLoeschen.PerformClick()
        Assert.That(File.Exists(ServerDatei("weg.txt")), [Is].False)
        Assert.That(Eintraege(), Has.No.Member("Datei: weg.txt").And.Member("Datei: a.txt"))
    End Sub

    <Test>
    Public Sub TrennenLeertListeUndZustand()
        ftpForm.cmdVerbinden.PerformClick()
        unterVerzeichnisse("Datenbanken")
        ftpForm.cmdTrennen.PerformClick()
        Assert.That(Eintraege(), [Is].Empty)
        Assert.That(verbunden, [Is].False)
        Assert.That(aktuellerPfad, [Is].Empty)
    End Sub

    ''' <summary>
    ''' The six clicks that fail each add one message, and the connect that succeeds adds none. The
    ''' expected list fixes their order, so these steps must keep this sequence.
    ''' </summary>
    <Test>
    Public Sub FalscheEingabenGebenMeldungen()
        ftpForm.cmdTrennen.PerformClick()
        ftpForm.cmdSuchen.PerformClick()
        ftpForm.txtHost.Text = ""
        ftpForm.cmdVerbinden.PerformClick()
        ftpForm.txtHost.Text = FtpServer.Host
        ftpForm.cmdVerbinden.PerformClick()
        ftpForm.cmdLoeschen.PerformClick()
        ftpForm.ListBox1.SelectedItem = "Datenbanken"
        ftpForm.cmdLoeschen.PerformClick()
        ftpForm.cmdHerunterladen.PerformClick()
        Assert.That(Meldungen, [Is].EqualTo({"Es besteht keine Verbindung!", "Bitte erst Verbindung aufbauen!",
            "Um eine Verbindung herzustellen bitte die Textboxen Host und Zielverzeichnis ausfüllen!",
            "Bitte erst Datei zum Löschen auswählen!", "Ordner können in dieser Version nicht gelöscht werden!", "Es handelt sich nicht um eine Datei!"}))
    End Sub

    ''' <summary>
    ''' The server rejects the login with reply code 530. That text reaches exactly one message box,
    ''' and nothing is listed.
    ''' </summary>
    <Test>
    Public Sub FalschesPasswortWirdGemeldet()
        ftpForm.txtPassword.Text = "falsch"
        ftpForm.cmdVerbinden.PerformClick()
        Assert.That(Meldungen.Single(), Does.Contain("530"))
        Assert.That(Eintraege(), [Is].Empty)
    End Sub
End Class
