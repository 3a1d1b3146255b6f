Imports Autodesk.Revit
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI

''' <summary>
''' The command that Revit creates and runs. It holds the state that the dialog and
''' rvtUtilities2012 read, collects the COBie shared-parameter bindings and shows the dialog inside
''' one transaction.
''' </summary>
<Transaction(TransactionMode.Manual)> _
Public Class clsMain
    Implements IExternalCommand

    Public Shared rvtUIApp As UIApplication
    Public Shared rvtApp As ApplicationServices.Application
    Public Shared rvtActiveDoc As Document
    Public Shared dictParams As Dictionary(Of String, Parameter)

    ' Every shared parameter that the dialog reads or writes.
    Private Shared ReadOnly arrCOBieParams() As String = {"COBieCreatedBy", "COBieTypeCreatedBy", "COBieCreatedOn", _
        "COBieTypeCreatedOn", "RevitExtSystem", "RevitTypeExtSystem", "COBieTypeCategory", "COBieDescription", _
        "RevitExtObject", "RevitTypeExtObject", "RevitExternalIDName", "RevitTypeExternalIDName", "COBieTypeSchedule"}

    ' The ones that the dialog looks up in dictParams.
    Private Shared ReadOnly arrLookedUpParams() As String = {"COBieCreatedBy", "COBieTypeSchedule"}

    Public Function Execute(ByVal commandData As ExternalCommandData, ByRef message As String, _
                            ByVal elements As ElementSet) As Result Implements IExternalCommand.Execute
        rvtUIApp = commandData.Application
        rvtApp = rvtUIApp.Application
        rvtActiveDoc = rvtUIApp.ActiveUIDocument.Document

        rvtUtilities2012.getRevitBindings(arrCOBieParams)
        Dim missing As String = ""
        For Each paramName As String In arrLookedUpParams
            If Not dictParams.ContainsKey(paramName) Then missing = missing & vbCrLf & paramName
        Next
        If missing <> "" Then
            message = "The model lacks the COBie shared parameters:" & missing
            Return Result.Failed
        End If

        Dim rvtTrans As New Transaction(rvtActiveDoc, "Update COBie parameter values")
        rvtTrans.Start()
        Using frm As New frmCOBie2ParamterValues
            frm.ShowDialog()
        End Using
        rvtTrans.Commit()
        Return Result.Succeeded
    End Function

End Class
