' Fills COBie and external-identifier parameters in the active Revit document from a dialog. Load
' presets the created-on date, the external system name and a list of known created-by values. The
' checkbox handlers enable each value box and its overwrite option only while that update is
' selected. OK validates a blank created-by, then calls updateValues, which gathers levels, rooms,
' spaces, exported family types and their instances and runs each selected update in a fixed
' order. Every pass drives the one shared ProgressBar1 and then reveals its completion label.
Imports Autodesk.Revit
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI

Public Class frmCOBie2ParamterValues
   
    Public rvtLevels As IList(Of Element)
    Public rvtRooms As IList(Of Element)
    Public rvtSpaces As IList(Of Element)
    Public rvtFamilyTypes As IList(Of Element)
    Public rvtFamilyInstances As IList(Of Element)

    ''' <summary>
    ''' Levels, rooms, spaces and family instances together, in that order, as filled by
    ''' updateValues; family types stay in rvtFamilyTypes because their parameters carry "Type" in
    ''' the name.
    ''' </summary>
    Public rvtAllInstanceElements As New List(Of Element)

    
    Private Sub frmCOBie2ParamterValues_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        'set default values of fields
        txtCreatedOn.Text = FormatDateTime(Now(), vbGeneralDate)
        txtExtSystem.Text = clsMain.rvtApp.VersionName()
        Dim dicCreatedBy As New Dictionary(Of String, String)

        ' Collects created-by values already found in the document under COBieCreatedBy, keyed and
        ' displayed by the same string.
        dicCreatedBy = rvtUtilities2012.getUniqueCreatedby(clsMain.rvtApp, "COBieCreatedBy")
        ' The combo is bound only when at least one value exists; otherwise it has no DataSource,
        ' a case cmbCreatedBy_Leave checks for.
        If dicCreatedBy.Count > 0 Then
            cmbCreatedBy.DataSource = New BindingSource(dicCreatedBy, Nothing)
            cmbCreatedBy.DisplayMember = "Value"
            cmbCreatedBy.ValueMember = "Key"
        End If

    End Sub

    ''' <summary>
    ''' Each CheckedChanged handler here enables the matching input and overwrite option only while
    ''' its update box is ticked, so disabled options are not offered for unselected updates.
    ''' </summary>
    Private Sub chkUpdateCreatedBY_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUpdateCreatedBy.CheckedChanged
        If chkUpdateCreatedBy.Checked = True Then
            cmbCreatedBy.Enabled = True
            chkOverwriteCreatedBy.Enabled = True
        Else
            cmbCreatedBy.Enabled = False
            chkOverwriteCreatedBy.Enabled = False
        End If
    End Sub

   
    Private Sub chkUpdateCreatedOn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUpdateCreatedOn.CheckedChanged
        If chkUpdateCreatedOn.Checked = True Then
            txtCreatedOn.Enabled = True
            chkOverwriteCreatedOn.Enabled = True
        Else
            txtCreatedOn.Enabled = False
            chkOverwriteCreatedOn.Enabled = False
        End If
    End Sub

    Private Sub chkUpdateExtSystem_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUpdateExtSystem.CheckedChanged
        If chkUpdateExtSystem.Checked = True Then
            txtExtSystem.Enabled = True
            chkOverwriteExtSystem.Enabled = True
        Else
            txtExtSystem.Enabled = False
            chkOverwriteExtSystem.Enabled = False
        End If
    End Sub

    Private Sub chkUpdateTypeCategory_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUpdateTypeCategory.CheckedChanged
        If chkUpdateTypeCategory.Checked = True Then
            chkOverwriteTypeCategory.Enabled = True
        Else
            chkOverwriteTypeCategory.Enabled = False
        End If
    End Sub
    Private Sub chkUpdateRevitExtObject_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUpdateRevitExtObject.CheckedChanged
        If chkUpdateRevitExtObject.Checked = True Then
            chkOverwriteRevitExtObject.Enabled = True
        Else
            chkOverwriteRevitExtObject.Enabled = False
        End If
    End Sub


    Private Sub chkUpdateDescription_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUpdateDescription.CheckedChanged
        If chkUpdateDescription.Checked = True Then
            chkOverwriteDescription.Enabled = True
        Else
            chkOverwriteDescription.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Runs every selected update, then always writes the external ID parameters. Each pass sets
    ''' the bar to Minimum 1 and Maximum Count+1 and raises it from 2 after each element. Example: 3
    ''' elements give Maximum 4 and values 2, 3, 4; an empty list does no steps.
    ''' </summary>
    Public Sub updateValues()

        Dim i As Integer

        ProgressBar1.Visible = True
        'populate all collectors for COBie export
        rvtLevels = rvtUtilities2012.GetElementsOfType(clsMain.rvtActiveDoc, GetType(Level), BuiltInCategory.OST_Levels)
        rvtAllInstanceElements.AddRange(rvtLevels)
        rvtRooms = rvtUtilities2012.getRooms
        rvtAllInstanceElements.AddRange(rvtRooms)
        rvtSpaces = rvtUtilities2012.getSpaces
        rvtAllInstanceElements.AddRange(rvtSpaces)
        rvtFamilyTypes = rvtUtilities2012.GetFamilyTypesToExport
        ' Instances are looked up from the exported family types, so the type and instance lists
        ' stay matched.
        rvtFamilyInstances = rvtUtilities2012.getFamilyInstancesfromListOfTypes(rvtFamilyTypes)
        rvtAllInstanceElements.AddRange(rvtFamilyInstances)
        Dim ic As Integer = 1

        ' Each update writes the same value twice: the plain parameter name on all instance
        ' elements and the "Type" name on family types. Refresh repaints so the completion label
        ' shows while later passes run.
        If chkUpdateCreatedBy.Checked Then 'COBieCreatedBy
            updateCobieParam("COBieCreatedBy", cmbCreatedBy.Text, chkOverwriteCreatedBy.Checked, rvtAllInstanceElements)
            updateCobieParam("COBieTypeCreatedBy", cmbCreatedBy.Text, chkOverwriteCreatedBy.Checked, rvtFamilyTypes)
            createdByComplete.Visible = True
            Me.Refresh()
        End If
        If chkUpdateCreatedOn.Checked Then
            updateCobieParam("COBieCreatedOn", txtCreatedOn.Text, chkOverwriteCreatedOn.Checked, rvtAllInstanceElements)
            updateCobieParam("COBieTypeCreatedOn", txtCreatedOn.Text, chkOverwriteCreatedOn.Checked, rvtFamilyTypes)
            cobieCreatedOnComplete.Visible = True
            Me.Refresh()
        End If
        If chkUpdateExtSystem.Checked Then
            updateCobieParam("RevitExtSystem", txtExtSystem.Text, chkOverwriteExtSystem.Checked, rvtAllInstanceElements)
            updateCobieParam("RevitTypeExtSystem", txtExtSystem.Text, chkOverwriteExtSystem.Checked, rvtFamilyTypes)
            revitExtSystemComplete.Visible = True
            Me.Refresh()
        End If

        'type category
        Dim typeCategory As String
        If chkUpdateTypeCategory.Checked Then
            Dim rvtELL As List(Of Element) = rvtFamilyTypes
            ic = 1
            ProgressBar1.Minimum = 1
            ProgressBar1.Maximum = rvtELL.Count + 1
            For Each rvtElem As Element In rvtELL
                ' Writes when the parameter is missing, overwrite is ticked, or the current value
                ' is blank after trimming. The write is also attempted when the parameter is
                ' missing; what then happens rests with writeValuetoParam.
                If (rvtElem.Parameter("COBieTypeCategory") Is Nothing) OrElse chkOverwriteTypeCategory.Checked = True _
                    OrElse Trim(rvtElem.Parameter("COBieTypeCategory").AsString) = "" Then
                    ' The category value comes from getOmniClassCode for the type element.
                    typeCategory = rvtUtilities2012.getOmniClassCode(rvtElem)
                    rvtUtilities2012.writeValuetoParam(rvtElem, "COBieTypeCategory", typeCategory)
                End If
                ic += 1
                ProgressBar1.Value = ic
            Next
            cobieTypeCategoryComplete.Visible = True
            Me.Refresh()

        End If

        If chkUpdateDescription.Checked Then
            Dim rvtELL As List(Of Element) = rvtFamilyInstances
            ic = 1
            ProgressBar1.Minimum = 1
            ProgressBar1.Maximum = rvtELL.Count + 1
            Dim rvtFI As FamilyInstance
            Dim description As String
            For Each rvtElem As Element In rvtELL
                If rvtElem.Parameter("COBieDescription") Is Nothing OrElse chkOverwriteDescription.Checked = True _
                   OrElse Trim(rvtElem.Parameter("COBieDescription").AsString) = "" Then
                    ' Only FamilyInstance elements receive a description; others are skipped but
                    ' still advance the progress bar.
                    rvtFI = TryCast(rvtElem, FamilyInstance)

                    If Not rvtFI Is Nothing Then
                        ' Prefers the type's Type Comments when they are not blank. Otherwise it
                        ' builds "family: name", e.g. family "Desk" and instance name "Desk 1500"
                        ' give "Desk: Desk 1500".
                        If Trim(rvtFI.Symbol.Parameter(BuiltInParameter.ALL_MODEL_TYPE_COMMENTS).AsString) <> "" Then
                            description = rvtFI.Symbol.Parameter(BuiltInParameter.ALL_MODEL_TYPE_COMMENTS).AsString
                        Else
                            description = rvtFI.Symbol.Family.Name & ": " & rvtFI.Name
                        End If
                        rvtUtilities2012.writeValuetoParam(rvtElem, "COBieDescription", description)
                    End If

                End If
                ic += 1
                ProgressBar1.Value = ic
            Next
            cobieDescriptionComplete.Visible = True
            Me.Refresh()
        End If

        If chkUpdateRevitExtObject.Checked Then
            Dim rvtELL As List(Of Element) = rvtAllInstanceElements
            ic = 1
            ProgressBar1.Minimum = 1
            ProgressBar1.Maximum = rvtELL.Count + 1
            For Each rvtElem As Element In rvtELL
                If rvtElem.Parameter("RevitExtObject") Is Nothing OrElse chkOverwriteRevitExtObject.Checked = True _
                    OrElse Trim(rvtElem.Parameter("RevitExtObject").AsString) = "" Then
                    ' Stores the element's ToString text, which under .NET is the type's full name
                    ' unless the class overrides it.
                    rvtUtilities2012.writeValuetoParam(rvtElem, "RevitExtObject", rvtElem.ToString)
                End If
                ic += 1
                ProgressBar1.Value = ic
            Next
            ' Type elements get the separate RevitTypeExtObject parameter under the same missing,
            ' overwrite or blank rule.
            rvtELL = rvtFamilyTypes
            ic = 1
            ProgressBar1.Minimum = 1
            ProgressBar1.Maximum = rvtELL.Count + 1
            For Each rvtElem As Element In rvtELL
                If rvtElem.Parameter("RevitTypeExtObject") Is Nothing OrElse chkOverwriteRevitExtObject.Checked = True _
                   OrElse Trim(rvtElem.Parameter("RevitTypeExtObject").AsString) = "" Then
                    rvtUtilities2012.writeValuetoParam(rvtElem, "RevitTypeExtObject", rvtElem.ToString)
                End If

            Next
            revitExtObjectComplete.Visible = True
            Me.Refresh()
        End If

        ' External IDs are written on every run, whatever the checkboxes say. radRevitID chooses
        ' the element id; otherwise the GUID is written.
        Dim rvtEL As List(Of Element) = rvtAllInstanceElements
        ic = 1
        ProgressBar1.Minimum = 1
        ProgressBar1.Maximum = rvtEL.Count + 1
        For Each rvtElem As Element In rvtEL
            If radRevitID.Checked Then
                i = rvtUtilities2012.writeElemIDtoParam(rvtElem, "RevitExternalIDName")
            Else
                i = rvtUtilities2012.writeElemGUIDtoParam(rvtElem, "RevitExternalIDName")
            End If
            ic += 1
            ProgressBar1.Value = ic
        Next

        ' Family types receive the same choice of id or GUID under RevitTypeExternalIDName.
        rvtEL = rvtFamilyTypes

        ic = 1
        ProgressBar1.Minimum = 1
        ProgressBar1.Maximum = rvtEL.Count + 1
        For Each rvtElem As Element In rvtEL

            If radRevitID.Checked Then
                i = rvtUtilities2012.writeElemIDtoParam(rvtElem, "RevitTypeExternalIDName")
            Else
                i = rvtUtilities2012.writeElemGUIDtoParam(rvtElem, "RevitTypeExternalIDName")
            End If
            ic += 1
            ProgressBar1.Value = ic

        Next

        ExtIdentifierComplete.Visible = True
        Me.Refresh()

        ProgressBar1.Visible = False
    End Sub
    ''' <summary>
    ''' Writes paramValue into paramName for each element whose value is missing or blank, or for
    ''' all when overwriteValue is set. It drives ProgressBar1 the same way as updateValues and
    ''' always returns False.
    ''' </summary>
    Private Function updateCobieParam(ByVal paramName As String, ByVal paramValue As String, _
                                       ByVal overwriteValue As Boolean, _
                                       ByVal rvtElemList As IList(Of Element)) As Boolean
        Dim ic As Integer = 1
        ProgressBar1.Minimum = 1
        ProgressBar1.Maximum = rvtElemList.Count + 1
        For Each rvtElem As Element In rvtElemList
            If rvtElem.Parameter(paramName) Is Nothing OrElse overwriteValue OrElse Trim(rvtElem.Parameter(paramName).AsString) = "" Then
                rvtUtilities2012.writeValuetoParam(rvtElem, paramName, paramValue)
            End If
            ic += 1
            ProgressBar1.Value = ic
        Next
        Return False

    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Hides every completion label first so only the passes finished in this run show as done.
        cobieTypeCategoryComplete.Visible = False
        ExtIdentifierComplete.Visible = False
        revitExtSystemComplete.Visible = False
        cobieCreatedOnComplete.Visible = False
        createdByComplete.Visible = False
        revitExtObjectComplete.Visible = False
        cobieDescriptionComplete.Visible = False

        ' A blank created-by is only a concern when that update is selected. With overwrite, the
        ' blank string is written over every existing value; without it, only missing or blank
        ' values are written, so nothing visibly changes. Answering No returns before any element
        ' is touched.
        If chkUpdateCreatedBy.Checked And Trim(cmbCreatedBy.Text) = "" Then
            Dim msg As String
            If chkOverwriteCreatedBy.Checked Then
                msg = "Created by is blank and Overwite is checked." + vbCrLf + _
                "This will result in deleting all existing data in CreatedBy parameter" _
                + vbCrLf + "Continue?"
            Else
                msg = "Created by is blank." + vbCrLf + _
                "This will result in no changes in CreatedBy parameter" _
                + vbCrLf + "Continue?"
            End If
            Dim r As MsgBoxResult = MsgBox(msg, MsgBoxStyle.Critical Or MsgBoxStyle.YesNo, "Warning")

            If r = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        Call updateValues()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNow.Click
        txtCreatedOn.Text = FormatDateTime(Now(), vbGeneralDate)
    End Sub

    Private Sub btnRevitSystem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRevitSystem.Click
        ' Restores the Revit application's VersionName as the external system value.
        txtExtSystem.Text = clsMain.rvtApp.VersionName
    End Sub

    ''' <summary>
    ''' Checks and registers a typed created-by value when the combo loses focus. The text is
    ''' trimmed and lowercased first, so the stored entry is always lowercase.
    ''' </summary>
    Private Sub cmbCreatedBy_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCreatedBy.Leave
        Dim cmb As ComboBox = CType(sender, ComboBox)
        Dim createdByValue As String = LCase(Trim(cmb.Text))

        ' Empty text needs no check and is left for btnOK_Click to warn about.
        If createdByValue = "" Or createdByValue Is Nothing Then
            Exit Sub
        End If

        ' The created-by value is expected to be an email address; EmailAddressCheck decides.
        Dim emailFlag As Boolean = rvtUtilities2012.EmailAddressCheck(createdByValue)


        If Not emailFlag Then
            Dim r As MsgBoxResult = MsgBox("CreatedBy does not apear to be a valid email address required by COBie Specification" + vbCrLf + _
               "Continue?", MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation Or MsgBoxStyle.Question)
            ' Answering No leaves the text in the box but does not add it to the list.
            If r = MsgBoxResult.No Then
                Exit Sub
            End If

        End If

        ' A Nothing SelectedValue means the text matches no bound entry, so it is added as a new
        ' one.
        If cmb.SelectedValue = Nothing And Not createdByValue = "" Then


            Dim bs As BindingSource = cmb.DataSource

            ' No DataSource means Load found no existing values, so a one-entry dictionary is
            ' bound with the same Key and Value members as Load uses.
            If bs Is Nothing Then
                ' Create the dictionary.
                Dim row As New Dictionary(Of String, String)()
                row.Add(createdByValue, createdByValue)
                cmb.DataSource = New BindingSource(row, Nothing)
                cmbCreatedBy.DisplayMember = "Value"
                cmbCreatedBy.ValueMember = "Key"
            Else

                ' Adds the new value as a KeyValuePair so it matches the pairs bound in Load, then
                ' puts the lowercased text back in the combo.
                bs.Add(New KeyValuePair(Of String, String)(createdByValue, createdByValue))

                cmb.Text = createdByValue

            End If


        End If

    End Sub


End Class
