' Runs as a setup custom action. On install it records the chosen UI language in a per-user
' settings file, registers two filter DLLs from the install folder through regsvr32, and runs a
' bundled codec setup when a registry check reports the codec absent. On uninstall it unregisters
' the same DLLs and deletes an update folder under the user's application data. Both actions find
' the DLLs through the "assemblypath" installer parameter, and both set the runas verb only when
' the OS version string is "Windows 7" or "Windows Vista". A small message-only exception type
' sits alongside.
Imports Microsoft.Win32
Imports System.IO
Imports System.Management
Imports System.Security
Imports System.Security.Permissions
Imports System.Security.Principal
Imports common.modIniFile
Imports common.modUtil

''' <summary>
'''  Add/remove register for SQ,Rotation dll file.
'''  Installer MS vidoe codec file for windows 8.
''' </summary>
''' <remarks></remarks>
<System.ComponentModel.RunInstaller(True)> Public Class clsCustomActionInstaller
    Inherits System.Configuration.Install.Installer


    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Used here only to switch the current culture once the language code is chosen.
    ''' </summary>
    Private commonLogic As New clsCommonLogic()

    ''' <summary>
    ''' Dispose
    ''' </summary>
    ''' <param name="disposing"></param>
    ''' <remarks></remarks>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components exist only after InitializeComponent, so the null check covers disposal
            ' before construction finishes.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally

            ' Finally makes base disposal happen even when components.Dispose throws.
            MyBase.Dispose(disposing)
        End Try

    End Sub

    ''' <summary>
    ''' Obtains the components
    ''' </summary>
    ''' <remarks></remarks>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub

    ''' <summary>
    ''' clsCustomActionInstaller
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Install method (Add Rotation and SQ register and install vidoe codec file)
    ''' </summary>
    ''' <param name="stateSaver"></param>
    ''' <remarks></remarks>
    Public Overrides Sub Install(ByVal stateSaver As System.Collections.IDictionary)

        ' Base installation runs before the custom steps, and any exception from those steps
        ' propagates out of Install.
        MyBase.Install(stateSaver)

        Dim strLangID As String
        Dim appIniPath As String
        Dim folder As String
        Dim appIni As String = "app_setting.conf"

        ' Holds a Windows locale ID as text, such as "1041"; if the parameter is absent, the value
        ' falls through to English below.
        strLangID = Context.Parameters.Item("Localization")

        folder = "Fusion Splicer Maintenance Tool"
        ' Resolves to the installing user's roaming application data, so the language setting is
        ' per user; Uninstall builds the update path from the same folder name.
        appIniPath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), folder, appIni)

        Dim lang As String = "en"
        ' Worked cases: "2052" or "1028" gives "zh", "1041" gives "ja", and any other value,
        ' including none, keeps "en".
        If strLangID = "2052" Or strLangID = "1028" Then
            lang = "zh"
        ElseIf strLangID = "1041" Then
            lang = "ja"
        End If

        ' Stores one of "en", "zh" or "ja" under section APP_SETTING, key LANG.
        writeIniFile(appIniPath, "APP_SETTING", "LANG", lang)

        '??????????
        commonLogic.setCurrentCulture(lang)

        '??????
        Dim appPath As String = Path.GetDirectoryName(Context.Parameters.Item("assemblypath"))

        '???????????
        Dim windowsVersion As String = GetOSVersion()

        '??SquareFilter.dll
        Dim psiSQ = New ProcessStartInfo

        With psiSQ
            .RedirectStandardInput = False
            .RedirectStandardOutput = False
            ' Shell execution must stay on for the runas verb to work, which is also why both
            ' redirections are off.
            .UseShellExecute = True
            .CreateNoWindow = True
            .FileName = Environment.GetEnvironmentVariable("ComSpec")
            ' Runs regsvr32 silently through cmd /c; the quotes keep an install path containing
            ' spaces intact.
            .Arguments = "/c regsvr32 /s """ & Path.Combine(appPath, "SquareFilter.dll") & """"
            If windowsVersion = "Windows 7" Or windowsVersion = "Windows Vista" Then
                .Verb = "runas"
            End If
        End With
        Using psRegSqr = Process.Start(psiSQ)
            ' Waiting serialises the registrations, so the second DLL and the codec step start
            ' only after this one ends; the exit code is not read, so a failed registration does
            ' not stop the install.
            psRegSqr.WaitForExit()
        End Using

        '??RotationFilter.dll
        Dim psiRotation = New ProcessStartInfo

        With psiRotation
            .RedirectStandardInput = False
            .RedirectStandardOutput = False
            .UseShellExecute = True
            .CreateNoWindow = True
            .FileName = Environment.GetEnvironmentVariable("ComSpec")
            .Arguments = "/c regsvr32 /s """ & Path.Combine(appPath, "RotationFilter.dll") & """"
            If windowsVersion = "Windows 7" Or windowsVersion = "Windows Vista" Then
                .Verb = "runas"
            End If
        End With

        Using psRegRotation = Process.Start(psiRotation)
            psRegRotation.WaitForExit()
        End Using

        '?????????Windows Media Video 9??
        If Not checkWindowsMediaVideo9FromReg() Then

            ' ??wmv9VCMsetup.exe???
            Using pwmv9 As Process = System.Diagnostics.Process.Start(Path.Combine(appPath, "wmv9VCMsetup.exe"))
                ' Install does not return until the codec setup exits; this runs only when the
                ' registry check returns False.
                pwmv9.WaitForExit()
            End Using

        End If

    End Sub

    ''' <summary>
    ''' Uninstall method (Remove Rotation and SQ register)
    ''' </summary>
    ''' <param name="savedState"></param>
    ''' <remarks></remarks>
    Public Overrides Sub Uninstall(ByVal savedState As System.Collections.IDictionary)
        MyBase.Uninstall(savedState)

        ' Derived exactly as in Install, so the /u calls target the same DLL files that were
        ' registered.
        Dim appPath As String = Path.GetDirectoryName(Context.Parameters.Item("assemblypath"))

        '???????????
        Dim windowsVersion As String = GetOSVersion()

        '??SquareFilter.dll
        Dim psiSQFree = New ProcessStartInfo

        With psiSQFree
            .RedirectStandardInput = False
            .RedirectStandardOutput = False
            .UseShellExecute = True
            .CreateNoWindow = True
            .FileName = Environment.GetEnvironmentVariable("ComSpec")
            ' The /u switch makes regsvr32 reverse the registration done in Install.
            .Arguments = "/c regsvr32 /s /u """ & Path.Combine(appPath, "SquareFilter.dll") & """"

            If windowsVersion = "Windows 7" Or windowsVersion = "Windows Vista" Then
                .Verb = "runas"
            End If
        End With

        '??regsvr32? SquareFilter.dll????
        Dim psUnregSqr As Process = System.Diagnostics.Process.Start(psiSQFree)

        '??RotationFilter.dll
        Dim psiFreeRotation = New ProcessStartInfo

        With psiFreeRotation
            .RedirectStandardInput = False
            .RedirectStandardOutput = False
            .UseShellExecute = True
            .CreateNoWindow = True
            .FileName = Environment.GetEnvironmentVariable("ComSpec")
            .Arguments = "/c regsvr32 /s /u """ & Path.Combine(appPath, "RotationFilter.dll") & """"

            If windowsVersion = "Windows 7" Or windowsVersion = "Windows Vista" Then
                .Verb = "runas"
            End If
        End With

        '??regsvr32? RotationFilter.dll????
        Dim psUnregRotation As Process = System.Diagnostics.Process.Start(psiFreeRotation)

        '????? wmv9VCMsetup.exe ?????

        ' ??update?????????
        Try
            Dim updateFilePath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Fusion Splicer Maintenance Tool", "update")
            If Directory.Exists(updateFilePath) = True Then
                ' Deletes recursively, and the empty Catch swallows any failure so that uninstall
                ' still completes.
                Directory.Delete(updateFilePath, True)
            End If
        Catch ex As Exception

        End Try

    End Sub

End Class

''' <summary>
''' Application-specific exception that carries only a message, which the constructor passes to the
''' base Message.
''' </summary>
Public Class clsMainteAppException
    Inherits System.Exception
    ''' <summary>
    ''' clsMainteAppException
    ''' </summary>
    ''' <param name="message"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

End Class
