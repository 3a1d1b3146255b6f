' Checks the machine for Revit and manages a Revit 2011 add-in manifest during setup. Install
' aborts the setup by throwing InstallException unless some installed Revit product reports the
' 2011 version. After commit, the Committed handler writes a fresh manifest into each distinct
' all-users add-in folder of the installed Revit products. The manifest points to the command DLL
' beside this installer's assembly. After uninstall, a manifest with that same file name is
' deleted from every product's add-in folder.
Imports System.ComponentModel
Imports System.Configuration.Install
Imports System.IO
Imports Autodesk.RevitAddIns

<RunInstaller(True)> Public Class Installer2
    Inherits System.Configuration.Install.Installer

    'This class overrides some of the methods on the Installer class to 
    'provide whatever special functionality is needed for this application

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso Not components Is Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Override the 'Install' method of Installer class 
    Public Overrides Sub Install(ByVal stateSaver As System.Collections.IDictionary)
        MyBase.Install(stateSaver)
        ' With zero installed products the setup is stopped at once; the thrown InstallException
        ' makes the install framework roll back.
        If RevitProductUtility.GetAllInstalledRevitProducts().Count < 1 Then
            MsgBox("Revit is not installed on this machine" & vbCrLf & "Install Revit 2011 and try again", MsgBoxStyle.Critical, "Installation problem")
            MsgBox("Rollback")
            Throw New InstallException("Revit is not installed on this machine")

        Else

            ' This starts False and becomes True if any one product is 2011, so having both a 2010
            ' and a 2011 product still passes.
            Dim revitVersionOK As Boolean
            For Each product As RevitProduct In RevitProductUtility.GetAllInstalledRevitProducts()
                If product.Version = RevitVersion.Revit2011 Then
                    revitVersionOK = True
                End If
            Next

            If Not revitVersionOK Then
                MsgBox("2011 version of Revit is not installed on this machine" & vbCrLf & "Install Revit 2011 product and try again", MsgBoxStyle.Critical, "Installation problem")
                MsgBox("Rollback")
                Throw New InstallException("2011 version of Revit is not installed on this machine")
            End If
        End If

    End Sub

    Private Sub Installer2_AfterInstall(ByVal sender As Object, ByVal e As System.Configuration.Install.InstallEventArgs) Handles Me.AfterInstall

    End Sub

    Public Overrides Sub Commit(ByVal savedState As System.Collections.IDictionary)
        ' The base Commit raises the Committed event, so with no saved state the Committed handler
        ' never runs and no manifest is written.
        If savedState IsNot Nothing Then MyBase.Commit(savedState)
    End Sub

    Private Sub Installer2_AfterUninstall(ByVal sender As Object, ByVal e As System.Configuration.Install.InstallEventArgs) Handles Me.AfterUninstall
        For Each item As RevitProduct In RevitProductUtility.GetAllInstalledRevitProducts()

            ' This file name must match the one Committed writes, or uninstall leaves the manifest
            ' behind.
            Dim addinInfo As New FileInfo(item.AllUsersAddInFolder & "\Revit 2011 COBie V2_30 Updater.addin")
            If addinInfo.Exists Then addinInfo.Delete()
        Next

    End Sub

    Private Sub Installer2_Committed(ByVal sender As Object, ByVal e As System.Configuration.Install.InstallEventArgs) Handles Me.Committed
        ' Code for the 2011 version of this command does not return
        ' error messages when add-in manifests are not added properly.
        ' This code deletes and then readds the addins in case the user has 
        ' multiple revit 2011 products installed

        Dim smallSet As New ArrayList
        ' Products that share an add-in folder add it only once, so each folder gets exactly one
        ' manifest write.
        For Each item As RevitProduct In RevitProductUtility.GetAllInstalledRevitProducts()
            If Not smallSet.Contains(item.AllUsersAddInFolder) Then smallSet.Add(item.AllUsersAddInFolder)
        Next item

        For index As Integer = 0 To smallSet.Count - 1

            Dim addinInfo As New FileInfo(smallSet.Item(index) & "\" & "Revit 2011 COBie V2_30 Updater.addin")
            ' Deleting first lets SaveAs produce a manifest holding only this one command.
            If addinInfo.Exists Then addinInfo.Delete()

            Dim manifest As New Autodesk.RevitAddIns.RevitAddInManifest

            Dim cmdId As New Guid("{37967784-0731-454d-b6d6-054f2f340ede}")

            ' The assembly argument given here is replaced by the .Assembly setting in the With
            ' block below.
            Dim addInCommand As New RevitAddInCommand(addinInfo.FullName,
                                  cmdId,
                                  "UpdateRevitExternalIDName2011.UpdateRevitExternalIDName")
            With addInCommand
                .Text = "Update COBie V2.30 Parameters"
                .VisibilityMode = VisibilityMode.AlwaysVisible
                .Description = "Update Cobie V2.30 Parameters Command  rem"
                ' The assemblypath context parameter is the installer assembly's path, so the DLL
                ' is expected in that same directory.
                .Assembly = Path.GetDirectoryName(Me.Context.Parameters("assemblypath")) &
                "\" & "UpdateRevitExternalIDName2011.dll"
            End With
            manifest.AddInCommands.Add(addInCommand)
            manifest.SaveAs(addinInfo.FullName)
        Next
    End Sub

End Class
