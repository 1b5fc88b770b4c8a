''' <summary>
''' Each job through the real program, started as a process under the display.
''' </summary>
Public Class ProgramTests

    <Fact>
    Public Sub InstallWritesTheVerbWithTheChangedSettings()
        ' False lets a missing key pass silently; clearing it means the command value awaited
        ' below can only come from this Install.
        Registry.CurrentUser.DeleteSubKeyTree(VerbKey, False)
        Using window As New SettingsWindow()
            ' The assertions below expect these designer-coordinate clicks and keys to leave
            ' Language DE, DateFormat MM-dd-yyyy and DateLocation suffix.
            window.Click(150, 14) : Xdotool("key Home Return")
            window.Click(150, 38) : Xdotool("key Down Down Down")
            window.Click(30, 88) : window.Click(30, 112)
            ' End then shift+Home selects all the field's text, so the typed list replaces it.
            window.Click(150, 150) : Xdotool("key End shift+Home") : Xdotool("type ""*.txt, *.docx""")
            window.Click(264, 18)
            ' The program writes the registry from its own process, so the test polls for the
            ' command subkey first.
            Assert.True(WaitFor(Function() Value("\command", "") IsNot Nothing))
        End Using
        Assert.Equal("Dokumentenpräfix hinzufügen: JJJJMMTT", Value("", ""))
        Assert.Equal("*.txt OR *.docx", Value("", "AppliesTo"))
        Assert.Equal("DE", Value("", "Language"))
        Assert.Equal("MM-dd-yyyy", Value("", "DateFormat"))
        Assert.Equal("suffix", Value("", "DateLocation"))
        Assert.Equal(ExePath & ",-0", Value("", "Icon"))
        ' The command adds the word legacy after the file, as the context-menu test below passes
        ' it.
        Assert.Equal("""" & ExePath & """ ""%1"" ""legacy""", Value("\command", ""))
    End Sub

    <Fact>
    Public Sub UninstallRemovesTheVerb()
        WriteSettings("prefix")
        Using window As New SettingsWindow()
            window.Click(264, 50)
            Assert.True(WaitFor(Function()
                                    Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(VerbKey)
                                        Return key Is Nothing
                                    End Using
                                End Function))
        End Using
    End Sub

    <Fact>
    Public Sub ExitEndsTheProcess()
        Using window As New SettingsWindow()
            window.Click(264, 90)
            ' Ends kills a program still running after 30 seconds, so a hang fails the test
            ' instead of outliving it.
            Assert.True(Ends(window.Program))
        End Using
    End Sub

    <Fact>
    Public Sub ContextMenuRunRenamesWithTodaysDateAndEnds()
        WriteSettings("prefix")
        Dim folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        Dim filePath As String = Path.Combine(folder, "my report.txt")
        File.WriteAllText(filePath, "")
        Using program As Process = StartProgram("""" & filePath & """ legacy")
            Assert.True(Ends(program))
        End Using
        Assert.True(File.Exists(Path.Combine(folder, Now.ToString("yyyyMMdd") & "_my report.txt")))
        ' A file dropped onto the program comes without "legacy" and is renamed the same way.
        File.WriteAllText(filePath, "")
        ' The first rename freed this name, so it is written anew; its dated name is taken, so
        ' clash number 2 follows.
        Using program As Process = StartProgram("""" & filePath & """")
            Assert.True(Ends(program))
        End Using
        Assert.True(File.Exists(Path.Combine(folder, Now.ToString("yyyyMMdd") & "_2_my report.txt")))
        ' A failed rename shows its message once, and the program quits when it is closed.
        Using program As Process = StartProgram("""" & Path.Combine(folder, "missing.txt") & """ legacy")
            ' Clicks inside the visible window named exactly OK; the program must end once it is
            ' closed.
            Xdotool("mousemove --window " & FindWindow("--onlyvisible --name ""^OK$""") & " 5 5 click 1")
            Assert.True(Ends(program))
        End Using
        Directory.Delete(folder, True)
    End Sub

End Class
