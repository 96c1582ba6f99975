' Each routine starts one of three fixed batch scripts in a minimized, focused window and returns
' at once without waiting for it to finish.
Option Explicit On 

Module wSystemComm
    Public Sub UploadFirmware()
            Shell("c:\cygwin\brickos-0.2.6.10.6\batchs\uploadfirm.bat", AppWinStyle.MinimizedFocus, False)
    End Sub
    Public Sub UploadJob()
            Shell("c:\cygwin\brickos-0.2.6.10.6\batchs\uploadprog.bat", AppWinStyle.MinimizedFocus, False)
    End Sub
    Public Sub UploadCali()
            Shell("c:\cygwin\brickos-0.2.6.10.6\batchs\uploadcali.bat", AppWinStyle.MinimizedFocus, False)
    End Sub
End Module
