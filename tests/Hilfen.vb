Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection

'Startet Debians pyftpdlib auf einem freien Port über einem temporären Ordner
<SetUpFixture>
Public Class FtpServer
    ''' <summary>
    ''' These credentials go to the server on its command line, and the form fields and command-line
    ''' tests use them.
    ''' </summary>
    Public Const User As String = "<FTP_USER>"
    Public Const Pwd As String = "<FTP_PASSWORD>"
    Public Shared Host As String
    ''' <summary>
    ''' Wurzel is the folder the server serves; tests read and write server files directly there
    ''' through ServerDatei.
    ''' </summary>
    Public Shared Wurzel As String
    Private Shared serverId As Integer

    ''' <summary>
    ''' The tree built here is the root with a.txt ("eins") and b.txt ("zwei"), plus Datenbanken
    ''' with c.txt ("drei") and d.db ("vier"). The listing and transfer tests compare against these
    ''' names and contents.
    ''' </summary>
    <OneTimeSetUp>
    Public Sub Starten()
        Wurzel = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(Path.Combine(Wurzel, "Datenbanken"))
        File.WriteAllText(Path.Combine(Wurzel, "a.txt"), "eins")
        File.WriteAllText(Path.Combine(Wurzel, "b.txt"), "zwei")
        File.WriteAllText(Path.Combine(Wurzel, "Datenbanken", "c.txt"), "drei")
        File.WriteAllText(Path.Combine(Wurzel, "Datenbanken", "d.db"), "vier")

        ' Port 0 lets the system pick a free loopback port. The listener is stopped at once, so
        ' the server can bind that port itself.
        Dim frei As New TcpListener(IPAddress.Loopback, 0)
        frei.Start()
        Dim port As Integer = CType(frei.LocalEndpoint, IPEndPoint).Port
        frei.Stop()
        ' -w grants the write access that the upload and delete tests need, and -d sets Wurzel as
        ' the served folder.
        Dim start As New ProcessStartInfo("/usr/bin/python3", String.Format("-m pyftpdlib -i 127.0.0.1 -p {0} -w -d ""{1}"" -u ""{2}"" -P ""{3}""", port, Wurzel, User, Pwd))
        start.UseShellExecute = False
        start.RedirectStandardError = True
        Dim server As Process = Process.Start(start)
        ' The process id is kept so that Beenden can kill the server after all tests.
        serverId = server.Id
        'Das Protokoll des Servers wird gelesen und verworfen, damit sein Puffer nicht voll läuft
        server.BeginErrorReadLine()
        Host = "ftp://127.0.0.1:" & port

        ' This polls up to 100 times with 100 ms pauses, about 10 seconds, until a TCP connect
        ' succeeds. A refused connection raises SocketException, and the loop tries again.
        For i As Integer = 1 To 100
            Try
                Using verbindung As New TcpClient("127.0.0.1", port)
                End Using
                Exit For
            Catch ex As SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
    End Sub

    <OneTimeTearDown>
    Public Sub Beenden()
        ' The server is killed before its folder is deleted.
        Process.GetProcessById(serverId).Kill()
        Directory.Delete(Wurzel, True)
    End Sub
End Class

'Gemeinsame Vorbereitung: ein neues ftpForm, angezeigt und mit dem Testserver ausgefüllt
Public MustInherit Class FensterTest
    'Texte der MsgBoxen, jede wurde mit Ja beantwortet
    Protected Meldungen As New List(Of String)
    'Datei, die im Dateidialog gewählt wird
    Protected Auswahl As String
    ''' <summary>
    ''' Antworter is a Windows Forms timer, so its ticks run on the UI thread inside the message
    ''' loop of a modal MsgBox or file dialog. That is how such dialogs get answered while
    ''' PerformClick blocks.
    ''' </summary>
    Private WithEvents Antworter As Timer

    ''' <summary>
    ''' Funktionen is a module, so its state outlives each test and is reset here. ftpForm is
    ''' replaced because the previous test disposed it. Zielverzeichnis "Datenbanken" is the server
    ''' folder the uploads must land in.
    ''' </summary>
    <SetUp>
    Public Sub Vorbereiten()
        Benutzer = True
        trennen()
        aktuellerPfad = ""
        loesch = 0
        oeffnen = False
        Meldungen.Clear()
        ftpForm = New Form1()
        ftpForm.Show()
        ftpForm.txtHost.Text = FtpServer.Host
        ftpForm.txtUser.Text = FtpServer.User
        ftpForm.txtPassword.Text = FtpServer.Pwd
        ftpForm.txtZielverzeichnis.Text = "Datenbanken"
        Antworter = New Timer()
        Antworter.Interval = 100
        Antworter.Start()
    End Sub

    <TearDown>
    Public Sub Aufraeumen()
        Antworter.Dispose()
        ftpForm.Dispose()
    End Sub

    'Beantwortet offene MsgBoxen mit Ja und wählt im Dateidialog die Datei Auswahl
    Private Sub Antworter_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Antworter.Tick
        ' OpenForms is copied with ToList because answering a dialog can change the collection
        ' during the loop. The dialog types are matched by type name and read through private
        ' fields.
        For Each offen As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If offen.GetType().Name = "MessageBoxForm" Then
                Meldungen.Add(CStr(Feld(offen, "msgbox_text")))
                ' Setting DialogResult closes the modal box, and the waiting MsgBox call returns
                ' Yes.
                offen.DialogResult = DialogResult.Yes
            ElseIf offen.GetType().Name = "DialogForm" Then
                ' The owner field leads to the dialog object holding the file name box and the
                ' open button. Entering Auswahl and clicking the button selects that file.
                Dim dialog As Object = Feld(offen, "owner")
                CType(Feld(dialog, "fileNameComboBox"), ComboBox).Text = Auswahl
                CType(Feld(dialog, "openSaveButton"), Button).PerformClick()
            End If
        Next
    End Sub

    ''' <summary>
    ''' GetField with these flags skips private fields declared on base classes, so the loop walks
    ''' up BaseType until the field is found.
    ''' </summary>
    Private Shared Function Feld(ByVal objekt As Object, ByVal name As String) As Object
        Dim typ As Type = objekt.GetType()
        Do While typ.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance) Is Nothing
            typ = typ.BaseType
        Loop
        Return typ.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(objekt)
    End Function

    'Verarbeitet Fensternachrichten, bis die Bedingung erfüllt ist (höchstens 30 Sekunden)
    Protected Sub Warten(ByVal bedingung As Func(Of Boolean))
        ' DoEvents lets timer ticks and background completion events run on this thread. On
        ' timeout the assertion fails and shows the messages collected so far.
        Dim ende As Date = Date.Now.AddSeconds(30)
        Do Until bedingung() OrElse Date.Now > ende
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Assert.That(bedingung(), "Zeit abgelaufen, Meldungen: " & String.Join(" | ", Meldungen))
    End Sub

    Protected Shared Function Eintraege() As String()
        Return ftpForm.ListBox1.Items.Cast(Of Object)().Select(Function(eintrag) eintrag.ToString()).ToArray()
    End Function

    'Wählt den Eintrag und doppelklickt ihn wie die Maus
    Protected Shared Sub Doppelklick(ByVal eintrag As String)
        ftpForm.ListBox1.SelectedItem = eintrag
        ' No public method raises a double click, so OnMouseDoubleClick is invoked by reflection
        ' with a left-button, two-click event. SelectedItem is set first because that is the entry
        ' a double-click handler would read.
        GetType(Control).GetMethod("OnMouseDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ftpForm.ListBox1, {New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0)})
    End Sub

    'Startet FTP10.exe unter Mono als eigenen Prozess
    Protected Shared Function ProgrammStarten(ByVal ParamArray argumente() As String) As Process
        ' Each part is quoted so paths with spaces stay one argument. The first part is the
        ' program's own assembly.
        Dim start As New ProcessStartInfo("mono", String.Join(" ", {GetType(Form1).Assembly.Location}.Concat(argumente).Select(Function(teil) """" & teil & """")))
        start.UseShellExecute = False
        Return Process.Start(start)
    End Function

    Protected Shared Function ServerDatei(ByVal ParamArray teile() As String) As String
        ' For example, ServerDatei("Datenbanken", "c.txt") yields Wurzel/Datenbanken/c.txt.
        Return Path.Combine({FtpServer.Wurzel}.Concat(teile).ToArray())
    End Function
End Class
