' Runs the program's startup entirely through the ftpForm dialog instead of a normal main form.
' With no command-line argument, it prepares the form for interactive use and shows it. With an
' argument, it splits that argument on semicolons, connects through verbinden, hands the parts to
' BackgroundWorker_LiBraS and then shows the form. Only the first argument is read, and any
' further ones are ignored.
Imports System.EventArgs
Imports System.Windows.Forms

Namespace My
    Partial Friend Class MyApplication

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            ' Cancelling startup stops the framework from running a main form, so the program ends
            ' once the dialogs below close.
            e.Cancel = True

            If e.CommandLine.Count = 0 Then

                Abrunden(ftpForm, 0, 0, ftpForm.Width, ftpForm.Height, 10)

                ' When Benutzer is False, the form is reduced to uploading: the other actions are
                ' hidden and the connection fields are locked.
                If Benutzer = False Then
                    ftpForm.cmdHerunterladen.Visible = False
                    ftpForm.cmdSuchen.Visible = False
                    ftpForm.cmdLoeschen.Visible = False
                    ftpForm.txtInfo.Text = "Um Ihre Datenbank zu LiBraS zu übetragen, klicken Sie bitte zuerst auf 'Verbinden', dann auf 'Datei hochladen' und wählen die gewünschte Datenbank aus. Danach auf 'Trennen' klicken und das Programm verlassen"

                    ftpForm.txtHost.Text = "ftp://ftp.example"
                    ftpForm.txtHost.Enabled = False
                    ftpForm.txtPassword.Text = "<FTP_PASSWORD>"
                    ftpForm.txtPassword.Enabled = False
                    ftpForm.txtPassword.PasswordChar = "*"c
                    ftpForm.txtUser.Text = "<FTP_USER>"
                    ftpForm.txtUser.Enabled = False

                    ftpForm.txtZielverzeichnis.Text = "Datenbanken"
                    ftpForm.txtZielverzeichnis.Enabled = False
                    ftpForm.txtZielverzeichnis.PasswordChar = "*"c

                    ftpForm.txtFileIN.Visible = False
                    ftpForm.txtStichwort.Visible = False
                    ftpForm.Label7.Visible = False
                    ftpForm.Label10.Visible = False
                    ftpForm.ToolTip1.Active = False
                End If

                ' These are set again outside the If, so they are also prefilled, but still
                ' editable, when Benutzer is True.
                ftpForm.txtHost.Text = "ftp://ftp.example"
                ftpForm.txtPassword.Text = "<FTP_PASSWORD>"
                ftpForm.txtUser.Text = "<FTP_USER>"
                ftpForm.txtZielverzeichnis.Text = "Datenbanken"

                ftpForm.ShowDialog()

            Else
                Dim werte As Array = e.CommandLine.Item(0).Split(";"c)

                ' With five fields, e.g. "a;b;c;d;e", verbinden gets c, d and e, and the worker
                ' gets "a;c;d;e"; b is not used.
                If werte.Length = 5 Then

                    ausblenden()
                    ftpForm.lblWarten.Visible = True
                    verbinden(werte(2), werte(3), werte(4))
                    ftpForm.BackgroundWorker_LiBraS.RunWorkerAsync(werte(0) & ";" & werte(2) & ";" & werte(3) & ";" & werte(4))
                    ftpForm.ShowDialog()

                ElseIf werte.Length = 6 Then

                    Dim dbPfad As String = werte(1)

                    ausblenden()
                    ftpForm.lblWarten.Visible = True
                    If werte(1).EndsWith("/*") = True Then
                        dbPfad = werte(1).Remove(werte(1).Length - 1)
                    End If

                    verbinden(werte(0) & dbPfad, werte(2), werte(3))
                    ftpForm.BackgroundWorker_LiBraS.RunWorkerAsync(werte(1) & ";" & werte(0) & ";" & werte(2) & ";" & werte(3) & ";" & werte(4) & ";" & werte(5))
                    ftpForm.ShowDialog()

                Else
                    ' Any other field count shows only this message, and no form is shown.
                    MsgBox("Es fehlen Werte zur FTP-Übertragung!")
                End If

            End If
        End Sub
    End Class
End Namespace
