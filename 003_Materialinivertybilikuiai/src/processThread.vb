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
    ''' Each call runs showForm on its own new thread. Any failure to create or start it is
    ''' swallowed.
    ''' </summary>
    Public Shared Sub Show(ByVal message As String)
        Try
            t.Add(New System.Threading.Thread(AddressOf showForm))
            ' The message goes in as the thread's start argument, and showForm receives it as its
            ' parameter.
            t.Item(t.Count - 1).Start(message)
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

    Public Shared Sub Close()
        Try

        Catch ex As Exception
        End Try
    End Sub

    Private Shared Sub showForm(ByVal message As String)
        Try

        Catch ex As Exception
        End Try
    End Sub
End Class
