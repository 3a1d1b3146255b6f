Imports System.IO
Imports System.Reflection
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports UpdateRevitExternalIDName2012

' Runs clsMain as Revit does on a model and works the dialog while it is shown.
Public Class CommandRun
    Public Const VersionName As String = "Autodesk Revit Architecture 2012"
    ''' <summary>
    ''' Read once from sample.model in the working directory and shared by every test; tests build
    ''' variants with String.Replace, which leaves the text unchanged when the searched text is
    ''' absent.
    ''' </summary>
    Public Shared ReadOnly SampleModel As String = File.ReadAllText("sample.model")
    Public Doc As Document
    Public Result As Result
    Public Message As String = ""
    ''' <summary>
    ''' Dialog stays Nothing when the command returns without ever showing the dialog, since only
    ''' the timer handler sets it.
    ''' </summary>
    Public Dialog As Form

    ' onDialog works the shown dialog; the dialog is then closed with its Close button.
    Public Sub New(ByVal model As String, ByVal onDialog As Action(Of Form))
        ' The model text goes to a temporary file because OpenDocumentFile takes a path.
        Dim path As String = IO.Path.GetTempFileName()
        File.WriteAllText(path, model)
        Dim app As New Autodesk.Revit.ApplicationServices.Application(VersionName)
        Doc = app.OpenDocumentFile(path)
        Dim failure As Exception = Nothing
        ' Polls every 20 ms for the dialog; the ticks are handled by the message loop that runs
        ' while Execute shows it, so onDialog runs on the dialog's own thread.
        Dim timer As New Timer With {.Interval = 20}
        AddHandler timer.Tick, Sub()
                                   Dim frm As Form = Application.OpenForms.OfType(Of frmCOBie2ParamterValues)().FirstOrDefault()
                                   If frm Is Nothing Then Return
                                   ' Stopping first keeps later ticks from working the same dialog
                                   ' a second time.
                                   timer.Stop()
                                   Try
                                       onDialog(frm)
                                   Catch ex As Exception
                                       ' An exception thrown in a tick would not reach the test,
                                       ' so it is kept and rethrown once Execute returns.
                                       failure = ex
                                   End Try
                                   ' Close is clicked even after a failure so that Execute can
                                   ' return.
                                   Click(frm, "btnClose")
                                   ' A failure from onDialog wins over this check, so the first
                                   ' cause is the one reported.
                                   If frm.Visible AndAlso failure Is Nothing Then failure = New Exception("Close left the dialog open")
                                   Dialog = frm
                               End Sub
        timer.Start()
        Result = New clsMain().Execute(New ExternalCommandData(New UIApplication(app)), Message, New ElementSet())
        timer.Dispose()
        If failure IsNot Nothing Then Throw New Exception("In the dialog: " & failure.Message, failure)
    End Sub

    ''' <summary>
    ''' Throws when the element lacks the parameter, because get_Parameter then gives Nothing; a
    ''' returned Nothing means the parameter exists but holds no string.
    ''' </summary>
    Public Function Value(ByVal id As Integer, ByVal name As String) As String
        Return Element(id).get_Parameter(name).AsString()
    End Function

    Public Function Element(ByVal id As Integer) As Element
        ' First throws when no element has the id.
        Return New FilteredElementCollector(Doc).First(Function(e) e.Id.IntegerValue = id)
    End Function

    Public Shared Function Control(Of T As Control)(ByVal frm As Form, ByVal name As String) As T
        ' Controls(name) looks only at the form's direct children.
        Return CType(frm.Controls(name), T)
    End Function

    ' Checks the boxes as a user does, so a disabled box fails.
    Public Shared Sub Check(ByVal frm As Form, ByVal ParamArray names As String())
        For Each name As String In names
            If Not frm.Controls(name).Enabled Then Throw New InvalidOperationException(name & " is disabled")
            Control(Of CheckBox)(frm, name).Checked = True
        Next
    End Sub

    Public Shared Sub Click(ByVal frm As Form, ByVal name As String)
        Control(Of Button)(frm, name).PerformClick()
    End Sub

    Public Shared Sub Leave(ByVal frm As Form, ByVal name As String)
        ' OnLeave is protected, so reflection invokes it to raise Leave on the control as when
        ' focus moves away, without moving focus.
        GetType(Control).GetMethod("OnLeave", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm.Controls(name), {EventArgs.Empty})
    End Sub
End Class
