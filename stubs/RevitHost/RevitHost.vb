' Example host standing in for Revit 2012: opens the model file named on the command line with
' the Revit stand-in, runs the command clsMain as Revit runs an external command, and once the
' dialog closes prints the result and each element's class, id, name and COBie values.
' Usage: mono RevitHost.exe <model file>

Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI

Module RevitHost

    Private ReadOnly cobieParams As String() = {"COBieCreatedBy", "COBieTypeCreatedBy", "COBieCreatedOn", "COBieTypeCreatedOn",
        "RevitExtSystem", "RevitTypeExtSystem", "COBieTypeCategory", "COBieDescription", "RevitExtObject", "RevitTypeExtObject",
        "RevitExternalIDName", "RevitTypeExternalIDName"}

    <STAThread>
    Function Main(ByVal args As String()) As Integer
        Dim app As New Autodesk.Revit.ApplicationServices.Application("Autodesk Revit Architecture 2012")
        Dim doc As Document = app.OpenDocumentFile(args(0))
        Dim command As IExternalCommand = New UpdateRevitExternalIDName2012.clsMain()
        Dim message As String = ""
        Dim result As Result = command.Execute(New ExternalCommandData(New UIApplication(app)), message, New ElementSet())
        Console.WriteLine("Result: " & result.ToString() & " " & message)
        For Each e As Element In New FilteredElementCollector(doc)
            Console.WriteLine(e.GetType().Name & " " & e.Id.IntegerValue & " " & e.Name & ": " &
                String.Join("; ", From name In cobieParams Where e.get_Parameter(name) IsNot Nothing
                                  Select name & "=" & e.get_Parameter(name).AsString()))
        Next
        Return If(result = Result.Succeeded, 0, 1)
    End Function

End Module
