Imports Xunit

' Jobs 4 to 12 through clsMain and its dialog, on the sample model (stubs/sample.model).
Public Class CommandTests

    <Fact>
    Public Sub OpenShowsNowTheVersionNameAndTheModelsCreators()
        ' The values are copied out inside the callback because the dialog is disposed once
        ' CommandRun returns, as the IsDisposed assertion below shows.
        Dim createdOn As String = "", extSystem As String = "", creators As String() = Nothing
        Dim run As New CommandRun(CommandRun.SampleModel,
            Sub(frm)
                createdOn = CommandRun.Control(Of TextBox)(frm, "txtCreatedOn").Text
                extSystem = CommandRun.Control(Of TextBox)(frm, "txtExtSystem").Text
                Dim cmb As ComboBox = CommandRun.Control(Of ComboBox)(frm, "cmbCreatedBy")
                ' GetItemText gives each item's shown text whatever the item type.
                creators = cmb.Items.Cast(Of Object)().Select(Function(item) cmb.GetItemText(item)).ToArray()
            End Sub)

        Assert.Equal(Autodesk.Revit.UI.Result.Succeeded, run.Result)
        Assert.True(run.Dialog.IsDisposed)
        ' CDate parses with the current culture; a gap of zero to one minute shows the field was
        ' filled with the time the dialog opened.
        Assert.InRange(Date.Now - CDate(createdOn), TimeSpan.Zero, TimeSpan.FromMinutes(1))
        Assert.Equal(CommandRun.VersionName, extSystem)
        ' The sample model stores one creator with spaces and mixed case, so the list holds
        ' creators trimmed and lower-cased, in this order.
        Assert.Equal({"ann.lee@example.com", "bob@example.com"}, creators)
    End Sub

    <Fact>
    Public Sub AModelWithoutTheParametersFailsWithoutTheDialog()
        ' A model with one category, one level and no COBie parameter definitions; the callback
        ' does nothing because no dialog should appear.
        Dim run As New CommandRun("Category | -2000001 | Levels" & vbLf & "Level | 1 | Level 1 | Levels |", Sub(frm)
                                                                                                      End Sub)

        Assert.Equal(Autodesk.Revit.UI.Result.Failed, run.Result)
        ' The failure message names the missing parameters, instance and type ones alike.
        Assert.Contains("COBieCreatedBy", run.Message)
        Assert.Contains("COBieTypeSchedule", run.Message)
        ' Nothing here means the timer never found the dialog.
        Assert.Null(run.Dialog)
    End Sub

    <Fact>
    Public Sub CreateBoxesEnableTheirFieldsAndTheButtonsResetValues()
        Dim run As New CommandRun(CommandRun.SampleModel,
            Sub(frm)
                ' Each Update box enables its Overwrite box; Checked is cleared directly because
                ' Check only sets it.
                For Each field As String In {"CreatedBy", "CreatedOn", "ExtSystem", "TypeCategory", "Description", "RevitExtObject"}
                    CommandRun.Check(frm, "chkUpdate" & field)
                    Assert.True(frm.Controls("chkOverwrite" & field).Enabled, field)
                    CommandRun.Control(Of CheckBox)(frm, "chkUpdate" & field).Checked = False
                    Assert.False(frm.Controls("chkOverwrite" & field).Enabled, field)
                Next
                ' With every Update box cleared again, the value boxes are disabled.
                For Each valueBox As String In {"cmbCreatedBy", "txtCreatedOn", "txtExtSystem"}
                    Assert.False(frm.Controls(valueBox).Enabled, valueBox)
                Next
                CommandRun.Check(frm, "chkUpdateCreatedBy", "chkUpdateCreatedOn", "chkUpdateExtSystem")
                For Each valueBox As String In {"cmbCreatedBy", "txtCreatedOn", "txtExtSystem"}
                    Assert.True(frm.Controls(valueBox).Enabled, valueBox)
                Next

                ' Typed values that the Now and Revit System buttons must replace.
                frm.Controls("txtCreatedOn").Text = "1/1/2000"
                frm.Controls("txtExtSystem").Text = "typed"
                CommandRun.Click(frm, "btnNow")
                CommandRun.Click(frm, "btnRevitSystem")
                Assert.InRange(Date.Now - CDate(frm.Controls("txtCreatedOn").Text), TimeSpan.Zero, TimeSpan.FromMinutes(1))
                Assert.Equal(CommandRun.VersionName, frm.Controls("txtExtSystem").Text)
            End Sub)
    End Sub

    ' The second model has no creators yet, so the first entry starts the list.
    <Fact>
    Public Sub LeavingCreatedByAddsItsTrimmedLowerCaseAddress()
        ' Drops both creators from the sample; the searched texts must match sample.model exactly
        ' or the model stays as it was.
        Dim noCreators As String = CommandRun.SampleModel.Replace("| COBieCreatedBy=bob@example.com", "").Replace("COBieCreatedBy="" Ann.Lee@Example.COM "" |", "")
        For Each model As String In {CommandRun.SampleModel, noCreators}
            Dim run As New CommandRun(model,
                Sub(frm)
                    Dim cmb As ComboBox = CommandRun.Control(Of ComboBox)(frm, "cmbCreatedBy")
                    ' Clearing the selection makes Text free text, as when a user types a new
                    ' address.
                    cmb.SelectedIndex = -1
                    cmb.Text = "  Carl@Example.COM "
                    ' Leaving the box is what trims, lower-cases and adds the entry, checked
                    ' against both a model with creators and one without.
                    CommandRun.Leave(frm, "cmbCreatedBy")
                    Assert.Equal("carl@example.com", cmb.Text)
                    Assert.Contains("carl@example.com", cmb.Items.Cast(Of Object)().Select(Function(item) cmb.GetItemText(item)))
                End Sub)
        Next
    End Sub

    <Fact>
    Public Sub UpdateFillsBlankCreatedByOnAndSystemOnScheduledElementsOnly()
        ' Read inside the callback, before Close, because the dialog is disposed afterwards.
        Dim marks As Boolean() = Nothing
        Dim run As New CommandRun(CommandRun.SampleModel,
            Sub(frm)
                CommandRun.Check(frm, "chkUpdateCreatedBy", "chkUpdateCreatedOn", "chkUpdateExtSystem")
                frm.Controls("cmbCreatedBy").Text = "carl@example.com"
                frm.Controls("txtCreatedOn").Text = "2012-03-04"
                ' OK runs the update while the dialog stays open, then shows a completion mark for
                ' each updated field.
                CommandRun.Click(frm, "btnOK")
                marks = {frm.Controls("createdByComplete").Visible, frm.Controls("cobieCreatedOnComplete").Visible, frm.Controls("revitExtSystemComplete").Visible}
            End Sub)

        Assert.Equal({True, True, True}, marks)
        ' These elements all receive the version name as their external system.
        For Each id As Integer In {102, 201, 301, 403, 503}
            Assert.Equal(CommandRun.VersionName, run.Value(id, "RevitExtSystem"))
        Next
        ' Without Overwrite, values that are there stay.
        Assert.Equal("bob@example.com", run.Value(102, "COBieCreatedBy"))
        Assert.Equal("2011-05-02", run.Value(201, "COBieCreatedOn"))
        Assert.Equal("Old System", run.Value(502, "RevitTypeExtSystem"))
        ' Blank values take the entered creator and date, on instances and on types alike.
        Assert.Equal("carl@example.com", run.Value(301, "COBieCreatedBy"))
        Assert.Equal("2012-03-04", run.Value(403, "COBieCreatedOn"))
        Assert.Equal("carl@example.com", run.Value(402, "COBieTypeCreatedBy"))
        Assert.Equal("2012-03-04", run.Value(502, "COBieTypeCreatedOn"))
        ' The type with COBieTypeSchedule 0 and its instance are left alone.
        Assert.Null(run.Value(602, "COBieTypeCreatedBy"))
        Assert.Null(run.Value(603, "COBieCreatedBy"))
        ' Not even the element id is written on this instance.
        Assert.Null(run.Value(603, "RevitExternalIDName"))
    End Sub

    <Fact>
    Public Sub OverwriteReplacesValuesThatAreThere()
        Dim run As New CommandRun(CommandRun.SampleModel,
            Sub(frm)
                ' Each Overwrite box is checked after its Update box, since Check fails on a
                ' disabled box.
                CommandRun.Check(frm, "chkUpdateCreatedBy", "chkOverwriteCreatedBy", "chkUpdateRevitExtObject", "chkOverwriteRevitExtObject")
                frm.Controls("cmbCreatedBy").Text = "carl@example.com"
                CommandRun.Click(frm, "btnOK")
            End Sub)

        Assert.Equal("carl@example.com", run.Value(102, "COBieCreatedBy"))
        ' Without Overwrite this value stays Imported, as the next test shows; here the element's
        ' class name replaces it.
        Assert.Equal("Autodesk.Revit.DB.Level", run.Value(101, "RevitExtObject"))
    End Sub

    <Fact>
    Public Sub UpdateWritesTypeCategoryDescriptionAndObjectClass()
        Dim run As New CommandRun(CommandRun.SampleModel,
            Sub(frm)
                CommandRun.Check(frm, "chkUpdateTypeCategory", "chkUpdateDescription", "chkUpdateRevitExtObject")
                CommandRun.Click(frm, "btnOK")
            End Sub)

        Assert.Equal("23-30 10 00: Doors: Frames", run.Value(402, "COBieTypeCategory"))
        ' Written as an empty string rather than left unset.
        Assert.Equal("", run.Value(502, "COBieTypeCategory"))
        Assert.Equal("Single flush door", run.Value(403, "COBieDescription"))
        ' An existing description stays without Overwrite; with it, a later test sees it replaced.
        Assert.Equal("Main entrance", run.Value(404, "COBieDescription"))
        Assert.Equal("Desk: D1", run.Value(503, "COBieDescription"))
        ' Not overwritten, so the existing value stays.
        Assert.Equal("Imported", run.Value(101, "RevitExtObject"))
        Assert.Equal("Autodesk.Revit.DB.Architecture.Room", run.Value(201, "RevitExtObject"))
        ' Type elements get their class name in the type parameter.
        Assert.Equal("Autodesk.Revit.DB.FamilySymbol", run.Value(502, "RevitTypeExtObject"))
    End Sub

    ' The space lacks COBieCreatedBy and RevitExtObject, the desk and its type COBieDescription and
    ' RevitTypeExtObject, and the door type has an OmniClass code without a description.
    <Fact>
    Public Sub UpdateSkipsElementsThatLackAParameter()
        ' Drops the description so the door type keeps only its OmniClass code.
        Dim model As String = CommandRun.SampleModel.Replace(" | OMNICLASS_DESCRIPTION=Doors, Frames", "")
        For Each name As String In {"COBieCreatedBy", "RevitExtObject"}
            ' Taking MEP Spaces out of these definitions' category list removes the parameters
            ' from the space.
            model = model.Replace(name & " | Instance | String | Levels, Rooms, MEP Spaces,", name & " | Instance | String | Levels, Rooms,")
        Next
        For Each name As String In {"COBieDescription | Instance", "RevitTypeExtObject | Type"}
            ' Likewise taking out Furniture removes these parameters from the desk and its type.
            model = model.Replace(name & " | String | Doors, Furniture,", name & " | String | Doors,")
        Next
        Dim marks As Boolean() = Nothing
        Dim run As New CommandRun(model,
            Sub(frm)
                CommandRun.Check(frm, "chkUpdateCreatedBy", "chkUpdateTypeCategory", "chkUpdateDescription", "chkOverwriteDescription", "chkUpdateRevitExtObject")
                frm.Controls("cmbCreatedBy").Text = "carl@example.com"
                CommandRun.Click(frm, "btnOK")
                marks = {frm.Controls("createdByComplete").Visible, frm.Controls("cobieTypeCategoryComplete").Visible, frm.Controls("cobieDescriptionComplete").Visible,
                         frm.Controls("revitExtObjectComplete").Visible, frm.Controls("ExtIdentifierComplete").Visible}
            End Sub)

        ' Every selected field still completes although some elements lack its parameter.
        Assert.Equal({True, True, True, True, True}, marks)
        ' Element is used here because Value would throw on the missing parameter.
        Assert.Null(run.Element(301).get_Parameter("COBieCreatedBy"))
        Assert.Equal("carl@example.com", run.Value(403, "COBieCreatedBy"))
        ' With no description, only the code and the separator remain.
        Assert.Equal("23-30 10 00: ", run.Value(402, "COBieTypeCategory"))
        ' With Overwrite, the existing Main entrance description is replaced.
        Assert.Equal("Single flush door", run.Value(404, "COBieDescription"))
        Assert.Equal("Autodesk.Revit.DB.FamilyInstance", run.Value(503, "RevitExtObject"))
        ' The id is still written on the desk type that lacks RevitTypeExtObject.
        Assert.Equal("502", run.Value(502, "RevitTypeExternalIDName"))
    End Sub

    <Fact>
    Public Sub UpdateAlwaysWritesTheElementIdOrItsUniqueId()
        ' Clicking OK alone writes the ids, by default the integer id.
        Dim byId As New CommandRun(CommandRun.SampleModel, Sub(frm) CommandRun.Click(frm, "btnOK"))
        Dim byGuid As New CommandRun(CommandRun.SampleModel,
            Sub(frm)
                CommandRun.Control(Of RadioButton)(frm, "radGUID").Checked = True
                CommandRun.Click(frm, "btnOK")
            End Sub)

        Assert.Equal("201", byId.Value(201, "RevitExternalIDName"))
        Assert.Equal("502", byId.Value(502, "RevitTypeExternalIDName"))
        ' With radGUID checked, the UniqueId is written instead.
        Assert.Equal(byGuid.Element(201).UniqueId, byGuid.Value(201, "RevitExternalIDName"))
        Assert.Equal(byGuid.Element(502).UniqueId, byGuid.Value(502, "RevitTypeExternalIDName"))
    End Sub

    <Fact>
    Public Sub HelpersWorkAsTheirCommentsSay()
        ' Gives family 401 an OmniClass code, so it is the one family getOmniClassElements
        ' returns.
        Dim run As New CommandRun(CommandRun.SampleModel.Replace("Family | 401 | Single-Flush | Doors |", "Family | 401 | Single-Flush | Doors | | OMNICLASS_CODE=23.30.10.00 | COBieTypeCategory=Doors"),
                                  Sub(frm)
                                  End Sub)

        ' Uses clsMain.rvtApp after the command has run with this model.
        Dim families = UpdateRevitExternalIDName2012.rvtUtilities2012.getOmniClassElements(UpdateRevitExternalIDName2012.clsMain.rvtApp)
        Assert.Equal({401}, families.Select(Function(e) e.Id.IntegerValue))
        Assert.True(UpdateRevitExternalIDName2012.rvtUtilities2012.EmailAddressCheck("ann.lee@example.com"))
        Assert.False(UpdateRevitExternalIDName2012.rvtUtilities2012.EmailAddressCheck("ann lee"))
        ' Nothing is rejected rather than throwing.
        Assert.False(UpdateRevitExternalIDName2012.rvtUtilities2012.EmailAddressCheck(Nothing))
        Assert.Equal("23-30 10 00", UpdateRevitExternalIDName2012.rvtUtilities2012.formatOmniClassCode("23.30.10.00"))
        ' Nothing passes through as Nothing.
        Assert.Null(UpdateRevitExternalIDName2012.rvtUtilities2012.formatOmniClassCode(Nothing))
        ' Only the first match is replaced; with no match the input comes back unchanged.
        Assert.Equal("a-b.c", UpdateRevitExternalIDName2012.rvtUtilities2012.ReplaceFirst("a.b.c", ".", "-"))
        Assert.Equal("abc", UpdateRevitExternalIDName2012.rvtUtilities2012.ReplaceFirst("abc", ".", "-"))
    End Sub
End Class
