' Example host standing in for InstallUtil, which Mono's installutil.exe cannot do here: it creates
' each <RunInstaller(True)> class of the assembly with a Context whose "assemblypath" is the
' assembly's path, runs Install and then Commit, or Rollback and stop when Install throws; with /u
' it runs Uninstall. Mono's Installer base methods are empty, so the host raises the events that
' .NET's Installer base class raises from those calls.
' Usage: mono InstallerHost.exe [/u] <assembly>

Imports System.ComponentModel
Imports System.Configuration.Install
Imports System.Reflection

Public Module InstallerHost

    Public Function Main(ByVal args As String()) As Integer
        Dim assemblyPath As String = IO.Path.GetFullPath(args(args.Length - 1))
        Dim installers As New List(Of Installer)
        For Each type As Type In Assembly.LoadFrom(assemblyPath).GetTypes()
            Dim attribute As RunInstallerAttribute = CType(System.Attribute.GetCustomAttribute(type, GetType(RunInstallerAttribute)), RunInstallerAttribute)
            If attribute Is Nothing OrElse Not attribute.RunInstaller Then Continue For
            Dim installer As Installer = CType(Activator.CreateInstance(type), Installer)
            ' Mono's InstallContext lower-cases the values that it parses, so the path is set as it is.
            installer.Context = New InstallContext()
            installer.Context.Parameters("assemblypath") = assemblyPath
            installers.Add(installer)
        Next

        Dim state As New Hashtable
        For Each installer As Installer In installers
            If args(0) = "/u" Then
                RaiseInstallEvent(installer, "OnBeforeUninstall", state)
                installer.Uninstall(state)
                RaiseInstallEvent(installer, "OnAfterUninstall", state)
            Else
                Try
                    RaiseInstallEvent(installer, "OnBeforeInstall", state)
                    installer.Install(state)
                    RaiseInstallEvent(installer, "OnAfterInstall", state)
                Catch ex As Exception
                    Console.Error.WriteLine(ex.Message)
                    For Each rollbackInstaller As Installer In installers
                        RaiseInstallEvent(rollbackInstaller, "OnBeforeRollback", state)
                        rollbackInstaller.Rollback(state)
                        RaiseInstallEvent(rollbackInstaller, "OnAfterRollback", state)
                    Next
                    Return 1
                End Try
            End If
        Next
        If args(0) = "/u" Then Return 0
        For Each installer As Installer In installers
            RaiseInstallEvent(installer, "OnCommitting", state)
            installer.Commit(state)
            RaiseInstallEvent(installer, "OnCommitted", state)
        Next
        Return 0
    End Function

    Private Sub RaiseInstallEvent(ByVal installer As Installer, ByVal method As String, ByVal state As IDictionary)
        GetType(Installer).GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(installer, {state})
    End Sub

End Module
