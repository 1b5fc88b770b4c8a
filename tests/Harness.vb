' The tests share one registry key and one display, so none runs beside another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module Harness

    Public ReadOnly ExePath As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "btRenameLikeLegalDoes.exe")
    Public Const VerbKey As String = "Software\Classes\*\shell\Rename like Legal does"

    ''' <summary>
    ''' Starts the program as Explorer or a user does, with the given command line.
    ''' </summary>
    Public Function StartProgram(ByVal args As String) As Process
        Return Process.Start(New ProcessStartInfo("mono", """" & ExePath & """ " & args) With {.UseShellExecute = False})
    End Function

    Public Function Xdotool(ByVal args As String) As String
        Using tool As Process = Process.Start(New ProcessStartInfo("xdotool", args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim output = tool.StandardOutput.ReadToEndAsync()
            If Not tool.WaitForExit(10000) Then tool.Kill()
            Return output.Result.Trim()
        End Using
    End Function

    ''' <summary>
    ''' Polls the condition for up to 30 seconds.
    ''' </summary>
    Public Function WaitFor(ByVal condition As Func(Of Boolean)) As Boolean
        Dim deadline As Date = Now.AddSeconds(30)
        Do Until condition()
            If Now > deadline Then Return False
            Threading.Thread.Sleep(250)
        Loop
        Return True
    End Function

    ''' <summary>
    ''' Waits for the first window that xdotool's search finds, and gives its id after a second to draw.
    ''' </summary>
    Public Function FindWindow(ByVal search As String) As String
        Dim id As String = ""
        Assert.True(WaitFor(Function()
                                id = Xdotool("search " & search).Split(ControlChars.Lf)(0)
                                Return id <> ""
                            End Function))
        Threading.Thread.Sleep(1000)
        Return id
    End Function

    ''' <summary>
    ''' Waits up to 30 seconds for the program to end, and ends it if it does not.
    ''' </summary>
    Public Function Ends(ByVal program As Process) As Boolean
        Dim ended As Boolean = program.WaitForExit(30000)
        If Not ended Then program.Kill()
        Return ended
    End Function

    ''' <summary>
    ''' Writes the verb's settings as Install writes them with the defaults, but the date location.
    ''' </summary>
    Public Sub WriteSettings(ByVal dateLocation As String)
        Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(VerbKey)
            key.SetValue("Language", "EN")
            key.SetValue("DateFormat", "yyyyMMdd")
            key.SetValue("DateLocation", dateLocation)
        End Using
    End Sub

    Public Function Value(ByVal subKey As String, ByVal name As String) As Object
        Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(VerbKey & subKey)
            Return key?.GetValue(name)
        End Using
    End Function

End Module

''' <summary>
''' The settings window of the program started with no arguments, clicked at designer coordinates.
''' </summary>
Public Class SettingsWindow
    Implements IDisposable

    Public ReadOnly Program As Process = StartProgram("")
    Private ReadOnly id As String = FindWindow("--name ""^Rename like Legal does""")
    Private ReadOnly geometry As New Dictionary(Of String, Integer)

    Public Sub New()
        For Each line As String In Xdotool("getwindowgeometry --shell " & id).Split(ControlChars.Lf)
            Dim pair As String() = line.Split("="c)
            geometry(pair(0)) = CInt(pair(1))
        Next
    End Sub

    ''' <summary>
    ''' The window is the designer's 301x172 client scaled to the screen's font.
    ''' </summary>
    Public Sub Click(ByVal x As Integer, ByVal y As Integer)
        Xdotool("mousemove --window " & id & " " & x * geometry("WIDTH") \ 301 & " " & y * geometry("HEIGHT") \ 172 & " click 1")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Program.HasExited Then Program.Kill()
        Program.Dispose()
    End Sub

End Class
