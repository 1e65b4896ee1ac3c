' Start, registry set-up and update check: Form1 shown in this process, as the program shows it at start.
<CollectionDefinition("stand-ins")>
Public Class StandInsCollection
    Implements ICollectionFixture(Of StandIns)
End Class

<Collection("stand-ins")>
Public Class FormTests
    ''' <summary>
    ''' The tests delete this key and then read its subkeys thuiswerken and mail, which Form1 is
    ''' expected to fill on start.
    ''' </summary>
    Private Const ZoneMap = "Software\Microsoft\Windows\CurrentVersion\Internet Settings\ZoneMap\Domains\school.example"
    Private Const Servers = "Software\Microsoft\Terminal Server Client\Servers\mail.school.example"
    ''' <summary>
    ''' The same instance is passed to every test class in the collection, so a file served by one
    ''' test stays for later tests until another Serve call overwrites it.
    ''' </summary>
    Private ReadOnly Stand As StandIns

    Public Sub New(stand As StandIns)
        Me.Stand = stand
    End Sub

    ''' <summary>
    ''' Nothing is returned both when the key is missing and when the value is missing, so a failed
    ''' registration fails the assertions instead of throwing.
    ''' </summary>
    Private Function Value(key As String, name As String) As Object
        Return Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\" & key, name, Nothing)
    End Function

    <Fact>
    Public Sub StartShowsReadyAndTheProgramsVersion()
        Dim version = FileVersionInfo.GetVersionInfo(Application.ExecutablePath).FileVersion
        ' Serving the running program's own file version makes the two versions equal, which
        ' should give the ready state.
        Stand.Serve("Thuiswerkversion.txt", version)
        Using form As New Form1
            form.Show()
            Assert.Equal("Thuiswerken Gereed", form.Controls("status").Text)
            Assert.True(form.Controls("Button2").Visible)
            Assert.False(form.Controls("Button3").Visible)
            Assert.Equal("versie: " & version, form.Controls("hverlabel").Text)
        End Using
    End Sub

    <Fact>
    Public Sub StartRegistersTheSchoolsSitesAndUserNameHint()
        ' With False, DeleteSubKeyTree does not throw on a missing key, so each run starts without
        ' the keys whether or not an earlier run created them.
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(ZoneMap, False)
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(Servers, False)
        Using form As New Form1
            form.Show()
        End Using
        ' The expected 2 is an Integer, so this passes only for a DWORD value; a string "2" would
        ' not be equal.
        Assert.Equal(2, Value(ZoneMap & "\thuiswerken", "http"))
        Assert.Equal(2, Value(ZoneMap & "\mail", "http"))
        Assert.Equal("ADM\", Value(Servers, "UsernameHint"))
    End Sub

    <Fact>
    Public Sub StartFillsZonesWithoutValueAndKeepsTheUsersHint()
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(ZoneMap, False)
        ' The keys exist but have no http value, so this checks that start fills in the value and
        ' does not skip keys that already exist.
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey(ZoneMap & "\thuiswerken").Close()
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey(ZoneMap & "\mail").Close()
        ' A hint the user already set must survive start, while the default "ADM\" is written only
        ' when no hint is there.
        Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\" & Servers, "UsernameHint", "ADM\jan")
        Using form As New Form1
            form.Show()
        End Using
        Assert.Equal(2, Value(ZoneMap & "\thuiswerken", "http"))
        Assert.Equal(2, Value(ZoneMap & "\mail", "http"))
        Assert.Equal("ADM\jan", Value(Servers, "UsernameHint"))
    End Sub

    <Fact>
    Public Sub StartWithAnotherVersionServedOffersTheUpdate()
        ' Any version that differs from the program's own should lead to the update path.
        Stand.Serve("Thuiswerkversion.txt", "9.8.7.6")
        Using form As New Form1
            form.Show()
            Assert.Equal("Update noodzakelijk..", form.Controls("status").Text)
            Assert.True(form.Controls("updatelabel").Visible)
            Assert.Equal("Nieuwe versie:9.8.7.6 Beschikbaar, klik hier om te updaten.", form.Controls("updatelabel").Text)
            Assert.False(form.Controls("Button2").Visible)
            Assert.True(form.Controls("Button3").Visible)
            ' Button3 takes the place of Button2 at the same location.
            Assert.Equal(form.Controls("Button2").Location, form.Controls("Button3").Location)
        End Using
    End Sub

End Class
