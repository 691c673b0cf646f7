' Hooks an existing window handle and raises each incoming message as an event.
Imports System.Windows.Forms
Public Class SubClass
    Inherits NativeWindow
    Event CallBackProc(ByRef m As Message)
    '重写WndProc事件
    Protected Overrides Sub WndProc(ByRef m As Message)
        ' No base call here, so a message gets default processing only if a handler passes it to
        ' CallDefWndProc.
        RaiseEvent CallBackProc(m)
    End Sub
    '定义一个接口供窗体调用基类的WndProc事件，以便处理没处理的消息
    Public Sub CallDefWndProc(ByRef m As Message)
        MyBase.WndProc(m)
    End Sub
    Public Sub New(ByVal handle As IntPtr)
        Me.AssignHandle(handle)
    End Sub
End Class
