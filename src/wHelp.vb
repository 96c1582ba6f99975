''' <summary>
''' Opens help by running a fixed batch script hidden, without waiting for it.
''' </summary>
Module wHelp
    Public Sub OpenHelp()
        Shell("c:\cygwin\brickos-0.2.6.10.6\batchs\OpenHelp.bat", AppWinStyle.Hide, False)
    End Sub
End Module
