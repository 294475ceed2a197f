Imports System.IO
Imports System.Text.RegularExpressions

'Gemeinsamer Zustand und FTP-Funktionen für Form1 und MyApplication
Module Funktionen

    Public ftpForm As New Form1

    'True = volles FTP-Programm, False = eingeschränktes Fenster zum Hochladen (App.config)
    Public Benutzer As Boolean = Convert.ToBoolean(ConfigurationManager.AppSettings("Benutzer"))
    Public verbunden As Boolean
    Public oeffnen As Boolean
    Public aktHost As String = ""
    Public aktUser As String = ""
    Public aktPwd As String = ""
    'Pfad unterhalb des Hosts, ohne führenden "/"
    Public aktuellerPfad As String = ""
    Public aktDatei As String = ""
    '1 = heruntergeladene Dateien auf dem Server löschen
    Public loesch As Integer

    'Rundet die Ecken des Formulars ab
    Public Sub Abrunden(ByVal form As Form, ByVal x As Integer, ByVal y As Integer, ByVal breite As Integer, ByVal hoehe As Integer, ByVal radius As Integer)
        Dim d As Integer = radius * 2
        Dim umriss As New Drawing2D.GraphicsPath()
        umriss.AddArc(x, y, d, d, 180, 90)
        umriss.AddArc(x + breite - d, y, d, d, 270, 90)
        umriss.AddArc(x + breite - d, y + hoehe - d, d, d, 0, 90)
        umriss.AddArc(x, y + hoehe - d, d, d, 90, 90)
        umriss.CloseFigure()
        form.Region = New Region(umriss)
    End Sub

    'Blendet die Bedienelemente aus, solange "Bitte Warten ..." angezeigt wird
    Public Sub ausblenden()
        sichtbar(False)
    End Sub

    'Blendet die Bedienelemente wieder ein, Herunterladen, Suchen und Löschen nur für Benutzer
    Public Sub einblenden()
        sichtbar(True)
        ftpForm.cmdHerunterladen.Visible = Benutzer
        ftpForm.cmdSuchen.Visible = Benutzer
        ftpForm.cmdLoeschen.Visible = Benutzer
    End Sub

    'Liste, Gruppe, Infotext und Schaltflächen, alles außer lblWarten
    Private Sub sichtbar(ByVal wert As Boolean)
        For Each element As Control In ftpForm.Controls
            If element IsNot ftpForm.lblWarten Then element.Visible = wert
        Next
    End Sub

    'Merkt sich die Zugangsdaten, die Anfragen folgen erst beim Auflisten oder Übertragen
    Public Sub verbinden(ByVal host As String, ByVal user As String, ByVal pwd As String)
        aktHost = host
        aktUser = user
        aktPwd = pwd
        verbunden = True
    End Sub

    Public Sub trennen()
        verbunden = False
    End Sub

    'Wechselt in den Unterordner (bei "" bleibt der aktuelle Ordner) und listet ihn auf
    Public Sub unterVerzeichnisse(ByVal ordner As String)
        If ordner <> "" Then
            aktuellerPfad = If(aktuellerPfad = "", ordner, aktuellerPfad & "/" & ordner)
        End If
        auflisten("")
    End Sub

    'Listet nur die Einträge des aktuellen Ordners, die das Suchwort enthalten
    Public Sub suchen()
        auflisten(ftpForm.txtStichwort.Text)
    End Sub

    'Füllt die ListBox: Eintrag 0 ist der aktuelle Ordner, dann Ordner und "Datei: " & Name
    Private Sub auflisten(ByVal stichwort As String)
        Try
            Dim eintraege As List(Of KeyValuePair(Of String, Boolean)) = verzeichnisLesen(aktHost & "/" & aktuellerPfad, aktUser, aktPwd)
            ftpForm.ListBox1.Items.Clear()
            ftpForm.ListBox1.Items.Add("/" & aktuellerPfad)
            For Each eintrag As KeyValuePair(Of String, Boolean) In eintraege
                If eintrag.Key.Contains(stichwort) Then
                    ftpForm.ListBox1.Items.Add(If(eintrag.Value, eintrag.Key, "Datei: " & eintrag.Key))
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    'Liest die Einträge eines Serverordners: Name und ob es ein Ordner ist
    Private Function verzeichnisLesen(ByVal ordner As String, ByVal user As String, ByVal pwd As String) As List(Of KeyValuePair(Of String, Boolean))
        Dim eintraege As New List(Of KeyValuePair(Of String, Boolean))
        Using antwort As WebResponse = anfrage(ordner.TrimEnd("/"c) & "/", WebRequestMethods.Ftp.ListDirectoryDetails, user, pwd).GetResponse()
            Using leser As New StreamReader(antwort.GetResponseStream())
                Dim zeile As String = leser.ReadLine()
                Do While zeile IsNot Nothing
                    'Unix-Format: acht Felder, dann der Name; "d" am Anfang steht für einen Ordner
                    Dim treffer As Match = Regex.Match(zeile, "^(\S+\s+){8}(.+)$")
                    If treffer.Success Then
                        eintraege.Add(New KeyValuePair(Of String, Boolean)(treffer.Groups(2).Value, zeile.StartsWith("d")))
                    End If
                    zeile = leser.ReadLine()
                Loop
            End Using
        End Using
        Return eintraege
    End Function

    Private Function anfrage(ByVal adresse As String, ByVal methode As String, ByVal user As String, ByVal pwd As String) As FtpWebRequest
        Dim ftp As FtpWebRequest = CType(WebRequest.Create(adresse), FtpWebRequest)
        ftp.Method = methode
        ftp.Credentials = New NetworkCredential(user, pwd)
        Return ftp
    End Function

    'Löscht die Datei im aktuellen Ordner auf dem Server
    Public Sub loeschen(ByVal datei As String)
        Try
            serverDateiLoeschen(aktHost & "/" & aktuellerPfad & "/" & datei, aktUser, aktPwd)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub serverDateiLoeschen(ByVal adresse As String, ByVal user As String, ByVal pwd As String)
        anfrage(adresse, WebRequestMethods.Ftp.DeleteFile, user, pwd).GetResponse().Close()
    End Sub

    'Lädt die lokale Datei quelle an die volle Adresse ziel hoch; Fehler meldet RunWorkerCompleted
    Public Sub upload(ByVal quelle As String, ByVal ziel As String, ByVal user As String, ByVal pwd As String)
        My.Computer.Network.UploadFile(quelle, ziel, user, pwd)
    End Sub

    'Lädt host & pfad nach ziel (Datei oder Ordner); "/*" am Ende holt alle Dateien des Ordners
    'Fehler meldet RunWorkerCompleted
    Public Sub download(ByVal host As String, ByVal pfad As String, ByVal user As String, ByVal pwd As String, ByVal ziel As String)
        If pfad.EndsWith("/*") Then
            Dim ordner As String = host & pfad.Remove(pfad.Length - 1)
            For Each eintrag As KeyValuePair(Of String, Boolean) In verzeichnisLesen(ordner, user, pwd)
                If Not eintrag.Value Then
                    dateiHolen(ordner & eintrag.Key, eintrag.Key, user, pwd, ziel)
                End If
            Next
        Else
            dateiHolen(host & pfad, pfad.Substring(pfad.LastIndexOf("/") + 1), user, pwd, ziel)
        End If
    End Sub

    Private Sub dateiHolen(ByVal adresse As String, ByVal name As String, ByVal user As String, ByVal pwd As String, ByVal ziel As String)
        If Directory.Exists(ziel) Then
            ziel = Path.Combine(ziel, name)
        End If
        My.Computer.Network.DownloadFile(adresse, ziel, user, pwd, False, 100000, True)
        If loesch = 1 Then
            serverDateiLoeschen(adresse, user, pwd)
        End If
    End Sub

End Module
