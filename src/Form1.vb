' Drives a Windows Forms client for a remote file server: the user connects, browses folders in
' ListBox1, and deletes, searches, uploads, downloads or opens files, while the connection state,
' current path and credentials live in members declared elsewhere. File entries in the list carry
' the prefix "Datei: ", which the handlers strip to get the bare file name. Uploads and downloads
' run off the UI thread: each handler packs its parameters into one semicolon-separated string for
' BackgroundWorker_Warten. That worker's DoWork splits the string, and its RunWorkerCompleted
' restores the controls, reports the outcome and, when oeffnen is set, opens the copy saved in
' C:\TEMP. A second worker serves the LiBraS mode and closes ftpForm once its single transfer
' ends.
Imports System.IO
Imports System.ComponentModel

Public Class Form1

    ''' <summary>
    ''' Remote file name of the last upload; the other handlers declare a local datei that hides
    ''' this field.
    ''' </summary>
    Private datei As String

    'Überschreibt die OnPaint Methode um einen Farbverlauf als Hintergrung zu erzeugen
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Uses the form's outer Width and Height, so the gradient runs corner to corner from white
        ' at top left to slate gray at bottom right.
        Dim Bereich As New Rectangle(0, 0, Me.Width, Me.Height)
        Dim Verlauf As New Drawing2D.LinearGradientBrush(Bereich, Color.White, Color.LightSlateGray, Drawing2D.LinearGradientMode.ForwardDiagonal)
        e.Graphics.FillRectangle(Verlauf, Bereich)
        ' The brush is created anew on every paint, so it is released here to avoid piling up GDI
        ' handles.
        Verlauf.Dispose()
    End Sub

    'Öffnungsfunktion für die gewählte Datei
    Private Sub ListBox1_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox1.MouseDoubleClick

        ' With nothing selected, SelectedItem is Nothing and the ToString call throws a
        ' NullReferenceException, which the first Catch swallows so an empty double-click does
        ' nothing.
        Try
            If verbunden = True Then
                'Abfrage ob es sich um einen Ordner oder ein Datei handelt
                If ListBox1.SelectedItem.ToString.Contains("Datei: ") = False Then
                    ' Entries without the file prefix are treated as folders, but index 0 is never
                    ' entered.
                    If ListBox1.SelectedIndex > 0 Then
                        unterVerzeichnisse(ListBox1.SelectedItem.ToString)
                    End If
                Else
                    If MsgBox("Wollen Sie die Datei öffnen?!", vbYesNo) = vbYes Then
                        ' "Datei: " is seven characters long, so "Datei: a.txt" yields "a.txt".
                        Dim datei As String = ListBox1.SelectedItem.ToString.Substring(7)
                        Try
                            ' Rejects names that would resolve outside C:\TEMP before anything is
                            ' written there.
                            If Not liegtImOrdner("C:\TEMP\", datei) Then
                                MsgBox("Das Öffnen der Datei ist leider nicht möglich!")
                                Exit Sub
                            End If

                            'Prüfen ob Temp vorhanden ist + Meldung der Öffnungsfunktion
                            If Directory.Exists("C:\TEMP\") = False Then
                                Directory.CreateDirectory("C:\TEMP")
                            End If
                            ' Tells RunWorkerCompleted to launch the file instead of just
                            ' reporting success.
                            oeffnen = True

                            'BackgroundWorker vorbereiten
                            BackgroundWorker_Warten.RunWorkerAsync("2;" & aktHost & ";/" & aktuellerPfad & "/" & datei & ";" & aktUser & ";" & aktPwd & ";C:\TEMP\" & datei)

                            ' Setting this after RunWorkerAsync still works, because
                            ' RunWorkerCompleted is raised on the UI thread and cannot run until
                            ' this handler has returned.
                            aktDatei = datei
                        Catch ex As Exception
                            MsgBox("Das Öffnen der Datei ist leider nicht möglich!")
                        End Try
                    End If

                End If
            End If

        Catch ex1 As NullReferenceException
            'Nichts tun

        Catch ex As Exception
            MsgBox(ex.ToString)

        End Try

    End Sub

    'Verbindung mit dem Server wird hergestellt - Überprüfung der Eingabe
    Private Sub cmdVerbinden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVerbinden.Click
        ' Both Host and Zielverzeichnis are required; user name and password may be empty.
        If (txtHost.Text <> "") And (txtZielverzeichnis.Text <> "") Then
            verbinden(txtHost.Text, txtUser.Text, txtPassword.Text)
            ListBox1.Items.Clear()
            ' In Benutzer mode the root listing is shown right away; otherwise only a confirmation
            ' line is added.
            If Benutzer = True Then
                unterVerzeichnisse("")
            Else
                ListBox1.Items.Add("Sie wurden erfolgreich mit dem LiBraS - Server verbunden!")
            End If
        Else
            If Benutzer = False Then
                ListBox1.Items.Add("Um eine Verbindung herzustellen bitte die Textboxen Host und Zielverzeichnis ausfüllen!")
            Else
                MsgBox("Um eine Verbindung herzustellen bitte die Textboxen Host und Zielverzeichnis ausfüllen!")
            End If
        End If
    End Sub

    'Verbindung zum Server wird getrennt
    Private Sub cmdTrennen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTrennen.Click
        If verbunden = True Then
            trennen()
            ListBox1.Items.Clear()
            If Benutzer = True Then
                ' Clearing the path makes the next connection start browsing from the top again.
                aktuellerPfad = ""
            Else
                MsgBox("Sie haben die Verbindung getrennt!")
            End If
        Else
            MsgBox("Es besteht keine Verbindung!")
        End If
    End Sub

    'Gewähle Datei im Serververzeichnis wird gelöscht
    Private Sub cmdLoeschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLoeschen.Click
        If verbunden = True Then
            If ListBox1.SelectedIndex = -1 Then
                MsgBox("Bitte erst Datei zum Löschen auswählen!")
                Exit Sub
            End If
            ' The last occurrence of the prefix is used, so a name that itself contains "Datei: "
            ' is cut after its final occurrence.
            Dim pos As Integer = ListBox1.SelectedItem.ToString.LastIndexOf("Datei: ")
            If pos > -1 Then
                ' For "Datei: a.txt", pos is 0 and the length is 12 - 0 - 7 = 5, giving "a.txt".
                Dim datei As String = ListBox1.SelectedItem.ToString.Substring(pos + 7, ListBox1.SelectedItem.ToString.Length - pos - 7)
                loeschen(datei)
                ' Reloads the listing so the deleted file disappears.
                unterVerzeichnisse("")
            Else
                MsgBox("Ordner können in dieser Version nicht gelöscht werden!")
            End If
        Else
            MsgBox("Bitte erst Verbindung herstellen!")
        End If
    End Sub

    'Wenn Verbindung besteht kann in dem aktuellen Verzeichnis gesucht werden
    Private Sub cmdSuchen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSuchen.Click
        If verbunden = True Then
            suchen()
        Else
            MsgBox("Bitte erst Verbindung aufbauen!")
        End If
    End Sub

    'Hochladen einer lokalen Datei zum Server
    Private Sub cmdHochladen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHochladen.Click
        Dim openFileDialog1 As New OpenFileDialog()

        openFileDialog1.InitialDirectory = "c:\"
        openFileDialog1.Filter = "txt files (*.txt)|*.txt|All files (*.*)|*.*"
        ' FilterIndex is 1-based, so 2 preselects "All files (*.*)".
        openFileDialog1.FilterIndex = 2
        openFileDialog1.RestoreDirectory = True

        If openFileDialog1.ShowDialog() = DialogResult.OK Then
            Dim myStream As Stream
            ' The stream is opened only to confirm the chosen file is readable and is closed again
            ' at once; the upload itself uses the path.
            myStream = openFileDialog1.OpenFile()
            If (myStream IsNot Nothing) Then
                txtLocalOUT.Text = openFileDialog1.FileName
                myStream.Close()

                If verbunden = True Then
                    ' FileName from the dialog is a full path. If no separator is found, the whole
                    ' FileName is sent as the remote name.
                    Dim pos As Integer = openFileDialog1.FileName.LastIndexOf(Path.DirectorySeparatorChar)
                    If pos > -1 Then
                        datei = openFileDialog1.FileName.Substring(pos + 1, openFileDialog1.FileName.Length - pos - 1)
                        'BackgroundWorker vorbereiten
                        BackgroundWorker_Warten.RunWorkerAsync("1;" & txtLocalOUT.Text & ";" & aktHost & "/" & txtZielverzeichnis.Text & "/" & datei & ";" & aktUser & ";" & aktPwd)
                        ' Controls stay hidden and the wait label stays visible until
                        ' RunWorkerCompleted calls einblenden.
                        ausblenden()
                        lblWarten.Visible = True
                    Else
                        datei = openFileDialog1.FileName
                        'BackgroundWorker vorbereiten
                        BackgroundWorker_Warten.RunWorkerAsync("1;" & txtLocalOUT.Text & ";" & aktHost & "/" & txtZielverzeichnis.Text & "/" & datei & ";" & aktUser & ";" & aktPwd)
                        ausblenden()
                        lblWarten.Visible = True
                    End If
                Else
                    MsgBox("Bitte erst Verbindung aufbauen! Hochladen missglückt")

                End If
            Else
                MsgBox("Hochladen missglückt")
            End If
        End If
    End Sub

    'Herunterladen der gewählten Datei in Textbox "Empfangsverzeichnis"
    Private Sub cmdHerunterladen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHerunterladen.Click
        If verbunden = True Then
            Try
                If ListBox1.SelectedIndex > -1 Then
                    Dim pos As Integer = ListBox1.SelectedItem.ToString.LastIndexOf("Datei: ")

                    If pos > -1 Then
                        Dim datei As String = ListBox1.SelectedItem.ToString.Substring(pos + 7, ListBox1.SelectedItem.ToString.Length - pos - 7)

                        ' An empty receive folder is first filled from a folder dialog, and that
                        ' choice stays in txtFileIN for later downloads.
                        If txtFileIN.Text <> "" Then
                            ' Stops a name that would escape the chosen folder, for example one
                            ' starting with "..\".
                            If Not liegtImOrdner(txtFileIN.Text, datei) Then
                                MsgBox("Probleme beim Datei-Download!")
                                Exit Sub
                            End If
                            'BackgroundWorker vorbereiten
                            BackgroundWorker_Warten.RunWorkerAsync("2;" & aktHost & ";/" & aktuellerPfad & "/" & datei & ";" & aktUser & ";" & aktPwd & ";" & txtFileIN.Text & "/" & datei)
                            ausblenden()
                            lblWarten.Visible = True
                        Else
                            If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                txtFileIN.Text = FolderBrowserDialog1.SelectedPath
                                If Not liegtImOrdner(txtFileIN.Text, datei) Then
                                    MsgBox("Probleme beim Datei-Download!")
                                    Exit Sub
                                End If
                                'BackgroundWorker vorbereiten
                                BackgroundWorker_Warten.RunWorkerAsync("2;" & aktHost & ";/" & aktuellerPfad & "/" & datei & ";" & aktUser & ";" & aktPwd & ";" & txtFileIN.Text & "/" & datei)
                                ausblenden()
                                lblWarten.Visible = True
                            Else
                                MsgBox("Download abgebrochen!")
                            End If
                        End If
                    Else : MsgBox("Es handelt sich nicht um eine Datei!")
                    End If
                Else : MsgBox("Bitte erst Datei zum herunterladen auswählen!")
                End If
            Catch ex As Exception
                MsgBox("Probleme beim Datei-Download!")
            End Try
        Else
            MsgBox("Bitte erst Verbindung herstellen!")
        End If
    End Sub

    'Prüft ob der Dateiname innerhalb des angegebenen Ordners bleibt
    Private Function liegtImOrdner(ByVal ordner As String, ByVal name As String) As Boolean
        ' Normalises the folder to one trailing separator, so "C:\TEMP" and "C:\TEMP\" both become
        ' "C:\TEMP\".
        Dim basis As String = Path.GetFullPath(ordner).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
        ' Path.Combine returns name alone when it is rooted, so "D:\x" resolves outside and is
        ' refused.
        Dim ziel As String = Path.GetFullPath(Path.Combine(ordner, name))
        ' For "C:\TEMP\" and "a.txt" the target is "C:\TEMP\a.txt", which is accepted; "..\x"
        ' resolves to "C:\x" and is refused. The length check also refuses an empty name, which
        ' resolves to the folder itself.
        Return ziel.StartsWith(basis, StringComparison.OrdinalIgnoreCase) AndAlso ziel.Length > basis.Length
    End Function

    'Hintergrundprozess welcher die Funktion "Bitte warten ..." darstellt
    Private Sub BackgroundWorker_Warten_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker_Warten.DoWork
        ' Field 0 picks the operation; the remaining fields follow the order built by the click
        ' handlers.
        Dim args As Array = e.Argument.ToString.Split(";")

        ' A first field other than "1" or "2" leaves the job empty, and it completes without
        ' error.
        If args(0) = "1" Then
            'args(1) = txtLocalOUT.Text
            'args(2) = host, Verzeichnisangabe (in txt-Eingabe)
            'args(3) = aktUser
            'args(4) = aktPwd
            upload(args(1), args(2), args(3), args(4))

        ElseIf args(0) = "2" Then
            'args(1) = aktHost
            'args(2) = "/" & aktuellerPfad & "/" & datei
            'args(3) = aktUser
            'args(4) = aktPwd
            'args(5) = Zieldatei
            download(args(1), args(2), args(3), args(4), args(5))
        End If
    End Sub

    'Was soll nach dem Hintergrundprozess passieren?!
    Private Sub BackgroundWorker_Warten_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker_Warten.RunWorkerCompleted
        ' Runs after every job, whether it succeeded or failed, so the controls always come back.
        lblWarten.Visible = False
        einblenden()
        ' Refreshes the listing so an upload shows up in the current folder.
        If Benutzer = True Then
            unterVerzeichnisse("")

        End If
        ' An exception thrown by upload or download inside DoWork arrives here as e.Error.
        If e.Error IsNot Nothing Then
            'Die Übertragung ist gescheitert: Fehler melden und nichts öffnen
            MsgBox(e.Error.Message)
            oeffnen = False
        ElseIf oeffnen = False Then
            MsgBox("Übertragung erfolgreich!")
        Else
            If oeffnen = True Then
                ' Reset first, so the next transfer shows the success message instead of opening
                ' aktDatei again, also when no program can open this file.
                oeffnen = False
                Dim session As New Process
                ' Opens the copy with whatever program Windows associates with its extension.
                session.StartInfo.FileName = "C:\TEMP\" & aktDatei
                Try
                    session.Start()
                Catch ex As Exception
                    MsgBox("Das Öffnen der Datei ist leider nicht möglich!")
                End Try
            End If
        End If
    End Sub

    'Hintergrundprozess um die Funktion des LiBraS-Clients zu ermöglichen
    Private Sub BackgroundWorker_LiBraS_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker_LiBraS.DoWork
        ' The field count selects the job: four fields mean upload, six mean download with a
        ' delete flag, and any other count does nothing.
        Dim args As Array = e.Argument.ToString.Split(";")
        'Aufruf ohne Löschen
        If args.Length = 4 Then
            upload(args(0), args(1), args(2), args(3))
        Else
            'Aufruf mit Löschen
            If args.Length = 6 Then
                '0= Quelldatei,1= host,2= User,3=Pwd,4= Ablageverzeichnis,5=Löschbefehl
                ' Convert.ToInt32 throws on non-numeric text. An exception in DoWork ends the job
                ' and is passed to RunWorkerCompleted.
                loesch = Convert.ToInt32(args(5))
                ' The host is passed first and the source second, matching the order download
                ' takes in the "2" branch above.
                download(args(1), args(0), args(2), args(3), args(4))
            End If
        End If
    End Sub

    'Wenn der Hintergrundprozess beendet wurde, dann das Programm schließen
    Private Sub BackgroundWorker_LiBraS_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker_LiBraS.RunWorkerCompleted
        ' Runs whether DoWork finished normally or threw; a failure is reported before closing.
        If e.Error IsNot Nothing Then
            ' The message is shown before closing so the user still sees why the transfer failed.
            MsgBox(e.Error.Message)
        End If
        ' The form closes after each LiBraS job, whatever its outcome.
        ftpForm.Close()
    End Sub
End Class
