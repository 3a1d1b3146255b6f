' Stand-in for Revit 2012's application and command classes (RevitAPI, RevitAPIUI), part of the
' stand-in in DB.vb. The host that stands in for Revit creates the application with its version
' name and opens a model file; the document opened last is the active one.

Namespace Autodesk.Revit.ApplicationServices

    Public Class Application
        Friend ReadOnly Documents As New List(Of DB.Document)
        Public ReadOnly Property VersionName As String

        Public Sub New(ByVal name As String)
            VersionName = name
        End Sub

        Public Function OpenDocumentFile(ByVal fileName As String) As DB.Document
            Dim doc As DB.Document = DB.ModelFile.Read(fileName)
            Documents.Add(doc)
            Return doc
        End Function
    End Class

End Namespace

Namespace Autodesk.Revit.UI

    Public Enum Result
        Succeeded
        Failed
    End Enum

    Public Class UIDocument
        Public ReadOnly Property Document As DB.Document

        Friend Sub New(ByVal doc As DB.Document)
            Document = doc
        End Sub
    End Class

    Public Class UIApplication
        Public ReadOnly Property Application As ApplicationServices.Application

        Public Sub New(ByVal app As ApplicationServices.Application)
            Application = app
        End Sub

        Public ReadOnly Property ActiveUIDocument As UIDocument
            Get
                Return New UIDocument(Application.Documents.Last())
            End Get
        End Property
    End Class

    Public Class ExternalCommandData
        Public ReadOnly Property Application As UIApplication

        Public Sub New(ByVal uiApp As UIApplication)
            Application = uiApp
        End Sub
    End Class

    Public Interface IExternalCommand
        Function Execute(ByVal commandData As ExternalCommandData, ByRef message As String, ByVal elements As DB.ElementSet) As Result
    End Interface

End Namespace

Namespace Autodesk.Revit.Attributes

    Public Enum TransactionMode
        Manual
    End Enum

    <AttributeUsage(AttributeTargets.Class)>
    Public Class TransactionAttribute
        Inherits Attribute
        Public ReadOnly Property Mode As TransactionMode

        Public Sub New(ByVal transactionMode As TransactionMode)
            Mode = transactionMode
        End Sub
    End Class

End Namespace
