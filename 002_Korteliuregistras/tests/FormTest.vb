Imports System.Reflection
Imports MySql.Data.MySqlClient

' Shared by the VB test projects: reaches a form's own routines and answers its message boxes.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
Public Module FormTest
    Public Const Cn As String = "SERVER=127.0.0.1;DATABASE=erp;UID=erp;PWD=erp;"
    Private Const Hidden As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    ''' <summary>Runs SQL on the test database; returns the first column of the first row.</summary>
    Public Function Db(ByVal sql As String) As Object
        Using conn As New MySqlConnection(Cn), comm As New MySqlCommand(sql, conn)
            conn.Open()
            Return comm.ExecuteScalar()
        End Using
    End Function

    ''' <summary>Calls a private routine or event handler of the form, as its own events do.</summary>
    Public Function CallPrivate(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, Hidden).Invoke(target, args)
    End Function

    Public Sub Click(ByVal target As Object, ByVal handler As String)
        CallPrivate(target, handler, Nothing, EventArgs.Empty)
    End Sub

    Public Sub SetPrivate(ByVal target As Object, ByVal name As String, ByVal value As Object)
        target.GetType().GetField(name, Hidden).SetValue(target, value)
    End Sub

    Public Const LauncherArgument As String = "'Provider=MSDataShape.1;Extended Properties=DRIVER={MySQL ODBC 3.51 Driver};SERVER=127.0.0.1;DATABASE=erp;UID=erp;PWD=erp;OPTION=149515;Persist Security Info=True;Data Provider=MSDASQL' '1'"

    ''' <summary>
    ''' Starts the built program beside the tests as the launcher does, runs xdotool with these words, if
    ''' any, and tells whether a window matching pattern shows then.
    ''' </summary>
    Public Function StartShows(ByVal exe As String, ByVal xdotoolWords As String, ByVal pattern As String) As Boolean
        Using program = Process.Start(New ProcessStartInfo("mono", """" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, exe) & """ """ & LauncherArgument & """") With {.UseShellExecute = False})
            If xdotoolWords <> "" Then Xdo(xdotoolWords)
            Dim shown = WindowShows(pattern)
            If Not program.HasExited Then program.Kill()
            Return shown
        End Using
    End Function

    ''' <summary>Runs xdotool with these words and gives what it printed; at most 30 s.</summary>
    Public Function Xdo(ByVal words As String) As String
        Using xdotool = Process.Start(New ProcessStartInfo("xdotool", words) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            If xdotool.WaitForExit(30000) Then Return xdotool.StandardOutput.ReadToEnd().Trim()
            xdotool.Kill()
            Return ""
        End Using
    End Function

    ''' <summary>Waits for a visible window (a form, control or label) whose text matches pattern.</summary>
    Public Function WindowShows(ByVal pattern As String) As Boolean
        Return Xdo("search --sync --onlyvisible --name """ & pattern & """") <> ""
    End Function

    ''' <summary>
    ''' Runs action, answering the message boxes it opens in turn with answers (OK past their end);
    ''' returns the messages they showed.
    ''' </summary>
    Public Function Answering(ByVal action As Action, ByVal ParamArray answers() As DialogResult) As List(Of String)
        Dim shown As New List(Of String)
        Dim answered As New HashSet(Of Form)
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick,
                Sub()
                    For Each f As Form In Application.OpenForms
                        If f.GetType().Name = "MessageBoxForm" AndAlso answered.Add(f) Then
                            shown.Add(CStr(f.GetType().GetField("msgbox_text", Hidden).GetValue(f)))
                            f.DialogResult = If(shown.Count <= answers.Length, answers(shown.Count - 1), DialogResult.OK)
                            Exit For
                        End If
                    Next
                End Sub
            timer.Start()
            action()
        End Using
        Return shown
    End Function
End Module
