' Stand-in for WScript.Shell of the Windows Script Host, with the one member that the program calls.
' CreateObject("WScript.Shell") finds this class by its ProgId in WScriptShell.dll beside Thuiswerken.exe.
<System.Runtime.InteropServices.ProgId("WScript.Shell")>
Public Class WshShell

    Private Shared ReadOnly Roots As New Dictionary(Of String, String) From {
        {"HKCU", "HKEY_CURRENT_USER"}, {"HKLM", "HKEY_LOCAL_MACHINE"}, {"HKCR", "HKEY_CLASSES_ROOT"}}

    'schrijft de waarde in het register van de gebruiker: root\sleutel\naam
    Public Sub RegWrite(name As String, value As Object, type As String)
        Dim root = name.Substring(0, name.IndexOf("\"c))
        Dim last = name.LastIndexOf("\"c)
        Dim key = If(Roots.ContainsKey(root), Roots(root), root) & name.Substring(root.Length, last - root.Length)
        If type = "REG_DWORD" Then
            Microsoft.Win32.Registry.SetValue(key, name.Substring(last + 1), CInt(value), Microsoft.Win32.RegistryValueKind.DWord)
        Else
            Microsoft.Win32.Registry.SetValue(key, name.Substring(last + 1), CStr(value), Microsoft.Win32.RegistryValueKind.String)
        End If
    End Sub

End Class
