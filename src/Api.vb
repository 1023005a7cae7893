''' <summary>
''' Declares Windows CE system calls from CoreDll.dll for window capture, focus, foreground control,
''' showing and finding windows, loading icons and module handles, synthesizing keystrokes and
''' polling key state. Each is a direct platform call with no wrapper, so argument types must match
''' the native signatures.
''' </summary>
Module Api


    Declare Function GetCapture Lib "Coredll.dll" Alias "GetCapture" () As IntPtr

    Declare Function SetForegroundWindow Lib "CoreDll.dll" Alias "SetForegroundWindow" (ByVal hWnd As IntPtr) As Boolean
    Declare Function GetForegroundWindow Lib "CoreDll.dll" Alias "GetForegroundWindow" () As IntPtr
    Declare Function GetFocus Lib "CoreDll.dll" Alias "GetFocus" () As IntPtr


    Declare Sub keybd_event Lib "CoreDll.dll" (ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As Int32, ByVal dwExtraInfo As Int32)

    ''' <summary>
    ''' A negative result means the high bit is set, which marks the key as currently down.
    ''' </summary>
    Declare Function GetAsyncKeyState Lib "CoreDll.dll" (ByVal vKey As Int32) As Int16

    Declare Function LoadIcon Lib "CoreDll.dll" (ByVal hInst As IntPtr, ByVal IconName As String) As IntPtr


    Declare Function GetModuleHandle Lib "CoreDll.dll" (ByVal lpModuleName As String) As IntPtr

    Declare Function ShowWindow Lib "CoreDll.dll" (ByVal hWnd As IntPtr, ByVal nCmdShow As Integer) As Integer


    Declare Function FindWindow Lib "CoreDll.dll" (ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr


End Module
