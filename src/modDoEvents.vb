' Provides a one-step message pump for Windows CE through coredll. Each call to myDoEvents removes
' and dispatches at most one queued message for any window. When the queue is empty it sleeps for
' 1 ms, so a polling loop stays responsive without spinning.
#Region " Option Statements "

Option Explicit On 
Option Strict On

#End Region ' Option Statements

Module modDoEvents

#Region " Structures "

    ''' <summary>
    ''' Field order and sizes mirror the native MSG layout, with the point split into two Int32
    ''' values, so PeekMessage can fill it by reference.
    ''' </summary>
    Friend Structure MSG
        Dim hwnd As IntPtr
        Dim Msg As Int32
        Dim wParam As IntPtr
        Dim lParam As IntPtr
        Dim time As Int32
        Dim pt_x As Int32
        Dim pt_y As Int32
    End Structure

#End Region ' Structures

#Region " Declarations "

    Private Declare Function PeekMessage Lib "coredll.dll" (ByRef lpMsg As MSG, _
                                                           ByVal hWnd As IntPtr, _
                                                           ByVal wMsgFilterMin As UInt32, _
                                                           ByVal wMsgFilterMax As UInt32, _
                                                 ByVal wRemoveMsg As UInt32) As Boolean

    Private Declare Function GetMessage Lib "coredll.dll" Alias "GetMessageW" (ByRef lpMsg As MSG, _
                                 ByVal hWnd As IntPtr, _
                                 ByVal wMsgFilterMin As UInt32, _
                                 ByVal wMsgFilterMax As UInt32) As Boolean

    Private Declare Function TranslateMessage Lib "coredll.dll" _
                    (ByRef lpMsg As MSG) As Boolean
    Private Declare Function DispatchMessage Lib "coredll.dll" _
                    (ByRef lpMsg As MSG) As Boolean

#End Region ' Declarations

#Region " Methods "

    Public Sub myDoEvents()

        Dim winMsg As MSG

        ' A zero window handle and a 0,0 filter take any message for the thread; 1 is PM_REMOVE,
        ' so the message leaves the queue before it is dispatched.
        If PeekMessage(winMsg, IntPtr.Zero, 0, 0, 1) = True Then
            TranslateMessage(winMsg)
            DispatchMessage(winMsg)
        Else
            ' The idle wait yields the CPU when no message is pending.
            System.Threading.Thread.Sleep(1)
        End If

    End Sub

#End Region ' Methods

End Module
