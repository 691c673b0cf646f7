' Stand-in for the maker's shared library LMWebCreatorCommon (not to be had): background work queued by key, and a re-entrance guard.
Imports System.Threading

Namespace Global.LMWebCreatorCommon

    Public Class KeyedTaskManager
        Private ReadOnly m_lock As New Object
        Private ReadOnly m_maxRunning As Integer
        Private ReadOnly m_delayMs As Integer
        Private ReadOnly m_order As New List(Of String)
        Private ReadOnly m_waiting As New Dictionary(Of String, Func(Of CancellationToken, Task))
        Private ReadOnly m_running As New Dictionary(Of String, CancellationTokenSource)
        Private m_runningCount As Integer

        Public Event CountsChanged As EventHandler

        ''' <summary>At most maxRunning actions run at once; each waits delayMs first, so a newer action with its key replaces it.</summary>
        Public Sub New(maxRunning As Integer, delayMs As Integer)
            m_maxRunning = Math.Max(1, maxRunning)
            m_delayMs = delayMs
            If Context.AppCtx.m_taskManager Is Nothing Then Context.AppCtx.m_taskManager = Me
        End Sub

        Public ReadOnly Property Queued As Integer
            Get
                SyncLock m_lock
                    Return m_order.Count + m_runningCount
                End SyncLock
            End Get
        End Property

        Public Sub Enqueue(key As String, action As Func(Of CancellationToken, Task))
            SyncLock m_lock
                If Not m_waiting.ContainsKey(key) Then m_order.Add(key)
                m_waiting(key) = action
                Dim running As CancellationTokenSource = Nothing
                If m_running.TryGetValue(key, running) Then running.Cancel()
            End SyncLock
            RaiseEvent CountsChanged(Me, EventArgs.Empty)
            Task.Delay(m_delayMs).ContinueWith(Sub(t) Pump())
        End Sub

        Private Sub Pump()
            Do
                Dim key As String
                Dim action As Func(Of CancellationToken, Task)
                Dim cts As CancellationTokenSource
                SyncLock m_lock
                    If m_runningCount >= m_maxRunning OrElse m_order.Count = 0 Then Return
                    cts = New CancellationTokenSource()
                    key = m_order(0)
                    m_order.RemoveAt(0)
                    action = m_waiting(key)
                    m_waiting.Remove(key)
                    m_running(key) = cts
                    m_runningCount += 1
                End SyncLock
                Task.Run(Function() Run(key, action, cts))
            Loop
        End Sub

        Private Async Function Run(key As String, action As Func(Of CancellationToken, Task), cts As CancellationTokenSource) As Task
            Try
                Await action(cts.Token)
            Catch ex As OperationCanceledException
            Catch ex As Exception
                Context.CoreCtx.DebugLog("Task " & key & " failed: " & ex.ToString())
            End Try
            SyncLock m_lock
                m_runningCount -= 1
                Dim current As CancellationTokenSource = Nothing
                If m_running.TryGetValue(key, current) AndAlso current Is cts Then m_running.Remove(key)
            End SyncLock
            cts.Dispose()
            RaiseEvent CountsChanged(Me, EventArgs.Empty)
            Pump()
        End Function
    End Class

    Public Class ProcessingHelper
        Private m_count As Integer

        Public ReadOnly Property IsProcessing As Boolean
            Get
                Return m_count > 0
            End Get
        End Property

        Public Function Start() As IDisposable
            Interlocked.Increment(m_count)
            Return New Scope(Me)
        End Function

        Private Class Scope
            Implements IDisposable
            Private m_owner As ProcessingHelper

            Public Sub New(owner As ProcessingHelper)
                m_owner = owner
            End Sub

            Public Sub Dispose() Implements IDisposable.Dispose
                If m_owner Is Nothing Then Return
                Interlocked.Decrement(m_owner.m_count)
                m_owner = Nothing
            End Sub
        End Class
    End Class

End Namespace
