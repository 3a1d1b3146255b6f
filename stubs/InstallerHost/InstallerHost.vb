' Example host standing in for InstallUtil, which Mono's installutil.exe cannot do here: it creates
' each <RunInstaller(True)> class of the assembly with a Context whose "assemblypath" is the
' assembly's path, runs Install and then, when nothing rolled back, Commit; with /u it runs
' Uninstall. Mono's Installer base methods are empty, so the host raises the events that .NET's
' Installer base class raises from those calls, and from Rollback.
' Usage: mono InstallerHost.exe [/u] <assembly>

Imports System.ComponentModel
Imports System.Configuration.Install
Imports System.Reflection
Imports System.Reflection.Emit

Public Module InstallerHost

    Private rolledBack As Boolean

    Public Function Main(ByVal args As String()) As Integer
        Dim assemblyPath As String = IO.Path.GetFullPath(args(args.Length - 1))
        Dim installers As New List(Of Installer)
        For Each type As Type In Assembly.LoadFrom(assemblyPath).GetTypes()
            Dim attribute As RunInstallerAttribute = CType(System.Attribute.GetCustomAttribute(type, GetType(RunInstallerAttribute)), RunInstallerAttribute)
            If attribute Is Nothing OrElse Not attribute.RunInstaller Then Continue For
            Dim installer As Installer = CType(Activator.CreateInstance(WithRollbackEvents(type)), Installer)
            ' Mono's InstallContext lower-cases the values that it parses, so the path is set as it is.
            installer.Context = New InstallContext()
            installer.Context.Parameters("assemblypath") = assemblyPath
            installers.Add(installer)
        Next

        Dim state As New Hashtable
        rolledBack = False
        For Each installer As Installer In installers
            If args(0) = "/u" Then
                RaiseInstallEvent(installer, "OnBeforeUninstall", state)
                installer.Uninstall(state)
                RaiseInstallEvent(installer, "OnAfterUninstall", state)
            Else
                RaiseInstallEvent(installer, "OnBeforeInstall", state)
                installer.Install(state)
                RaiseInstallEvent(installer, "OnAfterInstall", state)
            End If
        Next
        If rolledBack Then Return 1
        If args(0) = "/u" Then Return 0
        For Each installer As Installer In installers
            RaiseInstallEvent(installer, "OnCommitting", state)
            installer.Commit(state)
            RaiseInstallEvent(installer, "OnCommitted", state)
        Next
        Return 0
    End Function

    ' Called by the Rollback override of the class below.
    Public Sub RollBack(ByVal installer As Installer, ByVal savedState As IDictionary)
        RaiseInstallEvent(installer, "OnBeforeRollback", savedState)
        RaiseInstallEvent(installer, "OnAfterRollback", savedState)
        rolledBack = True
    End Sub

    Private Sub RaiseInstallEvent(ByVal installer As Installer, ByVal method As String, ByVal state As IDictionary)
        GetType(Installer).GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(installer, {state})
    End Sub

    ' An installer that calls its own Rollback reaches the empty base method, so the host runs a
    ' class derived from it whose Rollback override calls RollBack above.
    Private Function WithRollbackEvents(ByVal type As Type) As Type
        Dim builder As TypeBuilder = AppDomain.CurrentDomain.DefineDynamicAssembly(New AssemblyName("InstallerHostTypes"), AssemblyBuilderAccess.Run) _
            .DefineDynamicModule("InstallerHostTypes").DefineType(type.Name & "Hosted", TypeAttributes.Public, type)
        builder.DefineDefaultConstructor(MethodAttributes.Public)
        Dim il As ILGenerator = builder.DefineMethod("Rollback", MethodAttributes.Public Or MethodAttributes.Virtual Or MethodAttributes.HideBySig,
                                                     Nothing, {GetType(IDictionary)}).GetILGenerator()
        il.Emit(OpCodes.Ldarg_0)
        il.Emit(OpCodes.Ldarg_1)
        il.Emit(OpCodes.Call, GetType(InstallerHost).GetMethod("RollBack"))
        il.Emit(OpCodes.Ret)
        Return builder.CreateType()
    End Function

End Module
