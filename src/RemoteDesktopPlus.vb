Option Compare Text

Namespace RemoteDesktopPlus

    Friend Module _RemoteDesktopPlus

        Friend Enum DriveMode
            NotSet = 0
            [On] = 1
            Off = 2
            Custom = 3
        End Enum

        Friend Enum ConfigScope
            All = 0
            CurrentUser = 1
            LocalMachine = 2
        End Enum

        Friend NotInheritable Class ScreenSettings
            Friend Enum ScreenMode
                Custom = 0
                Scale = 1
                ScalePercent = 2
                FullScreen = 3
                WorkArea = 4
                Span = 5
            End Enum
            Friend Property Mode() As ScreenMode
            Friend Property Layout() As Point
        End Class

        Friend NotInheritable Class DriveEntry
            Friend Property Letter() As String
            Friend Property TypeName() As String
            Friend Property DisplayName() As String
        End Class

        Friend AlertBox As AlertDialog
        Friend ReadOnly ProductName As String = My.Application.Info.ProductName
        Friend ReadOnly ApplicationTitle As String = My.Application.Info.Title
        Friend ReadOnly ExecutablePath As String = Application.ExecutablePath
        Friend ReadOnly MismatchColor As Color = Color.MistyRose
        ''' <summary>
        ''' The program's own key under HKEY_CURRENT_USER\Software.
        ''' </summary>
        Friend ReadOnly SettingsKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.CreateSubKey("Software\" & ProductName)
        Friend ConnectionCancelled As Boolean
        Friend CurrentLine As String
        Friend IdleTimeout As Integer
        ''' <summary>
        ''' The loaded language: each text and its translation.
        ''' </summary>
        Friend ReadOnly Language As New Dictionary(Of String, String)

        ''' <summary>
        ''' Major.minor version of the client program named in ExecutableTextBox, 0 when unknown.
        ''' </summary>
        Friend Function ClientVersion() As Double
            Dim clientPath As String = My.Forms.MainForm.ExecutableTextBox.Text
            If clientPath = Nothing OrElse Not IO.File.Exists(clientPath) Then Return 0
            With FileVersionInfo.GetVersionInfo(clientPath)
                Return Double.Parse(.FileMajorPart & "." & .FileMinorPart, Globalization.CultureInfo.InvariantCulture)
            End With
        End Function

        Friend Function OsVersion() As Double
            With Environment.OSVersion.Version
                Return Double.Parse(.Major & "." & .Minor, Globalization.CultureInfo.InvariantCulture)
            End With
        End Function

        Friend Function IsElevated() As Boolean
            Return New Security.Principal.WindowsPrincipal(Security.Principal.WindowsIdentity.GetCurrent()).IsInRole(Security.Principal.WindowsBuiltInRole.Administrator)
        End Function

        ''' <summary>
        ''' Loads a language file of text=translation lines. A missing file leaves no language
        ''' loaded.
        ''' </summary>
        Friend Sub SetLanguage(ByVal file As String)
            Language.Clear()
            If file = Nothing OrElse Not IO.File.Exists(file) Then Return
            For Each line As String In IO.File.ReadAllLines(file)
                Dim parts() As String = Split(line, "=", 2, CompareMethod.Text)
                If parts.Length = 2 AndAlso parts(0) <> Nothing Then
                    Language(parts(0)) = parts(1)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Deletes every value and profile stored under SettingsKey.
        ''' </summary>
        Friend Sub ResetSettings()
            For Each valueName As String In SettingsKey.GetValueNames()
                SettingsKey.DeleteValue(valueName)
            Next
            For Each keyName As String In SettingsKey.GetSubKeyNames()
                SettingsKey.DeleteSubKeyTree(keyName)
            Next
        End Sub

        Friend Sub ExitApplication(ByVal exitCode As Integer)
            Environment.Exit(exitCode)
        End Sub

        ''' <summary>
        ''' A single argument that is a URI of the program's own scheme is read as URI arguments;
        ''' otherwise all arguments are read as one command line.
        ''' </summary>
        Friend Sub Main(ByVal args() As String)
            ' An exception in a window's event is reported on the console and the program goes on,
            ' as it may on Windows; Mono would end the program after the report.
            AddHandler Application.ThreadException, Sub(sender, e) Console.Error.WriteLine(e.Exception)
            NativeProcessChecks.CheckParentProcess()
            Dim startUri As Uri = Nothing
            If args.Length = 1 AndAlso Uri.TryCreate(args(0), UriKind.Absolute, startUri) AndAlso startUri.Scheme = ProductName Then
                CommandLineProcessor.LoadArgumentFile(startUri.Query.TrimStart("?"c), True)
            Else
                CommandLineProcessor.LoadArgumentFile(Join(args, " "), False)
            End If
            CommandLineProcessor.ApplyArgument(Nothing, False)
            Application.Run(My.Forms.MainForm)
        End Sub

    End Module

End Namespace
