' Stand-in for Windows Installer's part in running MainteApp's installer class (the custom action
' of the setup package, as InstallUtilLib runs it): creates the class from MainteApp.exe, gives it an
' InstallContext with the package's parameters (Localization = the installer's language ID,
' assemblypath = MainteApp.exe) and calls Install then Commit, or Uninstall, with a state dictionary
' kept beside MainteApp.exe in MainteApp.InstallState. A failing Install is rolled back, as
' Windows Installer does. %ComSpec% (cmd.exe on Windows) is cmd.sh beside this program when unset.
'   mono InstallerHost.exe install PATH/MainteApp.exe [LCID]     (LCID e.g. 1041 ja, 2052 zh, 1033 en)
'   mono InstallerHost.exe uninstall PATH/MainteApp.exe
Imports System.Collections
Imports System.Configuration.Install
Imports System.Runtime.Serialization.Formatters.Binary

Module InstallerHost

    Function Main(ByVal args As String()) As Integer
        If args.Length < 2 OrElse (args(0) <> "install" AndAlso args(0) <> "uninstall") Then
            Console.Error.WriteLine("usage: mono InstallerHost.exe install|uninstall PATH/MainteApp.exe [LCID]")
            Return 2
        End If
        Dim exe As String = IO.Path.GetFullPath(args(1))
        If String.IsNullOrEmpty(Environment.GetEnvironmentVariable("ComSpec")) Then
            Environment.SetEnvironmentVariable("ComSpec", IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "cmd.sh"))
        End If

        Dim inst As Installer = CType(Reflection.Assembly.LoadFrom(exe).CreateInstance("MainteApp.clsCustomActionInstaller"), Installer)
        ' The parameters go in one by one: Mono's InstallContext does not take "/name=value" apart.
        inst.Context = New InstallContext(Nothing, New String() {})
        inst.Context.Parameters("assemblypath") = exe
        If args.Length > 2 Then inst.Context.Parameters("Localization") = args(2)

        Dim stateFile As String = IO.Path.ChangeExtension(exe, "InstallState")
        Dim state As IDictionary = New Hashtable
        Try
            If args(0) = "install" Then
                inst.Install(state)
                inst.Commit(state)
            Else
                If IO.File.Exists(stateFile) Then
                    Using f As IO.FileStream = IO.File.OpenRead(stateFile)
                        state = CType(New BinaryFormatter().Deserialize(f), IDictionary)
                    End Using
                End If
                inst.Uninstall(state)
                IO.File.Delete(stateFile)
                Console.WriteLine("uninstall done")
                Return 0
            End If
        Catch ex As Exception
            Console.WriteLine(args(0) & " failed: " & ex.GetType().Name & ": " & ex.Message)
            If args(0) = "install" Then
                inst.Rollback(state)
                Console.WriteLine("install rolled back")
            End If
            Return 1
        End Try
        Using f As IO.FileStream = IO.File.Create(stateFile)
            Dim formatter As New BinaryFormatter()
            formatter.Serialize(f, state)
        End Using
        Console.WriteLine("install done")
        Return 0
    End Function

End Module
