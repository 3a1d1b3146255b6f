' Stand-in for Revit's add-in utility (Autodesk.RevitAddIns), which cannot be had here: only the
' members that the installer calls. The installed Revit products come from the setting
' REVIT_PRODUCTS, an environment variable of "version=all-users add-in folder" pairs separated by
' ";", e.g. "Revit2011=/srv/revit/addins;Revit2012=/srv/revit2012/addins". A manifest is saved
' as Revit's .addin XML.

Namespace Autodesk.RevitAddIns

    Public Enum RevitVersion
        Revit2011
        Revit2012
    End Enum

    Public Enum VisibilityMode
        ''' <summary>
        ''' Only AlwaysVisible is defined here; Revit's add-in utility also offers modes that hide a
        ''' command in projects, in families or when no document is open.
        ''' </summary>
        AlwaysVisible
    End Enum

    Public Class RevitProduct
        Public Property Version As RevitVersion
        Public Property AllUsersAddInFolder As String
    End Class

    Public Class RevitProductUtility
        Public Shared Function GetAllInstalledRevitProducts() As List(Of RevitProduct)
            Dim products As New List(Of RevitProduct)
            For Each pair As String In If(Environment.GetEnvironmentVariable("REVIT_PRODUCTS"), "").Split(New Char() {";"c}, StringSplitOptions.RemoveEmptyEntries)
                Dim versionFolder As String() = pair.Split(New Char() {"="c}, 2)
                products.Add(New RevitProduct With {.Version = CType([Enum].Parse(GetType(RevitVersion), versionFolder(0).Trim()), RevitVersion),
                                                    .AllUsersAddInFolder = versionFolder(1).Trim()})
            Next
            Return products
        End Function
    End Class

    Public Class RevitAddInCommand
        Private ReadOnly addInId As Guid
        Private ReadOnly fullClassName As String
        Public Property Assembly As String
        Public Property Text As String
        Public Property Description As String
        Public Property VisibilityMode As VisibilityMode

        Public Sub New(ByVal assemblyPath As String, ByVal commandId As Guid, ByVal className As String)
            Assembly = assemblyPath
            addInId = commandId
            fullClassName = className
        End Sub

        Friend Function ToXml() As XElement
            Return <AddIn Type="Command">
                       <Assembly><%= Assembly %></Assembly>
                       <AddInId><%= addInId %></AddInId>
                       <FullClassName><%= fullClassName %></FullClassName>
                       <Text><%= Text %></Text>
                       <Description><%= Description %></Description>
                       <VisibilityMode><%= VisibilityMode.ToString() %></VisibilityMode>
                   </AddIn>
        End Function
    End Class

    Public Class RevitAddInManifest
        Public ReadOnly Property AddInCommands As New List(Of RevitAddInCommand)

        Public Sub SaveAs(ByVal fileName As String)
            Dim manifest = <?xml version="1.0" encoding="utf-8"?>
                           <RevitAddIns>
                               <%= From command In AddInCommands Select command.ToXml() %>
                           </RevitAddIns>
            manifest.Save(fileName)
        End Sub
    End Class

End Namespace
