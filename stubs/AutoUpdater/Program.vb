' Stand-in for the school's updater AutoUpdater.exe, which Thuiswerken downloads and starts with its own path.
' It only reports which program it was asked to update.
Module Program
    Sub Main(args As String())
        Console.WriteLine("AutoUpdater: bijwerken van " & String.Join(" ", args))
    End Sub
End Module
