<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCOBie2ParamterValues
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.ExtIdentifierComplete = New System.Windows.Forms.Label()
        Me.revitExtObjectComplete = New System.Windows.Forms.Label()
        Me.cobieDescriptionComplete = New System.Windows.Forms.Label()
        Me.cobieTypeCategoryComplete = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnNow = New System.Windows.Forms.Button()
        Me.revitExtSystemComplete = New System.Windows.Forms.Label()
        Me.cobieCreatedOnComplete = New System.Windows.Forms.Label()
        Me.createdByComplete = New System.Windows.Forms.Label()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.chkOverwriteRevitExtObject = New System.Windows.Forms.CheckBox()
        Me.chkUpdateExtIdentifier = New System.Windows.Forms.CheckBox()
        Me.chkUpdateRevitExtObject = New System.Windows.Forms.CheckBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnRevitSystem = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbCreatedBy = New System.Windows.Forms.ComboBox()
        Me.chkOverwriteDescription = New System.Windows.Forms.CheckBox()
        Me.chkOverwriteTypeCategory = New System.Windows.Forms.CheckBox()
        Me.chkUpdateDescription = New System.Windows.Forms.CheckBox()
        Me.chkUpdateTypeCategory = New System.Windows.Forms.CheckBox()
        Me.chkOverwriteExtSystem = New System.Windows.Forms.CheckBox()
        Me.chkOverwriteCreatedOn = New System.Windows.Forms.CheckBox()
        Me.chkUpdateExtSystem = New System.Windows.Forms.CheckBox()
        Me.chkOverwriteCreatedBy = New System.Windows.Forms.CheckBox()
        Me.chkUpdateCreatedOn = New System.Windows.Forms.CheckBox()
        Me.chkUpdateCreatedBy = New System.Windows.Forms.CheckBox()
        Me.txtExtSystem = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtCreatedOn = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.radGUID = New System.Windows.Forms.RadioButton()
        Me.radRevitID = New System.Windows.Forms.RadioButton()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ProgressBar1
        '
        Me.ProgressBar1.ForeColor = System.Drawing.Color.Green
        Me.ProgressBar1.Location = New System.Drawing.Point(8, 304)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(496, 24)
        Me.ProgressBar1.TabIndex = 63
        Me.ProgressBar1.Visible = False
        '
        'ExtIdentifierComplete
        '
        Me.ExtIdentifierComplete.AutoSize = True
        Me.ExtIdentifierComplete.Font = New System.Drawing.Font("Wingdings", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.ExtIdentifierComplete.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExtIdentifierComplete.Location = New System.Drawing.Point(484, 230)
        Me.ExtIdentifierComplete.Name = "ExtIdentifierComplete"
        Me.ExtIdentifierComplete.Size = New System.Drawing.Size(31, 26)
        Me.ExtIdentifierComplete.TabIndex = 57
        Me.ExtIdentifierComplete.Text = "ü"
        Me.ExtIdentifierComplete.Visible = False
        '
        'revitExtObjectComplete
        '
        Me.revitExtObjectComplete.AutoSize = True
        Me.revitExtObjectComplete.Font = New System.Drawing.Font("Wingdings", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.revitExtObjectComplete.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.revitExtObjectComplete.Location = New System.Drawing.Point(484, 204)
        Me.revitExtObjectComplete.Name = "revitExtObjectComplete"
        Me.revitExtObjectComplete.Size = New System.Drawing.Size(31, 26)
        Me.revitExtObjectComplete.TabIndex = 56
        Me.revitExtObjectComplete.Text = "ü"
        Me.revitExtObjectComplete.Visible = False
        '
        'cobieDescriptionComplete
        '
        Me.cobieDescriptionComplete.AutoSize = True
        Me.cobieDescriptionComplete.Font = New System.Drawing.Font("Wingdings", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.cobieDescriptionComplete.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cobieDescriptionComplete.Location = New System.Drawing.Point(484, 178)
        Me.cobieDescriptionComplete.Name = "cobieDescriptionComplete"
        Me.cobieDescriptionComplete.Size = New System.Drawing.Size(31, 26)
        Me.cobieDescriptionComplete.TabIndex = 61
        Me.cobieDescriptionComplete.Text = "ü"
        Me.cobieDescriptionComplete.Visible = False
        '
        'cobieTypeCategoryComplete
        '
        Me.cobieTypeCategoryComplete.AutoSize = True
        Me.cobieTypeCategoryComplete.Font = New System.Drawing.Font("Wingdings", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.cobieTypeCategoryComplete.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cobieTypeCategoryComplete.Location = New System.Drawing.Point(484, 152)
        Me.cobieTypeCategoryComplete.Name = "cobieTypeCategoryComplete"
        Me.cobieTypeCategoryComplete.Size = New System.Drawing.Size(31, 26)
        Me.cobieTypeCategoryComplete.TabIndex = 62
        Me.cobieTypeCategoryComplete.Text = "ü"
        Me.cobieTypeCategoryComplete.Visible = False
        '
        'btnNow
        '
        Me.btnNow.Location = New System.Drawing.Point(461, 103)
        Me.btnNow.Margin = New System.Windows.Forms.Padding(0)
        Me.btnNow.Name = "btnNow"
        Me.btnNow.Size = New System.Drawing.Size(18, 20)
        Me.btnNow.TabIndex = 44
        Me.btnNow.Text = "…"
        Me.btnNow.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.btnNow, "Cu")
        Me.btnNow.UseVisualStyleBackColor = True
        '
        'revitExtSystemComplete
        '
        Me.revitExtSystemComplete.AutoSize = True
        Me.revitExtSystemComplete.Font = New System.Drawing.Font("Wingdings", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.revitExtSystemComplete.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.revitExtSystemComplete.Location = New System.Drawing.Point(484, 126)
        Me.revitExtSystemComplete.Name = "revitExtSystemComplete"
        Me.revitExtSystemComplete.Size = New System.Drawing.Size(31, 26)
        Me.revitExtSystemComplete.TabIndex = 60
        Me.revitExtSystemComplete.Text = "ü"
        Me.revitExtSystemComplete.Visible = False
        '
        'cobieCreatedOnComplete
        '
        Me.cobieCreatedOnComplete.AutoSize = True
        Me.cobieCreatedOnComplete.Font = New System.Drawing.Font("Wingdings", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.cobieCreatedOnComplete.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cobieCreatedOnComplete.Location = New System.Drawing.Point(484, 100)
        Me.cobieCreatedOnComplete.Name = "cobieCreatedOnComplete"
        Me.cobieCreatedOnComplete.Size = New System.Drawing.Size(31, 26)
        Me.cobieCreatedOnComplete.TabIndex = 58
        Me.cobieCreatedOnComplete.Text = "ü"
        Me.cobieCreatedOnComplete.Visible = False
        '
        'createdByComplete
        '
        Me.createdByComplete.AutoSize = True
        Me.createdByComplete.Font = New System.Drawing.Font("Wingdings", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.createdByComplete.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.createdByComplete.Location = New System.Drawing.Point(484, 74)
        Me.createdByComplete.Name = "createdByComplete"
        Me.createdByComplete.Size = New System.Drawing.Size(31, 26)
        Me.createdByComplete.TabIndex = 59
        Me.createdByComplete.Text = "ü"
        Me.createdByComplete.Visible = False
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Enabled = False
        Me.CheckBox2.Location = New System.Drawing.Point(188, 236)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox2.TabIndex = 50
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'chkOverwriteRevitExtObject
        '
        Me.chkOverwriteRevitExtObject.AutoSize = True
        Me.chkOverwriteRevitExtObject.Enabled = False
        Me.chkOverwriteRevitExtObject.Location = New System.Drawing.Point(188, 210)
        Me.chkOverwriteRevitExtObject.Name = "chkOverwriteRevitExtObject"
        Me.chkOverwriteRevitExtObject.Size = New System.Drawing.Size(15, 14)
        Me.chkOverwriteRevitExtObject.TabIndex = 51
        Me.chkOverwriteRevitExtObject.UseVisualStyleBackColor = True
        '
        'chkUpdateExtIdentifier
        '
        Me.chkUpdateExtIdentifier.AutoSize = True
        Me.chkUpdateExtIdentifier.Checked = True
        Me.chkUpdateExtIdentifier.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUpdateExtIdentifier.Enabled = False
        Me.chkUpdateExtIdentifier.Location = New System.Drawing.Point(132, 236)
        Me.chkUpdateExtIdentifier.Name = "chkUpdateExtIdentifier"
        Me.chkUpdateExtIdentifier.Size = New System.Drawing.Size(15, 14)
        Me.chkUpdateExtIdentifier.TabIndex = 53
        Me.chkUpdateExtIdentifier.UseVisualStyleBackColor = True
        '
        'chkUpdateRevitExtObject
        '
        Me.chkUpdateRevitExtObject.AutoSize = True
        Me.chkUpdateRevitExtObject.Location = New System.Drawing.Point(132, 210)
        Me.chkUpdateRevitExtObject.Name = "chkUpdateRevitExtObject"
        Me.chkUpdateRevitExtObject.Size = New System.Drawing.Size(15, 14)
        Me.chkUpdateRevitExtObject.TabIndex = 52
        Me.chkUpdateRevitExtObject.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(3, 233)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(121, 20)
        Me.Label11.TabIndex = 48
        Me.Label11.Text = "ExtIdentifier"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(3, 207)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(121, 20)
        Me.Label10.TabIndex = 49
        Me.Label10.Text = "RevitExtObject"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)
        Me.Label8.ForeColor = System.Drawing.Color.Navy
        Me.Label8.Location = New System.Drawing.Point(8, 7)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(452, 24)
        Me.Label8.TabIndex = 46
        Me.Label8.Text = "COBie 2.3 Parameter Defaults     Autodesk Revit 2012"
        '
        'btnRevitSystem
        '
        Me.btnRevitSystem.Location = New System.Drawing.Point(461, 129)
        Me.btnRevitSystem.Margin = New System.Windows.Forms.Padding(0)
        Me.btnRevitSystem.Name = "btnRevitSystem"
        Me.btnRevitSystem.Size = New System.Drawing.Size(18, 20)
        Me.btnRevitSystem.TabIndex = 45
        Me.btnRevitSystem.Text = "…"
        Me.btnRevitSystem.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnRevitSystem.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(169, 36)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(52, 26)
        Me.Label7.TabIndex = 42
        Me.Label7.Text = "Overwrite" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Existing"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(120, 49)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 13)
        Me.Label3.TabIndex = 43
        Me.Label3.Text = "Create"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'cmbCreatedBy
        '
        Me.cmbCreatedBy.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbCreatedBy.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbCreatedBy.Enabled = False
        Me.cmbCreatedBy.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbCreatedBy.FormattingEnabled = True
        Me.cmbCreatedBy.Location = New System.Drawing.Point(236, 77)
        Me.cmbCreatedBy.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.cmbCreatedBy.Name = "cmbCreatedBy"
        Me.cmbCreatedBy.Size = New System.Drawing.Size(243, 21)
        Me.cmbCreatedBy.TabIndex = 41
        Me.cmbCreatedBy.Tag = "                   "
        '
        'chkOverwriteDescription
        '
        Me.chkOverwriteDescription.AutoSize = True
        Me.chkOverwriteDescription.Enabled = False
        Me.chkOverwriteDescription.Location = New System.Drawing.Point(188, 184)
        Me.chkOverwriteDescription.Name = "chkOverwriteDescription"
        Me.chkOverwriteDescription.Size = New System.Drawing.Size(15, 14)
        Me.chkOverwriteDescription.TabIndex = 40
        Me.chkOverwriteDescription.UseVisualStyleBackColor = True
        '
        'chkOverwriteTypeCategory
        '
        Me.chkOverwriteTypeCategory.AutoSize = True
        Me.chkOverwriteTypeCategory.Enabled = False
        Me.chkOverwriteTypeCategory.Location = New System.Drawing.Point(188, 158)
        Me.chkOverwriteTypeCategory.Name = "chkOverwriteTypeCategory"
        Me.chkOverwriteTypeCategory.Size = New System.Drawing.Size(15, 14)
        Me.chkOverwriteTypeCategory.TabIndex = 33
        Me.chkOverwriteTypeCategory.UseVisualStyleBackColor = True
        '
        'chkUpdateDescription
        '
        Me.chkUpdateDescription.AutoSize = True
        Me.chkUpdateDescription.Location = New System.Drawing.Point(132, 184)
        Me.chkUpdateDescription.Name = "chkUpdateDescription"
        Me.chkUpdateDescription.Size = New System.Drawing.Size(15, 14)
        Me.chkUpdateDescription.TabIndex = 34
        Me.chkUpdateDescription.UseVisualStyleBackColor = True
        '
        'chkUpdateTypeCategory
        '
        Me.chkUpdateTypeCategory.AutoSize = True
        Me.chkUpdateTypeCategory.Location = New System.Drawing.Point(132, 158)
        Me.chkUpdateTypeCategory.Name = "chkUpdateTypeCategory"
        Me.chkUpdateTypeCategory.Size = New System.Drawing.Size(15, 14)
        Me.chkUpdateTypeCategory.TabIndex = 31
        Me.chkUpdateTypeCategory.UseVisualStyleBackColor = True
        '
        'chkOverwriteExtSystem
        '
        Me.chkOverwriteExtSystem.AutoSize = True
        Me.chkOverwriteExtSystem.Enabled = False
        Me.chkOverwriteExtSystem.Location = New System.Drawing.Point(188, 132)
        Me.chkOverwriteExtSystem.Name = "chkOverwriteExtSystem"
        Me.chkOverwriteExtSystem.Size = New System.Drawing.Size(15, 14)
        Me.chkOverwriteExtSystem.TabIndex = 32
        Me.chkOverwriteExtSystem.UseVisualStyleBackColor = True
        '
        'chkOverwriteCreatedOn
        '
        Me.chkOverwriteCreatedOn.AutoSize = True
        Me.chkOverwriteCreatedOn.Enabled = False
        Me.chkOverwriteCreatedOn.Location = New System.Drawing.Point(188, 106)
        Me.chkOverwriteCreatedOn.Name = "chkOverwriteCreatedOn"
        Me.chkOverwriteCreatedOn.Size = New System.Drawing.Size(15, 14)
        Me.chkOverwriteCreatedOn.TabIndex = 35
        Me.chkOverwriteCreatedOn.UseVisualStyleBackColor = True
        '
        'chkUpdateExtSystem
        '
        Me.chkUpdateExtSystem.AutoSize = True
        Me.chkUpdateExtSystem.Location = New System.Drawing.Point(132, 132)
        Me.chkUpdateExtSystem.Name = "chkUpdateExtSystem"
        Me.chkUpdateExtSystem.Size = New System.Drawing.Size(15, 14)
        Me.chkUpdateExtSystem.TabIndex = 38
        Me.chkUpdateExtSystem.UseVisualStyleBackColor = True
        '
        'chkOverwriteCreatedBy
        '
        Me.chkOverwriteCreatedBy.AutoSize = True
        Me.chkOverwriteCreatedBy.Enabled = False
        Me.chkOverwriteCreatedBy.Location = New System.Drawing.Point(188, 80)
        Me.chkOverwriteCreatedBy.Name = "chkOverwriteCreatedBy"
        Me.chkOverwriteCreatedBy.Size = New System.Drawing.Size(15, 14)
        Me.chkOverwriteCreatedBy.TabIndex = 39
        Me.chkOverwriteCreatedBy.UseVisualStyleBackColor = True
        '
        'chkUpdateCreatedOn
        '
        Me.chkUpdateCreatedOn.AutoSize = True
        Me.chkUpdateCreatedOn.Location = New System.Drawing.Point(132, 106)
        Me.chkUpdateCreatedOn.Name = "chkUpdateCreatedOn"
        Me.chkUpdateCreatedOn.Size = New System.Drawing.Size(15, 14)
        Me.chkUpdateCreatedOn.TabIndex = 36
        Me.chkUpdateCreatedOn.UseVisualStyleBackColor = True
        '
        'chkUpdateCreatedBy
        '
        Me.chkUpdateCreatedBy.AutoSize = True
        Me.chkUpdateCreatedBy.Location = New System.Drawing.Point(132, 80)
        Me.chkUpdateCreatedBy.Name = "chkUpdateCreatedBy"
        Me.chkUpdateCreatedBy.Size = New System.Drawing.Size(15, 14)
        Me.chkUpdateCreatedBy.TabIndex = 37
        Me.chkUpdateCreatedBy.UseVisualStyleBackColor = True
        '
        'txtExtSystem
        '
        Me.txtExtSystem.Enabled = False
        Me.txtExtSystem.Location = New System.Drawing.Point(236, 129)
        Me.txtExtSystem.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.txtExtSystem.Name = "txtExtSystem"
        Me.txtExtSystem.Size = New System.Drawing.Size(221, 20)
        Me.txtExtSystem.TabIndex = 24
        Me.txtExtSystem.Tag = "                   "
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(3, 181)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(121, 20)
        Me.Label13.TabIndex = 25
        Me.Label13.Text = "COBieDescription"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(3, 155)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(121, 20)
        Me.Label5.TabIndex = 26
        Me.Label5.Text = "COBieTypeCategory"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCreatedOn
        '
        Me.txtCreatedOn.Enabled = False
        Me.txtCreatedOn.Location = New System.Drawing.Point(236, 103)
        Me.txtCreatedOn.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.txtCreatedOn.Name = "txtCreatedOn"
        Me.txtCreatedOn.Size = New System.Drawing.Size(221, 20)
        Me.txtCreatedOn.TabIndex = 23
        Me.txtCreatedOn.Tag = "                   "
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(3, 103)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(121, 20)
        Me.Label6.TabIndex = 29
        Me.Label6.Text = "COBieCreatedOn"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(3, 129)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(121, 20)
        Me.Label4.TabIndex = 30
        Me.Label4.Text = "RevitExtSystem"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(3, 77)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(121, 20)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "Created By:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(416, 270)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(64, 26)
        Me.btnClose.TabIndex = 21
        Me.btnClose.Tag = "00"
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(312, 270)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(64, 26)
        Me.btnOK.TabIndex = 20
        Me.btnOK.Text = "Update"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'radGUID
        '
        Me.radGUID.AutoSize = True
        Me.radGUID.Location = New System.Drawing.Point(316, 235)
        Me.radGUID.Name = "radGUID"
        Me.radGUID.Size = New System.Drawing.Size(52, 17)
        Me.radGUID.TabIndex = 55
        Me.radGUID.Text = "GUID"
        Me.radGUID.UseVisualStyleBackColor = True
        '
        'radRevitID
        '
        Me.radRevitID.AutoSize = True
        Me.radRevitID.Checked = True
        Me.radRevitID.Location = New System.Drawing.Point(244, 235)
        Me.radRevitID.Name = "radRevitID"
        Me.radRevitID.Size = New System.Drawing.Size(64, 17)
        Me.radRevitID.TabIndex = 54
        Me.radRevitID.TabStop = True
        Me.radRevitID.Text = "Revit ID"
        Me.radRevitID.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(236, 181)
        Me.Label12.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(225, 20)
        Me.Label12.TabIndex = 27
        Me.Label12.Tag = "                   "
        Me.Label12.Text = "Type Description/Family Name && Type"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(236, 207)
        Me.Label9.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(192, 20)
        Me.Label9.TabIndex = 47
        Me.Label9.Tag = "                   "
        Me.Label9.Text = "Revit Object Name"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(236, 155)
        Me.Label2.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(192, 20)
        Me.Label2.TabIndex = 28
        Me.Label2.Tag = "                   "
        Me.Label2.Text = "Family OmniClass Paramter"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmCOBie2ParamterValues
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(518, 337)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.ExtIdentifierComplete)
        Me.Controls.Add(Me.revitExtObjectComplete)
        Me.Controls.Add(Me.cobieDescriptionComplete)
        Me.Controls.Add(Me.cobieTypeCategoryComplete)
        Me.Controls.Add(Me.revitExtSystemComplete)
        Me.Controls.Add(Me.cobieCreatedOnComplete)
        Me.Controls.Add(Me.createdByComplete)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.chkOverwriteRevitExtObject)
        Me.Controls.Add(Me.chkUpdateExtIdentifier)
        Me.Controls.Add(Me.chkUpdateRevitExtObject)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.btnRevitSystem)
        Me.Controls.Add(Me.btnNow)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmbCreatedBy)
        Me.Controls.Add(Me.chkOverwriteDescription)
        Me.Controls.Add(Me.chkOverwriteTypeCategory)
        Me.Controls.Add(Me.chkUpdateDescription)
        Me.Controls.Add(Me.chkUpdateTypeCategory)
        Me.Controls.Add(Me.chkOverwriteExtSystem)
        Me.Controls.Add(Me.chkOverwriteCreatedOn)
        Me.Controls.Add(Me.chkUpdateExtSystem)
        Me.Controls.Add(Me.chkOverwriteCreatedBy)
        Me.Controls.Add(Me.chkUpdateCreatedOn)
        Me.Controls.Add(Me.chkUpdateCreatedBy)
        Me.Controls.Add(Me.txtExtSystem)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtCreatedOn)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.radGUID)
        Me.Controls.Add(Me.radRevitID)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmCOBie2ParamterValues"
        Me.Text = "Update COBie Parameter Values"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents ExtIdentifierComplete As System.Windows.Forms.Label
    Friend WithEvents revitExtObjectComplete As System.Windows.Forms.Label
    Friend WithEvents cobieDescriptionComplete As System.Windows.Forms.Label
    Friend WithEvents cobieTypeCategoryComplete As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnNow As System.Windows.Forms.Button
    Friend WithEvents revitExtSystemComplete As System.Windows.Forms.Label
    Friend WithEvents cobieCreatedOnComplete As System.Windows.Forms.Label
    Friend WithEvents createdByComplete As System.Windows.Forms.Label
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkOverwriteRevitExtObject As System.Windows.Forms.CheckBox
    Friend WithEvents chkUpdateExtIdentifier As System.Windows.Forms.CheckBox
    Friend WithEvents chkUpdateRevitExtObject As System.Windows.Forms.CheckBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnRevitSystem As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbCreatedBy As System.Windows.Forms.ComboBox
    Friend WithEvents chkOverwriteDescription As System.Windows.Forms.CheckBox
    Friend WithEvents chkOverwriteTypeCategory As System.Windows.Forms.CheckBox
    Friend WithEvents chkUpdateDescription As System.Windows.Forms.CheckBox
    Friend WithEvents chkUpdateTypeCategory As System.Windows.Forms.CheckBox
    Friend WithEvents chkOverwriteExtSystem As System.Windows.Forms.CheckBox
    Friend WithEvents chkOverwriteCreatedOn As System.Windows.Forms.CheckBox
    Friend WithEvents chkUpdateExtSystem As System.Windows.Forms.CheckBox
    Friend WithEvents chkOverwriteCreatedBy As System.Windows.Forms.CheckBox
    Friend WithEvents chkUpdateCreatedOn As System.Windows.Forms.CheckBox
    Friend WithEvents chkUpdateCreatedBy As System.Windows.Forms.CheckBox
    Friend WithEvents txtExtSystem As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtCreatedOn As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents radGUID As System.Windows.Forms.RadioButton
    Friend WithEvents radRevitID As System.Windows.Forms.RadioButton
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
