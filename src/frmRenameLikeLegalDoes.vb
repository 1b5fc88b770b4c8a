Imports System.IO
Imports Microsoft.Win32

Public Class frmRenameLikeLegalDoes

    ''' <summary>
    ''' HKCU\Software\Classes\*\shell registers a per-user verb for every file type. strVerbKey is the
    ''' verb's subkey, and its default value is the menu label.
    ''' </summary>
    Dim strShellKey As String = "Software\Classes\*\shell"
    Dim strVerbKey As String = "Rename like Legal does"
    Dim strMenuLabel As String
    Dim strMenuLabel_EN As String = "Add document prefix: YYYYMMDD"
    Dim strMenuLabel_DE As String = "Dokumentenpräfix hinzufügen: JJJJMMTT"
    Dim strMenuLabel_FR As String = "Ajouter un préfixe au document: JJJJMMTT"
    Dim msg_EN As String = "The file is locked by another process or inaccessible."
    Dim msg_DE As String = "Die Datei wird von einem anderen Prozess verwendet oder ist nicht zugänglich."
    Dim msg_FR As String = "Le fichier est verrouillé par un autre processus ou est inaccessible."

    ''' <summary>
    ''' When form is loaded and launched by explorer solely for moving a file.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub frmRenameLikeLegalDoes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim filePath As String = String.Empty

        'Initialize comboxes
        cmbLanguage.Items.Add("DE - German")
        cmbLanguage.Items.Add("EN - English")
        cmbLanguage.Items.Add("FR - French")
        cmbLanguage.Text = "EN - English"
        cmbDateFormat.Items.Add("yyyyMMdd")
        cmbDateFormat.Items.Add("yyyy-MM-dd")
        cmbDateFormat.Items.Add("yyyy.MM.dd")
        cmbDateFormat.Items.Add("MM-dd-yyyy")
        cmbDateFormat.Text = "yyyyMMdd"
        cmbFileFormat.Items.Add("*.*")
        cmbFileFormat.Items.Add("*.txt")
        cmbFileFormat.Items.Add("*.txt,*.docx,*.xlsx")
        cmbFileFormat.Text = "*.*"

        Dim strLanguage As String
        Dim Args() As String = System.Environment.GetCommandLineArgs()
        Try
            If Args.Length > 1 Then
                If Args.Length > 2 AndAlso Args(2) = "legacy" Then
                    Opacity = 0.0
                    Visible = False
                    ShowInTaskbar = False
                    Size = New Size(0, 0)
                End If
                filePath = Args(1) 'Path of the argument
                If Not IsFileLocked(filePath) Then
                    File.Move(filePath, CheckFileExists(filePath))
                Else
                    ' Language is read from the registry, because in a context-menu run the combo
                    ' box only holds its default.
                    strLanguage = ReadRegValue(strShellKey & "\" & strVerbKey, "Language")
                    If strLanguage = "DE" Then
                        MsgBox(msg_DE)
                    ElseIf strLanguage = "FR" Then
                        MsgBox(msg_FR)
                    Else
                        MsgBox(msg_EN)
                    End If
                End If
                ' The program quits after every context-menu run, whether the rename happened or
                ' the lock message was shown, so the settings window never stays open.
                Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Rename Error")
            Close()
        End Try

    End Sub

    ''' <summary>
    ''' Check if file exists with the same name and if so, add incrementing number and check again.
    ''' </summary>
    ''' <param name="FilePath"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CheckFileExists(ByVal FilePath As String) As String

        Dim dateFormat As String
        Dim dateLocation As String
        Dim FilePathTarget As String = String.Empty
        ' Numbering starts at 2, so the first clash gives <date>_2_report.txt and the next gives
        ' <date>_3_report.txt (the suffix form is report_<date>_2.txt).
        Dim incNumber As Integer = 2 'Incrementing integer

        'Read user settings from registry
        dateFormat = ReadRegValue(strShellKey & "\" & strVerbKey, "DateFormat")
        dateLocation = ReadRegValue(strShellKey & "\" & strVerbKey, "DateLocation")

        'Determine destination filename and rename if it already exists
        If dateLocation = "prefix" Then

            'Create target filename with prefix date
            FilePathTarget = Path.GetDirectoryName(FilePath) & Path.DirectorySeparatorChar & _
            Now.ToString(dateFormat) & "_" & Path.GetFileName(FilePath)

            'Rename on incremental basis if file already exists
            Do While File.Exists(FilePathTarget)
                FilePathTarget = Path.GetDirectoryName(FilePath) & Path.DirectorySeparatorChar & _
                        Now.ToString(dateFormat) & "_" & incNumber.ToString & "_" & Path.GetFileName(FilePath)
                incNumber += 1
            Loop

        ElseIf dateLocation = "suffix" Then

            'Create target filename with suffix date
            FilePathTarget = Path.GetDirectoryName(FilePath) & Path.DirectorySeparatorChar & _
            Path.GetFileNameWithoutExtension(FilePath) & _
            "_" & Now.ToString(dateFormat) & Path.GetExtension(FilePath)

            'Rename on incremental basis if file already exists
            Do While File.Exists(FilePathTarget)
                FilePathTarget = Path.GetDirectoryName(FilePath) & Path.DirectorySeparatorChar & _
                        Path.GetFileNameWithoutExtension(FilePath) & _
                        "_" & Now.ToString(dateFormat) & "_" & incNumber.ToString & Path.GetExtension(FilePath)
                incNumber += 1
            Loop

        End If

        ' This is empty when DateLocation is neither "prefix" nor "suffix". File.Move then throws,
        ' and Load's Catch shows the message.
        Return FilePathTarget

    End Function

    ''' <summary>
    ''' Validate if file is locked by any other process.
    ''' </summary>
    ''' <param name="filePath"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsFileLocked(ByVal filePath As String) As Boolean

        ' Invalid input throws instead of returning a value. The exception is shown by the Catch
        ' in Load.
        If String.IsNullOrWhiteSpace(filePath) Then
            Throw New ArgumentException("File path cannot be null Or empty.")
        End If

        If Not File.Exists(filePath) Then
            Throw New FileNotFoundException("File does Not exist.", filePath)
        End If

        Dim fileStream As FileStream = Nothing
        Try
            ' FileShare.None demands exclusive access, so any other open handle makes the open
            ' fail and counts as locked. The stream is closed in Finally so this check does not
            ' itself hold the file during File.Move.
            fileStream = File.Open(filePath, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
            Return False
        Catch ex As IOException
            Return True
        Catch ex As UnauthorizedAccessException
            ' Missing rights, such as on a read-only file, are reported as locked too, so the user
            ' sees the same message.
            Return True
        Finally
            If fileStream IsNot Nothing Then
                fileStream.Dispose()
            End If
        End Try

    End Function

    ''' <summary>
    ''' When form is loaded by explorer for moving a file.
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)

        Dim Args() As String = System.Environment.GetCommandLineArgs()
        If Args.Length > 2 Then
            If Args(2) = "legacy" Then
                'Hide window in the background for automatic resolver
                MyBase.OnLoad(e)
                Hide()
                Dim ni As New NotifyIcon
                ni.Icon = SystemIcons.Application
                ni.Visible = True
                ni.Text = "Running In background"
            End If
        Else
            'Don't hide form when started through GUI
            MyBase.OnLoad(e)
        End If

    End Sub

    ''' <summary>
    ''' Read values from registry.
    ''' </summary>
    ''' <param name="SubKey"></param>
    ''' <param name="ValKey"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ReadRegValue(ByVal SubKey As String, ByVal ValKey As String) As String
        Dim returnValue As Object = Nothing
        Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(SubKey, False)
            If key Is Nothing Then
                Console.WriteLine("Registry key not found: " & SubKey)
            Else
                returnValue = key.GetValue(ValKey, Nothing)
                If returnValue Is Nothing Then
                    Console.WriteLine("Value not found: " & ValKey)
                Else
                    Console.WriteLine("Value of '" & ValKey & "' is: " & returnValue.ToString)
                End If
            End If
        End Using

        ' A missing key or value returns Nothing. VB string "=" treats Nothing as "", so the
        ' Language check in Load falls through to English.
        Return CStr(returnValue)

    End Function

    ''' <summary>
    ''' Create context menu entry in the registry
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>HKCU\Software\Classes\*\shell</remarks>
    Private Sub btnInstall_Click(sender As System.Object, e As System.EventArgs) Handles btnInstall.Click

        Dim exePath As String = String.Empty
        Dim strLanguage As String = String.Empty
        Dim datePosition As String = String.Empty
        Dim strFileFormat As String = String.Empty
        Dim Args() As String = System.Environment.GetCommandLineArgs()

        Try

            'Only install when started without parameters
            If Args.Length = 1 Then
                exePath = Args(0) 'Path to this executable itself

                'Linguify labels based on selected language in combobox
                strLanguage = Strings.Left(cmbLanguage.Text, 2)
                If strLanguage = "DE" Then
                    strMenuLabel = strMenuLabel_DE
                ElseIf strLanguage = "FR" Then
                    strMenuLabel = strMenuLabel_FR
                Else
                    strMenuLabel = strMenuLabel_EN
                End If

                'Determine position of the date within the filename
                If chkDateJustificationRight.Checked Then
                    datePosition = "suffix"
                ElseIf chkDateJustificationLeft.Checked Then
                    datePosition = "prefix"
                End If

                'Modify file format from combobox to create the AppliesTo filter
                strFileFormat = Replace(cmbFileFormat.Text, " ", "")
                ' "*.txt, *.docx,*.xlsx" becomes "*.txt OR *.docx OR *.xlsx". Spaces are stripped
                ' first so typed spaces after commas do not reach the filter.
                strFileFormat = Replace(strFileFormat, ",", " OR ")

                'Create context menu key
                Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(strShellKey & "\" & strVerbKey)

                    'Write values to registry
                    key.SetValue("", strMenuLabel) 'Entry label that appears in context menu
                    key.SetValue("AppliesTo", strFileFormat)
                    key.SetValue("Icon", exePath & ",-0")
                    key.SetValue("Language", strLanguage)
                    ' The combo box is editable, so whatever text it holds is stored and later
                    ' passed straight to DateTime.ToString.
                    key.SetValue("DateFormat", cmbDateFormat.Text) 'Date layout set by user
                    ' If neither box is checked, prefix is stored, because CheckFileExists renames
                    ' only for "prefix" or "suffix".
                    key.SetValue("DateLocation", If(datePosition = String.Empty, "prefix", datePosition)) 'Position of the date within the filename (prefix or suffix)

                End Using

                'Add command line for pointing to this executable
                Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(strShellKey & "\" & strVerbKey & "\command")
                    ' The paths are quoted so names with spaces arrive as one argument each. At run time
                    ' Args(0) is this executable, Args(1) the clicked file and Args(2) "legacy",
                    ' which is how Load and OnLoad recognise a context-menu run.
                    key.SetValue("", """" & exePath & """ """ & "%1" & """ ""legacy""")
                End Using

                MsgBox("Context menu entry installed successfully.", MsgBoxStyle.Information, "Install Complete")

            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Install Error")
        End Try

    End Sub

    ''' <summary>
    ''' Remove context menu entry from the registry
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>HKCU\Software\Classes\*\shell</remarks>
    Private Sub btnUninstall_Click(sender As Object, e As EventArgs) Handles btnUninstall.Click

        Try
            Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(strShellKey, True)
                ' Passing False means no error is raised if the entry is already gone. The shell
                ' key itself is kept.
                key?.DeleteSubKeyTree(strVerbKey, False)
            End Using

            MsgBox("Context menu entry uninstalled successfully.", MsgBoxStyle.Information, "Uninstall Complete")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Uninstall Error")
        End Try

    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Application.Exit()
    End Sub
End Class
