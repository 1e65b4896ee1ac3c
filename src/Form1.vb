Imports System.Windows.Forms
Public Class Form1

    ''' <summary>
    ''' On load, makes sure the zone and Remote Desktop registry entries exist and shows the ready
    ''' status. It then compares the running file's version with the version text on the server, and
    ''' swaps the connect button for the update button when they differ.
    ''' </summary>
    Private Sub Form1_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        'regkeys opstellen
        Dim Shell
        Shell = CreateObject("WScript.Shell")
        ' The four branches test in turn for each domain key and then for each HTTP value. The
        ' first one found missing rewrites both http values as DWORD 2, so a partial setup is
        ' completed for both sites, and nothing is written when all four exist.
        If bestaatregkey("Software\Microsoft\Windows\CurrentVersion\Internet Settings\ZoneMap\Domains\school.example\thuiswerken") Is Nothing Then
            Shell.RegWrite("HKCU\Software\Microsoft\Windows\CurrentVersion\Internet Settings\ZoneMap\Domains\school.example\thuiswerken\http", 2, "REG_DWORD")
            Shell.RegWrite("HKCU\Software\Microsoft\Windows\CurrentVersion\Internet Settings\ZoneMap\Domains\school.example\mail\http", 2, "REG_DWORD")
        ElseIf bestaatregkey("Software\Microsoft\Windows\CurrentVersion\Internet Settings\ZoneMap\Domains\school.example\mail") Is Nothing Then
            Shell.RegWrite("HKCU\Software\Microsoft\Windows\CurrentVersion\Internet Settings\ZoneMap\Domains\school.example\thuiswerken\http", 2, "REG_DWORD")
            Shell.RegWrite("HKCU\Software\Microsoft\Windows\CurrentVersion\Internet Settings\ZoneMap\Domains\school.example\mail\http", 2, "REG_DWORD")
        ElseIf My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Internet Settings\ZoneMap\Domains\school.example\thuiswerken", "HTTP", Nothing) Is Nothing Then
            Shell.RegWrite("HKCU\Software\Microsoft\Windows\CurrentVersion\Internet Settings\ZoneMap\Domains\school.example\thuiswerken\http", 2, "REG_DWORD")
            Shell.RegWrite("HKCU\Software\Microsoft\Windows\CurrentVersion\Internet Settings\ZoneMap\Domains\school.example\mail\http", 2, "REG_DWORD")
        ElseIf My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Internet Settings\ZoneMap\Domains\school.example\mail", "HTTP", Nothing) Is Nothing Then
            Shell.RegWrite("HKCU\Software\Microsoft\Windows\CurrentVersion\Internet Settings\ZoneMap\Domains\school.example\thuiswerken\http", 2, "REG_DWORD")
            Shell.RegWrite("HKCU\Software\Microsoft\Windows\CurrentVersion\Internet Settings\ZoneMap\Domains\school.example\mail\http", 2, "REG_DWORD")
        End If

        'toevoegen registerkey
        If bestaatregkey("Software\Microsoft\Terminal Server Client\Servers\mail.school.example") Is Nothing Then
            ' Written only when the server key is absent, so a hint the user already has is left
            ' untouched.
            Shell.RegWrite("HKCU\Software\Microsoft\Terminal Server Client\Servers\mail.school.example\UsernameHint", "ADM\", "REG_SZ")
        End If

        Dim tempstring = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Terminal Server Client\Servers\mail.school.example", "UserNameHint", Nothing)


        ' The ready state is set before the version check, so it shows even if the server cannot
        ' be reached; the check below may replace it.
        status.Text = "Thuiswerken Gereed"
        status.ForeColor = Drawing.Color.DarkGreen
        status.Width = Me.Width
        Button2.Visible = True
        status.Visible = True

        'versie controle
        Dim programmapad
        programmapad = Application.ExecutablePath
        Dim huidige = GetFileVersion(programmapad).ToString
        hverlabel.Text = "versie: " & huidige
        hverlabel.Visible = True
        'controle op update
        Dim controlestring As String
        Dim Client = New System.Net.WebClient
        Try
            'ophalen versienummer en ter vergelijking inlezen
            controlestring = Client.DownloadString("http://mail.school.example/Thuiswerkversion.txt")
            If Trim(controlestring) <> Trim(huidige) Then
                updatelabel.Text = "Nieuwe versie:" & controlestring & " Beschikbaar, klik hier om te updaten."
                status.ForeColor = Drawing.Color.Black
                updatelabel.Visible = True
                status.Text = "Update noodzakelijk.."
                Button2.Visible = False
                ' The update button is moved onto the hidden connect button's spot on the form.
                Button3.Left = Button2.Left
                Button3.Top = Button2.Top
                Button3.Visible = True
            End If

        Catch ex As Exception
            ' A failed check only warns. The form stays in the ready state, so connecting remains
            ' possible.
            MessageBox.Show("Fout opgetreden met opzoeken van Thuiswerk Versie" & vbCr & "Controleer uw internet verbinding." & vbCr & "Neem anders contact op met Systeembeheer", "www.school.example", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Downloads the connection settings as text and saves them as an .rdp file under the user's
    ''' roaming AppData folder. It then starts the Remote Desktop client on that file and ends this
    ''' program.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Try
            'downloaden mstsc connectie
            Dim Client = New System.Net.WebClient
            Dim url = "http://mail.school.example/thuiswerken.txt"
            Dim tempstring = Client.DownloadString(url)

            'aanmaken tijdelijke folder voor rdp bestand
            Dim dir = Environment.GetEnvironmentVariable("appdata") & "\Thuiswerken"
            Dim info As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(dir)

            ' A failure here is only reported. The file write below then fails too and shows its
            ' own message.
            Try
                If Not info.Exists Then
                    info.Create()
                End If
            Catch ex As Exception
                MessageBox.Show("Fout met aanmaken folders voor Thuiswerkconnectie. neem contact op met Systeembeheer", "www.school.example", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try


            Try
                'opstellen locatie bestand
                Dim file = dir & "\thuiswerken.rdp"

                'schrijven bestand
                Dim writer As New System.IO.StreamWriter(file)
                writer.Write(tempstring)
                writer.Close()


                ' start connectie
                Dim Startinfo As New System.Diagnostics.ProcessStartInfo()
                Startinfo.FileName = "MSTSC.exe"
                ' The path is wrapped in quotes so that an AppData path containing spaces reaches
                ' MSTSC as one argument.
                Startinfo.Arguments = """" & dir & "\thuiswerken.rdp" & """"
                ' The End after this call quits the whole application at once, so the form closes
                ' as soon as the client is started.
                Process.Start(Startinfo)
                End
            Catch ex As Exception
                MessageBox.Show("Fout met aanmaken Thuiswerkconnectie. neem contact op met Systeembeheer", "www.school.example", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        Catch ex As Exception
            ' Reached when the download at the top fails, before any folder or file is touched.
            MessageBox.Show("Fout opgetreden met configureren van uw thuiswerksessie" & vbCr & "Controleer uw internet verbinding." & vbCr & "Neem anders contact op met Systeembeheer", "www.school.example", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Downloads the updater into the same AppData folder and starts it with this program's full
    ''' path as its single quoted argument, then quits.
    ''' </summary>
    Private Sub updatelabel_Click(sender As System.Object, e As System.EventArgs) Handles updatelabel.Click
        'aanmaken folder
        Dim dir = Environment.GetEnvironmentVariable("appdata") & "\Thuiswerken"
        Dim info As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(dir)

        Try
            If Not info.Exists Then
                info.Create()
            End If
        Catch ex As Exception
            MessageBox.Show("Fout met aanmaken folders voor Autoupdate. neem contact op met Systeembeheer", "www.school.example", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        'download updater naar folder
        Try
            Using WC As New System.Net.WebClient
                WC.DownloadFile("http://thuiswerken.school.example/AutoUpdater.exe", dir & "\Autoupdater.exe")
            End Using
        Catch ex As Exception
            MessageBox.Show("Fout opgetreden met downloaden van de Autoupdate" & vbCr & "Controleer uw internet verbinding." & vbCr & "Neem anders contact op met Systeembeheer", "www.school.example", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Leaves without starting anything, so a download that failed is never launched.
            Exit Sub
        End Try
        Dim Startinfo As New System.Diagnostics.ProcessStartInfo()
        Dim programmapad
        programmapad = Application.ExecutablePath
        Startinfo.FileName = dir & "\Autoupdater.exe"
        Startinfo.Arguments = """" & programmapad & """"
        ' The End that follows means this program is no longer running once the updater has been
        ' started.
        Process.Start(Startinfo)
        End
    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        ' Shares the update label's handler, so both controls start the same update.
        updatelabel_Click(Me, System.EventArgs.Empty)
    End Sub

End Class
