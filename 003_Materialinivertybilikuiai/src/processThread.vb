Imports System.Runtime.InteropServices
Imports System.Threading

Public Class processThread
    Private Declare Function SetForegroundWindow Lib "User32.dll" Alias _
            "SetForegroundWindow" (ByVal hWnd As IntPtr) As IntPtr
    Private Declare Function ShowWindow Lib "User32.dll" Alias _
            "ShowWindow" (ByVal hWnd As IntPtr, ByVal nCmdShow As Integer) As IntPtr
    Private Shared messages As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Holds every thread started by Show, newest last, so Start can reach it by index.
    ''' </summary>
    Private Shared t As List(Of System.Threading.Thread) = New List(Of System.Threading.Thread)
    ''' <summary>
    ''' The windows that showForm has made and Close has not closed yet; guarded, as t is, by SyncLock t.
    ''' </summary>
    Private Shared forms As List(Of Form) = New List(Of Form)

    ''' <summary>
    ''' Each call runs showForm on its own new thread. Any failure to create or start it is
    ''' swallowed.
    ''' </summary>
    Public Shared Sub Show(ByVal message As String)
        Try
            SyncLock t
                t.Add(New System.Threading.Thread(AddressOf showForm))
                ' The message goes in as the thread's start argument, and showForm receives it as its
                ' parameter.
                t.Item(t.Count - 1).Start(message)
            End SyncLock
        Catch ex As Exception
        End Try
    End Sub

    Private Shared Sub formDisposed()
        Try
            Dim exeProcess() As Process = _
            Process.GetProcessesByName(My.Application.Info.AssemblyName)
            ' Acts only when exactly one process carries this assembly's name.
            If exeProcess.Length = 1 Then
                Dim index As Integer
                If CType(exeProcess(0).MainWindowHandle, Int32) = 0 Then
                    index = 1
                Else
                    index = 0
                End If
                SetForegroundWindow(exeProcess(index).MainWindowHandle)
                ' Value 8 is SW_SHOWNA, which shows the window in its current state without
                ' activating it.
                ShowWindow(exeProcess(index).MainWindowHandle, 8)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Closes every window that Show has opened. A thread that has not shown its window yet finds itself
    ''' no longer in t and shows none.
    ''' </summary>
    Public Shared Sub Close()
        Try
            SyncLock t
                For Each f As Form In forms
                    f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
                Next
                forms.Clear()
                t.Clear()
            End SyncLock
        Catch ex As Exception
        End Try
    End Sub

    Private Shared Sub showForm(ByVal message As String)
        Try
            Dim f As New Form With {.Text = My.Application.Info.Title, .FormBorderStyle = FormBorderStyle.FixedToolWindow, _
                .ControlBox = False, .StartPosition = FormStartPosition.CenterScreen, .Size = New Size(300, 100), .TopMost = True}
            f.Controls.Add(New Label With {.Text = message, .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter})
            AddHandler f.Disposed, AddressOf formDisposed
            ' The handle is made here, so that Close can reach the window through its thread.
            Dim handle As IntPtr = f.Handle
            SyncLock t
                If Not t.Contains(Thread.CurrentThread) Then
                    f.Dispose()
                    Exit Sub
                End If
                forms.Add(f)
            End SyncLock
            Application.Run(f)
        Catch ex As Exception
        End Try
    End Sub
End Class
