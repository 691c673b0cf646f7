Imports System.Runtime.InteropServices

''' <summary>
''' MOUSEINPUT of the Windows SendInput call.
''' </summary>
<StructLayout(LayoutKind.Sequential)>
Public Structure usMouseInput
    Public dx As Integer
    Public dy As Integer
    Public mouseData As Integer
    Public dwFlags As Integer
    Public time As Integer
    Public dwExtraInfo As IntPtr

    Public Sub New(ByVal mouseData As Integer, ByVal dwFlags As Integer)
        Me.mouseData = mouseData
        Me.dwFlags = dwFlags
    End Sub
End Structure

''' <summary>
''' INPUT of the Windows SendInput call, holding a mouse input (type INPUT_MOUSE = 0).
''' </summary>
<StructLayout(LayoutKind.Sequential)>
Public Structure usSendInputInfo_MouseEvent
    Public type As Integer
    Public mi As usMouseInput

    Public Sub New(ByVal mi As usMouseInput)
        Me.type = 0
        Me.mi = mi
    End Sub
End Structure

''' <summary>
''' COPYDATASTRUCT of the WM_COPYDATA message.
''' </summary>
<StructLayout(LayoutKind.Sequential)>
Public Structure CopyData
    Public dwData As IntPtr
    Public cbData As Integer
    Public lpData As IntPtr
End Structure
