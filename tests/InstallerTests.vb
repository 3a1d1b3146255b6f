Imports System.IO
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Jobs 1 to 3 through the example host that stands in for InstallUtil.
Public Class InstallerTests
    ''' <summary>
    ''' The manifest name each product folder receives on install and loses on uninstall.
    ''' </summary>
    Private Const ManifestName As String = "Revit 2011 COBie V2_30 Updater.addin"
    ''' <summary>
    ''' The installer assembly's location; the manifest points at a DLL beside it.
    ''' </summary>
    Private ReadOnly installerPath As String = GetType(UpdateRevitExternalIDName2011_CA.Installer2).Assembly.Location
    ''' <summary>
    ''' xUnit creates an instance per test, so each test gets fresh empty folders.
    ''' </summary>
    Private ReadOnly shared2011 As String = Folder()
    Private ReadOnly other2012 As String = Folder()

    Private Shared Function Folder() As String
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString())
        Directory.CreateDirectory(path)
        Return path
    End Function

    Public Sub New()
        ' Lists the 2011 folder twice, so install must still leave a single manifest there, and a
        ' 2012 folder that also receives one.
        Environment.SetEnvironmentVariable("REVIT_PRODUCTS", "Revit2011=" & shared2011 & ";Revit2011=" & shared2011 & ";Revit2012=" & other2012)
    End Sub

    <Fact>
    Public Sub InstallWritesOneManifestInEachFolderReplacingAnOldOne()
        ' A stale manifest that install must overwrite, not add beside.
        File.WriteAllText(Path.Combine(shared2011, ManifestName), "old")

        ' Main returns 0 when the install succeeds.
        Assert.Equal(0, InstallerHost.Main({installerPath}))

        For Each folderPath As String In {shared2011, other2012}
            Assert.Equal({Path.Combine(folderPath, ManifestName)}, Directory.GetFiles(folderPath))
            Dim addIn As XElement = XDocument.Load(Path.Combine(folderPath, ManifestName)).Root.Elements("AddIn").Single()
            Assert.Equal("Command", addIn.@Type)
            ' The assembly path is the installer's folder joined with a backslash.
            Assert.Equal(Path.GetDirectoryName(installerPath) & "\UpdateRevitExternalIDName2011.dll", addIn.<Assembly>.Value)
            Assert.Equal("37967784-0731-454d-b6d6-054f2f340ede", addIn.<AddInId>.Value)
            Assert.Equal("UpdateRevitExternalIDName2011.UpdateRevitExternalIDName", addIn.<FullClassName>.Value)
            Assert.Equal("Update COBie V2.30 Parameters", addIn.<Text>.Value)
            Assert.Equal("AlwaysVisible", addIn.<VisibilityMode>.Value)
        Next
    End Sub

    <Fact>
    Public Sub InstallWithoutARevit2011ProductWarnsAndRollsBack()
        Dim captions As New List(Of String)
        Dim timer As New Timer With {.Interval = 20}
        AddHandler timer.Tick, Sub()
                                   ' Closes every open form and records its caption; tests run one
                                   ' at a time, so no other test's forms are open.
                                   For Each message As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                       captions.Add(message.Text)
                                       message.Close()
                                   Next
                               End Sub
        timer.Start()
        ' Neither setting lists a Revit2011 product.
        For Each products As String In {"", "Revit2012=" & other2012}
            Environment.SetEnvironmentVariable("REVIT_PRODUCTS", products)
            captions.Clear()

            Assert.Equal(1, InstallerHost.Main({installerPath}))

            ' The first message shown is the installation warning.
            Assert.Equal("Installation problem", captions.First())
            ' Rolled back: the 2012 folder is left empty.
            Assert.Empty(Directory.GetFiles(other2012))
        Next
        timer.Dispose()
    End Sub

    <Fact>
    Public Sub UninstallRemovesTheManifestFromEveryFolder()
        File.WriteAllText(Path.Combine(shared2011, ManifestName), "installed")

        ' /u runs the uninstall.
        Assert.Equal(0, InstallerHost.Main({"/u", installerPath}))

        Assert.Empty(Directory.GetFiles(shared2011))
        ' The 2012 folder holds no file afterwards either.
        Assert.Empty(Directory.GetFiles(other2012))
    End Sub
End Class
