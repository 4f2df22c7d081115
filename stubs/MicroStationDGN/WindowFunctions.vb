' Stand-in for the Windows call ShowWindow (user32), which is not to be had here. The CAD session
' of the MicroStationDGN stand-in has no window of its own, so there is nothing to show or hide.

Public Enum SHOW_WINDOW
    SW_FORCEMINIMIZE = 11
End Enum

Public Module WindowFunctions
    ''' <summary>
    ''' Does nothing and returns False: no window was visible.
    ''' </summary>
    Public Function ShowWindow(ByVal hWnd As IntPtr, ByVal nCmdShow As SHOW_WINDOW) As Boolean
        Return False
    End Function
End Module
