''' <summary>
''' Helpers that read a file's version as a Version and test for a current-user registry subkey by
''' opening it writable, returning the closed key or Nothing.
''' </summary>
Module Module1
    Public Function GetFileVersion(ByVal filename As String) As Version
        Return Version.Parse(FileVersionInfo.GetVersionInfo(filename).FileVersion)
    End Function

    Public Function bestaatregkey(ByVal regkey As String)
        Dim valreg
        valreg = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(regkey, True)
        If valreg IsNot Nothing Then valreg.Close()
        Return valreg

    End Function

End Module
