'Start des Programms und die beiden Fenster (Benutzer True und False)
Public Class StartTests
    Inherits FensterTest

    ''' <summary>
    ''' Without arguments the program must still be running after 5 seconds, so WaitForExit returns
    ''' False. Finally kills it in either case.
    ''' </summary>
    <Test>
    Public Sub ProgrammOhneArgumenteBleibtMitFensterOffen()
        Dim programm As Process = ProgrammStarten()
        Try
            Assert.That(programm.WaitForExit(5000), [Is].False, "Das Programm hat sich beendet")
        Finally
            Process.GetProcessById(programm.Id).Kill()
        End Try
    End Sub

    ''' <summary>
    ''' Benutzer is switched before a new Form1 is built. Run blocks in its message loop, so the
    ''' checks run in the timer tick once the form is visible, and closing the form lets Run return.
    ''' </summary>
    <Test>
    Public Sub EingeschraenktesFensterVerbindetUndTrennt()
        Benutzer = False
        ftpForm.Dispose()
        ftpForm = New Form1()
        Dim sichtbar As Boolean() = Nothing
        Dim freigegeben As Boolean() = Nothing
        Dim liste As String() = Nothing
        Dim pruefer As New Timer()
        pruefer.Interval = 100
        AddHandler pruefer.Tick, Sub()
                                     If Not ftpForm.Visible Then Return
                                     pruefer.Stop()
                                     ' In the restricted window only the upload button is visible
                                     ' and all four text boxes are disabled.
                                     sichtbar = {ftpForm.cmdHochladen.Visible, ftpForm.cmdHerunterladen.Visible, ftpForm.cmdSuchen.Visible, ftpForm.cmdLoeschen.Visible}
                                     freigegeben = {ftpForm.txtHost.Enabled, ftpForm.txtUser.Enabled, ftpForm.txtPassword.Enabled, ftpForm.txtZielverzeichnis.Enabled}
                                     ftpForm.cmdVerbinden.PerformClick()
                                     liste = Eintraege()
                                     ftpForm.cmdTrennen.PerformClick()
                                     ftpForm.Close()
                                 End Sub
        pruefer.Start()

        Dim anwendung As New Global.FTP_1._0.My.MyApplication()
        anwendung.Run(New String() {})

        Assert.That(sichtbar, [Is].EqualTo({True, False, False, False}))
        Assert.That(freigegeben, [Is].EqualTo({False, False, False, False}))
        ' Connecting in this window lists only a greeting line, not server entries, and
        ' disconnecting yields one message.
        Assert.That(liste, [Is].EqualTo({"Sie wurden erfolgreich mit dem LiBraS - Server verbunden!"}))
        Assert.That(Meldungen, [Is].EqualTo({"Sie haben die Verbindung getrennt!"}))
    End Sub

    <Test>
    Public Sub KommandozeileMitFalscherFeldzahlGibtMeldung()
        Dim anwendung As New Global.FTP_1._0.My.MyApplication()
        ' "a;b" splits into only two fields at ";". The command-line tests elsewhere pass five for
        ' an upload and six for a download.
        anwendung.Run({"a;b"})
        Assert.That(Meldungen, [Is].EqualTo({"Es fehlen Werte zur FTP-Übertragung!"}))
    End Sub

    <Test>
    Public Sub EinblendenZeigtDreiKnoepfeNurFuerBenutzer()
        Benutzer = False
        ausblenden()
        ' No control is visible after ausblenden, lblWarten included.
        Assert.That(ftpForm.Controls.Cast(Of Control)().Where(Function(element) element.Visible), [Is].Empty)

        einblenden()
        Assert.That({ftpForm.cmdHerunterladen, ftpForm.cmdSuchen, ftpForm.cmdLoeschen}.Where(Function(knopf) knopf.Visible), [Is].Empty)
        ' einblenden shows the other controls, but with Benutzer False the three user-only buttons
        ' stay hidden, leaving six visible.
        Assert.That(ftpForm.Controls.Cast(Of Control)().Count(Function(element) element.Visible), [Is].EqualTo(6))
    End Sub
End Class
