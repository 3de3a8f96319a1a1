<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BFPCSetupView
    Inherits TALMEBEX.Infrastructure.Layout.BaseClass_Navigator_Form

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
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.extBase = New TALMEBEX.Infrastructure.Control.WICExtender
        Me.lblUserName = New System.Windows.Forms.Label
        Me.lblLanguage = New System.Windows.Forms.Label
        Me.lblEducationLevel = New System.Windows.Forms.Label
        Me.lblBFEducation = New System.Windows.Forms.Label
        Me.lblPrimaryPhoneNumber = New System.Windows.Forms.Label
        Me.lblAlternatePhoneNumber = New System.Windows.Forms.Label
        Me.lblAlternatePhoneType = New System.Windows.Forms.Label
        Me.lblPhoneType = New System.Windows.Forms.Label
        Me.txtCity = New System.Windows.Forms.TextBox
        Me.bsBFPCList = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblZipCode = New System.Windows.Forms.Label
        Me.lblCity = New System.Windows.Forms.Label
        Me.lblNotes = New System.Windows.Forms.Label
        Me.lblCurrentAssignment = New System.Windows.Forms.Label
        Me.lblCurrentAssignmentNumber = New System.Windows.Forms.Label
        Me.txtNotes = New System.Windows.Forms.TextBox
        Me.lblBFPCHistory = New System.Windows.Forms.Label
        Me.txtZipCode = New System.Windows.Forms.TextBox
        Me.btnMakeBFPC = New System.Windows.Forms.Button
        Me.btnDeactivateBFPC = New System.Windows.Forms.Button
        Me.cboUserName = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.cboLanguage = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.cboEducationLevel = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.cboBFEducation = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.cboAlternatePhoneType = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.cboPhoneType = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.txtPhoneNumber = New System.Windows.Forms.MaskedTextBox
        Me.txtAlternatePhoneNumber = New System.Windows.Forms.MaskedTextBox
        Me.grdBFPCHistory = New TALMEBEX.Infrastructure.Control.WICDataGridView
        Me.colEffectiveDate = New TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
        Me.colDeactivationDate = New TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
        Me.ModifyDtDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ModifyStfpIDDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.InsertDtDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.InsertStfpIDDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DeactivationDtDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.EffectiveDtDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.BFPeerCounselorIDDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.IDDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.IsNewDataGridViewCheckBoxColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.IsChangedDataGridViewCheckBoxColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.OriginalValuesDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ModifiedUserNameDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ModifiedDateDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.bsCBFPeerCounselorDetailList = New System.Windows.Forms.BindingSource(Me.components)
        Me.hpHelp = New System.Windows.Forms.HelpProvider
        CType(Me.bsBFPCList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdBFPCHistory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsCBFPeerCounselorDetailList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'baseNavigatorUserControl
        '
        Me.baseNavigatorUserControl.BindingSource = Me.bsBFPCList
        Me.baseNavigatorUserControl.NavigatorAddIsEnabled = False
        Me.baseNavigatorUserControl.NavigatorAddIsUsed = True
        Me.baseNavigatorUserControl.NavigatorDeleteIsEnabled = False
        Me.baseNavigatorUserControl.NavigatorDeleteIsUsed = True
        Me.baseNavigatorUserControl.NavigatorEditIsEnabled = False
        Me.baseNavigatorUserControl.NavigatorEditIsUsed = True
        Me.baseNavigatorUserControl.NavigatorLabelText = "Record Date"
        Me.baseNavigatorUserControl.TabIndex = 0
        '
        'lblmodifiedDate
        '
        Me.extBase.SetRequired(Me.lblmodifiedDate, False)
        '
        'lblModifiedUser
        '
        Me.extBase.SetRequired(Me.lblModifiedUser, False)
        '
        'txtFocus
        '
        Me.extBase.SetCanBeNegative(Me.txtFocus, False)
        Me.extBase.SetIntegerLength(Me.txtFocus, CType(0, Byte))
        Me.extBase.SetValueType(Me.txtFocus, TALMEBEX.Infrastructure.Control.AcceptedType.None)
        '
        'lblUserName
        '
        Me.lblUserName.ForeColor = System.Drawing.Color.Red
        Me.lblUserName.Location = New System.Drawing.Point(163, 55)
        Me.lblUserName.Name = "lblUserName"
        Me.extBase.SetRequired(Me.lblUserName, True)
        Me.lblUserName.Size = New System.Drawing.Size(79, 13)
        Me.lblUserName.TabIndex = 3
        Me.lblUserName.Text = "*User's Name"
        Me.lblUserName.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblLanguage
        '
        Me.lblLanguage.AutoSize = True
        Me.lblLanguage.Location = New System.Drawing.Point(188, 99)
        Me.lblLanguage.Name = "lblLanguage"
        Me.extBase.SetRequired(Me.lblLanguage, False)
        Me.lblLanguage.Size = New System.Drawing.Size(54, 13)
        Me.lblLanguage.TabIndex = 5
        Me.lblLanguage.Text = "Language"
        '
        'lblEducationLevel
        '
        Me.lblEducationLevel.AutoSize = True
        Me.lblEducationLevel.Location = New System.Drawing.Point(160, 126)
        Me.lblEducationLevel.Name = "lblEducationLevel"
        Me.extBase.SetRequired(Me.lblEducationLevel, False)
        Me.lblEducationLevel.Size = New System.Drawing.Size(82, 13)
        Me.lblEducationLevel.TabIndex = 7
        Me.lblEducationLevel.Text = "Education Level"
        '
        'lblBFEducation
        '
        Me.lblBFEducation.AutoSize = True
        Me.lblBFEducation.Location = New System.Drawing.Point(173, 153)
        Me.lblBFEducation.Name = "lblBFEducation"
        Me.extBase.SetRequired(Me.lblBFEducation, False)
        Me.lblBFEducation.Size = New System.Drawing.Size(69, 13)
        Me.lblBFEducation.TabIndex = 9
        Me.lblBFEducation.Text = "BF Education"
        '
        'lblPrimaryPhoneNumber
        '
        Me.lblPrimaryPhoneNumber.AutoSize = True
        Me.lblPrimaryPhoneNumber.Location = New System.Drawing.Point(126, 180)
        Me.lblPrimaryPhoneNumber.Name = "lblPrimaryPhoneNumber"
        Me.extBase.SetRequired(Me.lblPrimaryPhoneNumber, False)
        Me.lblPrimaryPhoneNumber.Size = New System.Drawing.Size(116, 13)
        Me.lblPrimaryPhoneNumber.TabIndex = 11
        Me.lblPrimaryPhoneNumber.Text = "Primary Phone Number"
        '
        'lblAlternatePhoneNumber
        '
        Me.lblAlternatePhoneNumber.AutoSize = True
        Me.lblAlternatePhoneNumber.Location = New System.Drawing.Point(117, 207)
        Me.lblAlternatePhoneNumber.Name = "lblAlternatePhoneNumber"
        Me.extBase.SetRequired(Me.lblAlternatePhoneNumber, False)
        Me.lblAlternatePhoneNumber.Size = New System.Drawing.Size(125, 13)
        Me.lblAlternatePhoneNumber.TabIndex = 15
        Me.lblAlternatePhoneNumber.Text = "Alternate Phone Number"
        '
        'lblAlternatePhoneType
        '
        Me.lblAlternatePhoneType.Location = New System.Drawing.Point(433, 207)
        Me.lblAlternatePhoneType.Name = "lblAlternatePhoneType"
        Me.extBase.SetRequired(Me.lblAlternatePhoneType, False)
        Me.lblAlternatePhoneType.Size = New System.Drawing.Size(41, 13)
        Me.lblAlternatePhoneType.TabIndex = 17
        Me.lblAlternatePhoneType.Text = "Type"
        Me.lblAlternatePhoneType.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPhoneType
        '
        Me.lblPhoneType.Location = New System.Drawing.Point(433, 180)
        Me.lblPhoneType.Name = "lblPhoneType"
        Me.extBase.SetRequired(Me.lblPhoneType, False)
        Me.lblPhoneType.Size = New System.Drawing.Size(41, 13)
        Me.lblPhoneType.TabIndex = 13
        Me.lblPhoneType.Text = "Type"
        Me.lblPhoneType.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtCity
        '
        Me.extBase.SetCanBeNegative(Me.txtCity, False)
        Me.txtCity.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsBFPCList, "City", True))
        Me.extBase.SetIntegerLength(Me.txtCity, CType(0, Byte))
        Me.txtCity.Location = New System.Drawing.Point(243, 231)
        Me.txtCity.MaxLength = 30
        Me.txtCity.Name = "txtCity"
        Me.txtCity.Size = New System.Drawing.Size(210, 20)
        Me.txtCity.TabIndex = 22
        Me.extBase.SetValueType(Me.txtCity, TALMEBEX.Infrastructure.Control.AcceptedType.None)
        '
        'bsBFPCList
        '
        Me.bsBFPCList.AllowNew = False
        Me.bsBFPCList.DataMember = "cBFPeerCounselorList"
        Me.bsBFPCList.DataSource = GetType(TALMEBEX.BFPCSetup.Interface.BusinessEntities.cBFPCSetupDatasetEntity)
        '
        'lblZipCode
        '
        Me.lblZipCode.ForeColor = System.Drawing.Color.Red
        Me.lblZipCode.Location = New System.Drawing.Point(176, 261)
        Me.lblZipCode.Name = "lblZipCode"
        Me.extBase.SetRequired(Me.lblZipCode, True)
        Me.lblZipCode.Size = New System.Drawing.Size(66, 13)
        Me.lblZipCode.TabIndex = 19
        Me.lblZipCode.Text = "*ZIP Code"
        Me.lblZipCode.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCity
        '
        Me.lblCity.AutoSize = True
        Me.lblCity.Location = New System.Drawing.Point(216, 234)
        Me.lblCity.Name = "lblCity"
        Me.extBase.SetRequired(Me.lblCity, False)
        Me.lblCity.Size = New System.Drawing.Size(26, 13)
        Me.lblCity.TabIndex = 21
        Me.lblCity.Text = "City"
        '
        'lblNotes
        '
        Me.lblNotes.AutoSize = True
        Me.lblNotes.Location = New System.Drawing.Point(207, 288)
        Me.lblNotes.Name = "lblNotes"
        Me.extBase.SetRequired(Me.lblNotes, False)
        Me.lblNotes.Size = New System.Drawing.Size(35, 13)
        Me.lblNotes.TabIndex = 23
        Me.lblNotes.Text = "Notes"
        '
        'lblCurrentAssignment
        '
        Me.lblCurrentAssignment.AutoSize = True
        Me.lblCurrentAssignment.Location = New System.Drawing.Point(138, 349)
        Me.lblCurrentAssignment.Name = "lblCurrentAssignment"
        Me.extBase.SetRequired(Me.lblCurrentAssignment, False)
        Me.lblCurrentAssignment.Size = New System.Drawing.Size(106, 13)
        Me.lblCurrentAssignment.TabIndex = 25
        Me.lblCurrentAssignment.Text = "Current Assignment:"
        '
        'lblCurrentAssignmentNumber
        '
        Me.lblCurrentAssignmentNumber.AutoSize = True
        Me.lblCurrentAssignmentNumber.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsBFPCList, "ParticipantCountGreaterThanZero", True))
        Me.lblCurrentAssignmentNumber.Location = New System.Drawing.Point(243, 349)
        Me.lblCurrentAssignmentNumber.Name = "lblCurrentAssignmentNumber"
        Me.extBase.SetRequired(Me.lblCurrentAssignmentNumber, False)
        Me.lblCurrentAssignmentNumber.Size = New System.Drawing.Size(0, 13)
        Me.lblCurrentAssignmentNumber.TabIndex = 26
        '
        'txtNotes
        '
        Me.extBase.SetCanBeNegative(Me.txtNotes, False)
        Me.txtNotes.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsBFPCList, "Notes", True))
        Me.extBase.SetIntegerLength(Me.txtNotes, CType(0, Byte))
        Me.txtNotes.Location = New System.Drawing.Point(243, 285)
        Me.txtNotes.MaxLength = 200
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtNotes.Size = New System.Drawing.Size(429, 63)
        Me.txtNotes.TabIndex = 24
        Me.extBase.SetValueType(Me.txtNotes, TALMEBEX.Infrastructure.Control.AcceptedType.None)
        '
        'lblBFPCHistory
        '
        Me.lblBFPCHistory.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.lblBFPCHistory.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBFPCHistory.Location = New System.Drawing.Point(241, 362)
        Me.lblBFPCHistory.Name = "lblBFPCHistory"
        Me.extBase.SetRequired(Me.lblBFPCHistory, False)
        Me.lblBFPCHistory.Size = New System.Drawing.Size(529, 16)
        Me.lblBFPCHistory.TabIndex = 27
        Me.lblBFPCHistory.Text = "BF PC History"
        Me.lblBFPCHistory.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtZipCode
        '
        Me.extBase.SetCanBeNegative(Me.txtZipCode, False)
        Me.txtZipCode.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsBFPCList, "ZipCode", True))
        Me.extBase.SetIntegerLength(Me.txtZipCode, CType(0, Byte))
        Me.txtZipCode.Location = New System.Drawing.Point(243, 258)
        Me.txtZipCode.MaxLength = 5
        Me.txtZipCode.Name = "txtZipCode"
        Me.txtZipCode.Size = New System.Drawing.Size(45, 20)
        Me.txtZipCode.TabIndex = 20
        Me.extBase.SetValueType(Me.txtZipCode, TALMEBEX.Infrastructure.Control.AcceptedType.Integer)
        '
        'btnMakeBFPC
        '
        Me.btnMakeBFPC.Location = New System.Drawing.Point(12, 52)
        Me.btnMakeBFPC.Name = "btnMakeBFPC"
        Me.btnMakeBFPC.Size = New System.Drawing.Size(75, 23)
        Me.btnMakeBFPC.TabIndex = 1
        Me.btnMakeBFPC.Text = "&Make BF PC"
        Me.btnMakeBFPC.UseVisualStyleBackColor = True
        '
        'btnDeactivateBFPC
        '
        Me.btnDeactivateBFPC.Location = New System.Drawing.Point(12, 81)
        Me.btnDeactivateBFPC.Name = "btnDeactivateBFPC"
        Me.btnDeactivateBFPC.Size = New System.Drawing.Size(75, 36)
        Me.btnDeactivateBFPC.TabIndex = 2
        Me.btnDeactivateBFPC.Text = "Deact&ivate  BF PC"
        Me.btnDeactivateBFPC.UseVisualStyleBackColor = True
        '
        'cboUserName
        '
        Me.cboUserName.AllowNull = False
        Me.cboUserName.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("SelectedValue", Me.bsBFPCList, "Stfp_ID", True))
        Me.cboUserName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUserName.FormattingEnabled = True
        Me.cboUserName.Location = New System.Drawing.Point(243, 52)
        Me.cboUserName.MyActiveList = Nothing
        Me.cboUserName.MyList = Nothing
        Me.cboUserName.Name = "cboUserName"
        Me.cboUserName.ReadOnly = False
        Me.cboUserName.Size = New System.Drawing.Size(280, 21)
        Me.cboUserName.TabIndex = 4
        Me.cboUserName.Type = TALMEBEX.Infrastructure.Control.AcceptedType.None
        '
        'cboLanguage
        '
        Me.cboLanguage.AllowNull = False
        Me.cboLanguage.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("SelectedValue", Me.bsBFPCList, "LanguageCd", True))
        Me.cboLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLanguage.FormattingEnabled = True
        Me.cboLanguage.Location = New System.Drawing.Point(243, 96)
        Me.cboLanguage.MyActiveList = Nothing
        Me.cboLanguage.MyList = Nothing
        Me.cboLanguage.Name = "cboLanguage"
        Me.cboLanguage.ReadOnly = False
        Me.cboLanguage.Size = New System.Drawing.Size(280, 21)
        Me.cboLanguage.TabIndex = 6
        Me.cboLanguage.Type = TALMEBEX.Infrastructure.Control.AcceptedType.None
        '
        'cboEducationLevel
        '
        Me.cboEducationLevel.AllowNull = False
        Me.cboEducationLevel.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("SelectedValue", Me.bsBFPCList, "EducationLevelCd", True))
        Me.cboEducationLevel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEducationLevel.FormattingEnabled = True
        Me.cboEducationLevel.Location = New System.Drawing.Point(243, 123)
        Me.cboEducationLevel.MyActiveList = Nothing
        Me.cboEducationLevel.MyList = Nothing
        Me.cboEducationLevel.Name = "cboEducationLevel"
        Me.cboEducationLevel.ReadOnly = False
        Me.cboEducationLevel.Size = New System.Drawing.Size(280, 21)
        Me.cboEducationLevel.TabIndex = 8
        Me.cboEducationLevel.Type = TALMEBEX.Infrastructure.Control.AcceptedType.None
        '
        'cboBFEducation
        '
        Me.cboBFEducation.AllowNull = False
        Me.cboBFEducation.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("SelectedValue", Me.bsBFPCList, "BreastFeedingEdCd", True))
        Me.cboBFEducation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBFEducation.FormattingEnabled = True
        Me.cboBFEducation.Location = New System.Drawing.Point(243, 150)
        Me.cboBFEducation.MyActiveList = Nothing
        Me.cboBFEducation.MyList = Nothing
        Me.cboBFEducation.Name = "cboBFEducation"
        Me.cboBFEducation.ReadOnly = False
        Me.cboBFEducation.Size = New System.Drawing.Size(280, 21)
        Me.cboBFEducation.TabIndex = 10
        Me.cboBFEducation.Type = TALMEBEX.Infrastructure.Control.AcceptedType.None
        '
        'cboAlternatePhoneType
        '
        Me.cboAlternatePhoneType.AllowNull = False
        Me.cboAlternatePhoneType.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("SelectedValue", Me.bsBFPCList, "AlternatePhoneTypeCd", True))
        Me.cboAlternatePhoneType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAlternatePhoneType.FormattingEnabled = True
        Me.cboAlternatePhoneType.Location = New System.Drawing.Point(475, 204)
        Me.cboAlternatePhoneType.MyActiveList = Nothing
        Me.cboAlternatePhoneType.MyList = Nothing
        Me.cboAlternatePhoneType.Name = "cboAlternatePhoneType"
        Me.cboAlternatePhoneType.ReadOnly = False
        Me.cboAlternatePhoneType.Size = New System.Drawing.Size(113, 21)
        Me.cboAlternatePhoneType.TabIndex = 18
        Me.cboAlternatePhoneType.Type = TALMEBEX.Infrastructure.Control.AcceptedType.None
        '
        'cboPhoneType
        '
        Me.cboPhoneType.AllowNull = False
        Me.cboPhoneType.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("SelectedValue", Me.bsBFPCList, "PrimaryPhoneTypeCd", True))
        Me.cboPhoneType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPhoneType.FormattingEnabled = True
        Me.cboPhoneType.Location = New System.Drawing.Point(475, 177)
        Me.cboPhoneType.MyActiveList = Nothing
        Me.cboPhoneType.MyList = Nothing
        Me.cboPhoneType.Name = "cboPhoneType"
        Me.cboPhoneType.ReadOnly = False
        Me.cboPhoneType.Size = New System.Drawing.Size(113, 21)
        Me.cboPhoneType.TabIndex = 14
        Me.cboPhoneType.Type = TALMEBEX.Infrastructure.Control.AcceptedType.None
        '
        'txtPhoneNumber
        '
        Me.txtPhoneNumber.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsBFPCList, "PrimaryPhoneFull", True))
        Me.txtPhoneNumber.Location = New System.Drawing.Point(243, 177)
        Me.txtPhoneNumber.Mask = "(999) 000-0000"
        Me.txtPhoneNumber.Name = "txtPhoneNumber"
        Me.txtPhoneNumber.Size = New System.Drawing.Size(100, 20)
        Me.txtPhoneNumber.TabIndex = 12
        '
        'txtAlternatePhoneNumber
        '
        Me.txtAlternatePhoneNumber.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsBFPCList, "AlternatePhoneFull", True))
        Me.txtAlternatePhoneNumber.Location = New System.Drawing.Point(243, 204)
        Me.txtAlternatePhoneNumber.Mask = "(999) 000-0000"
        Me.txtAlternatePhoneNumber.Name = "txtAlternatePhoneNumber"
        Me.txtAlternatePhoneNumber.Size = New System.Drawing.Size(100, 20)
        Me.txtAlternatePhoneNumber.TabIndex = 16
        '
        'grdBFPCHistory
        '
        Me.grdBFPCHistory.AddRowButton = Nothing
        Me.grdBFPCHistory.AllowUserToAddRows = False
        Me.grdBFPCHistory.AllowUserToDeleteRows = False
        Me.grdBFPCHistory.AllowUserToResizeColumns = False
        Me.grdBFPCHistory.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.grdBFPCHistory.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.grdBFPCHistory.AutoGenerateColumns = False
        Me.grdBFPCHistory.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.grdBFPCHistory.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        Me.grdBFPCHistory.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdBFPCHistory.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.ActiveCaption
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdBFPCHistory.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.grdBFPCHistory.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdBFPCHistory.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colEffectiveDate, Me.colDeactivationDate, Me.ModifyDtDataGridViewTextBoxColumn, Me.ModifyStfpIDDataGridViewTextBoxColumn, Me.InsertDtDataGridViewTextBoxColumn, Me.InsertStfpIDDataGridViewTextBoxColumn, Me.DeactivationDtDataGridViewTextBoxColumn, Me.EffectiveDtDataGridViewTextBoxColumn, Me.BFPeerCounselorIDDataGridViewTextBoxColumn, Me.IDDataGridViewTextBoxColumn, Me.IsNewDataGridViewCheckBoxColumn, Me.IsChangedDataGridViewCheckBoxColumn, Me.OriginalValuesDataGridViewTextBoxColumn, Me.ModifiedUserNameDataGridViewTextBoxColumn, Me.ModifiedDateDataGridViewTextBoxColumn})
        Me.grdBFPCHistory.DataSource = Me.bsCBFPeerCounselorDetailList
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdBFPCHistory.DefaultCellStyle = DataGridViewCellStyle3
        Me.grdBFPCHistory.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.grdBFPCHistory.EnableHeadersVisualStyles = False
        Me.grdBFPCHistory.GridColor = System.Drawing.SystemColors.Control
        Me.grdBFPCHistory.Location = New System.Drawing.Point(241, 378)
        Me.grdBFPCHistory.MultiSelect = False
        Me.grdBFPCHistory.Name = "grdBFPCHistory"
        Me.grdBFPCHistory.ReadOnly = True
        Me.grdBFPCHistory.RemoveRowButton = Nothing
        Me.grdBFPCHistory.RowEditing = -1
        Me.grdBFPCHistory.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdBFPCHistory.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.grdBFPCHistory.RowHeadersVisible = False
        Me.grdBFPCHistory.RowHeadersWidth = 21
        Me.grdBFPCHistory.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdBFPCHistory.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.grdBFPCHistory.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdBFPCHistory.RowValid = True
        Me.grdBFPCHistory.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdBFPCHistory.Size = New System.Drawing.Size(529, 70)
        Me.grdBFPCHistory.TabIndex = 28
        '
        'colEffectiveDate
        '
        Me.colEffectiveDate.CustomFormat = "MM/dd/yyyy"
        Me.colEffectiveDate.DataPropertyName = "EffectiveDt"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colEffectiveDate.DefaultCellStyle = DataGridViewCellStyle6
        Me.colEffectiveDate.HeaderText = "Effective Date"
        Me.colEffectiveDate.Name = "colEffectiveDate"
        Me.colEffectiveDate.ReadOnly = True
        Me.colEffectiveDate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colEffectiveDate.UseUTC = False
        Me.colEffectiveDate.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.ValueMember
        '
        'colDeactivationDate
        '
        Me.colDeactivationDate.CustomFormat = "MM/dd/yyyy"
        Me.colDeactivationDate.DataPropertyName = "DeactivationDt"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colDeactivationDate.DefaultCellStyle = DataGridViewCellStyle7
        Me.colDeactivationDate.HeaderText = "Deactivation Date"
        Me.colDeactivationDate.Name = "colDeactivationDate"
        Me.colDeactivationDate.ReadOnly = True
        Me.colDeactivationDate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colDeactivationDate.UseUTC = False
        Me.colDeactivationDate.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.ValueMember
        '
        'ModifyDtDataGridViewTextBoxColumn
        '
        Me.ModifyDtDataGridViewTextBoxColumn.DataPropertyName = "ModifyDt"
        Me.ModifyDtDataGridViewTextBoxColumn.HeaderText = "ModifyDt"
        Me.ModifyDtDataGridViewTextBoxColumn.Name = "ModifyDtDataGridViewTextBoxColumn"
        Me.ModifyDtDataGridViewTextBoxColumn.ReadOnly = True
        Me.ModifyDtDataGridViewTextBoxColumn.Visible = False
        '
        'ModifyStfpIDDataGridViewTextBoxColumn
        '
        Me.ModifyStfpIDDataGridViewTextBoxColumn.DataPropertyName = "ModifyStfpID"
        Me.ModifyStfpIDDataGridViewTextBoxColumn.HeaderText = "ModifyStfpID"
        Me.ModifyStfpIDDataGridViewTextBoxColumn.Name = "ModifyStfpIDDataGridViewTextBoxColumn"
        Me.ModifyStfpIDDataGridViewTextBoxColumn.ReadOnly = True
        Me.ModifyStfpIDDataGridViewTextBoxColumn.Visible = False
        '
        'InsertDtDataGridViewTextBoxColumn
        '
        Me.InsertDtDataGridViewTextBoxColumn.DataPropertyName = "InsertDt"
        Me.InsertDtDataGridViewTextBoxColumn.HeaderText = "InsertDt"
        Me.InsertDtDataGridViewTextBoxColumn.Name = "InsertDtDataGridViewTextBoxColumn"
        Me.InsertDtDataGridViewTextBoxColumn.ReadOnly = True
        Me.InsertDtDataGridViewTextBoxColumn.Visible = False
        '
        'InsertStfpIDDataGridViewTextBoxColumn
        '
        Me.InsertStfpIDDataGridViewTextBoxColumn.DataPropertyName = "InsertStfpID"
        Me.InsertStfpIDDataGridViewTextBoxColumn.HeaderText = "InsertStfpID"
        Me.InsertStfpIDDataGridViewTextBoxColumn.Name = "InsertStfpIDDataGridViewTextBoxColumn"
        Me.InsertStfpIDDataGridViewTextBoxColumn.ReadOnly = True
        Me.InsertStfpIDDataGridViewTextBoxColumn.Visible = False
        '
        'DeactivationDtDataGridViewTextBoxColumn
        '
        Me.DeactivationDtDataGridViewTextBoxColumn.DataPropertyName = "DeactivationDt"
        Me.DeactivationDtDataGridViewTextBoxColumn.HeaderText = "DeactivationDt"
        Me.DeactivationDtDataGridViewTextBoxColumn.Name = "DeactivationDtDataGridViewTextBoxColumn"
        Me.DeactivationDtDataGridViewTextBoxColumn.ReadOnly = True
        Me.DeactivationDtDataGridViewTextBoxColumn.Visible = False
        '
        'EffectiveDtDataGridViewTextBoxColumn
        '
        Me.EffectiveDtDataGridViewTextBoxColumn.DataPropertyName = "EffectiveDt"
        Me.EffectiveDtDataGridViewTextBoxColumn.HeaderText = "EffectiveDt"
        Me.EffectiveDtDataGridViewTextBoxColumn.Name = "EffectiveDtDataGridViewTextBoxColumn"
        Me.EffectiveDtDataGridViewTextBoxColumn.ReadOnly = True
        Me.EffectiveDtDataGridViewTextBoxColumn.Visible = False
        '
        'BFPeerCounselorIDDataGridViewTextBoxColumn
        '
        Me.BFPeerCounselorIDDataGridViewTextBoxColumn.DataPropertyName = "BFPeerCounselor_ID"
        Me.BFPeerCounselorIDDataGridViewTextBoxColumn.HeaderText = "BFPeerCounselor_ID"
        Me.BFPeerCounselorIDDataGridViewTextBoxColumn.Name = "BFPeerCounselorIDDataGridViewTextBoxColumn"
        Me.BFPeerCounselorIDDataGridViewTextBoxColumn.ReadOnly = True
        Me.BFPeerCounselorIDDataGridViewTextBoxColumn.Visible = False
        '
        'IDDataGridViewTextBoxColumn
        '
        Me.IDDataGridViewTextBoxColumn.DataPropertyName = "ID"
        Me.IDDataGridViewTextBoxColumn.HeaderText = "ID"
        Me.IDDataGridViewTextBoxColumn.Name = "IDDataGridViewTextBoxColumn"
        Me.IDDataGridViewTextBoxColumn.ReadOnly = True
        Me.IDDataGridViewTextBoxColumn.Visible = False
        '
        'IsNewDataGridViewCheckBoxColumn
        '
        Me.IsNewDataGridViewCheckBoxColumn.DataPropertyName = "isNew"
        Me.IsNewDataGridViewCheckBoxColumn.HeaderText = "isNew"
        Me.IsNewDataGridViewCheckBoxColumn.Name = "IsNewDataGridViewCheckBoxColumn"
        Me.IsNewDataGridViewCheckBoxColumn.ReadOnly = True
        Me.IsNewDataGridViewCheckBoxColumn.Visible = False
        '
        'IsChangedDataGridViewCheckBoxColumn
        '
        Me.IsChangedDataGridViewCheckBoxColumn.DataPropertyName = "isChanged"
        Me.IsChangedDataGridViewCheckBoxColumn.HeaderText = "isChanged"
        Me.IsChangedDataGridViewCheckBoxColumn.Name = "IsChangedDataGridViewCheckBoxColumn"
        Me.IsChangedDataGridViewCheckBoxColumn.ReadOnly = True
        Me.IsChangedDataGridViewCheckBoxColumn.Visible = False
        '
        'OriginalValuesDataGridViewTextBoxColumn
        '
        Me.OriginalValuesDataGridViewTextBoxColumn.DataPropertyName = "OriginalValues"
        Me.OriginalValuesDataGridViewTextBoxColumn.HeaderText = "OriginalValues"
        Me.OriginalValuesDataGridViewTextBoxColumn.Name = "OriginalValuesDataGridViewTextBoxColumn"
        Me.OriginalValuesDataGridViewTextBoxColumn.ReadOnly = True
        Me.OriginalValuesDataGridViewTextBoxColumn.Visible = False
        '
        'ModifiedUserNameDataGridViewTextBoxColumn
        '
        Me.ModifiedUserNameDataGridViewTextBoxColumn.DataPropertyName = "ModifiedUserName"
        Me.ModifiedUserNameDataGridViewTextBoxColumn.HeaderText = "ModifiedUserName"
        Me.ModifiedUserNameDataGridViewTextBoxColumn.Name = "ModifiedUserNameDataGridViewTextBoxColumn"
        Me.ModifiedUserNameDataGridViewTextBoxColumn.ReadOnly = True
        Me.ModifiedUserNameDataGridViewTextBoxColumn.Visible = False
        '
        'ModifiedDateDataGridViewTextBoxColumn
        '
        Me.ModifiedDateDataGridViewTextBoxColumn.DataPropertyName = "ModifiedDate"
        Me.ModifiedDateDataGridViewTextBoxColumn.HeaderText = "ModifiedDate"
        Me.ModifiedDateDataGridViewTextBoxColumn.Name = "ModifiedDateDataGridViewTextBoxColumn"
        Me.ModifiedDateDataGridViewTextBoxColumn.ReadOnly = True
        Me.ModifiedDateDataGridViewTextBoxColumn.Visible = False
        '
        'bsCBFPeerCounselorDetailList
        '
        Me.bsCBFPeerCounselorDetailList.AllowNew = True
        Me.bsCBFPeerCounselorDetailList.DataMember = "cBFPeerCounselorDetailList"
        Me.bsCBFPeerCounselorDetailList.DataSource = Me.bsBFPCList
        '
        'hpHelp
        '
        Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm"
        '
        'BFPCSetupView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 500)
        Me.Controls.Add(Me.txtZipCode)
        Me.Controls.Add(Me.btnMakeBFPC)
        Me.Controls.Add(Me.txtAlternatePhoneNumber)
        Me.Controls.Add(Me.lblBFPCHistory)
        Me.Controls.Add(Me.txtPhoneNumber)
        Me.Controls.Add(Me.txtNotes)
        Me.Controls.Add(Me.lblCurrentAssignmentNumber)
        Me.Controls.Add(Me.lblCurrentAssignment)
        Me.Controls.Add(Me.btnDeactivateBFPC)
        Me.Controls.Add(Me.lblNotes)
        Me.Controls.Add(Me.txtCity)
        Me.Controls.Add(Me.lblZipCode)
        Me.Controls.Add(Me.lblCity)
        Me.Controls.Add(Me.cboAlternatePhoneType)
        Me.Controls.Add(Me.cboPhoneType)
        Me.Controls.Add(Me.lblAlternatePhoneType)
        Me.Controls.Add(Me.lblPhoneType)
        Me.Controls.Add(Me.lblAlternatePhoneNumber)
        Me.Controls.Add(Me.cboLanguage)
        Me.Controls.Add(Me.grdBFPCHistory)
        Me.Controls.Add(Me.cboBFEducation)
        Me.Controls.Add(Me.cboEducationLevel)
        Me.Controls.Add(Me.lblPrimaryPhoneNumber)
        Me.Controls.Add(Me.lblUserName)
        Me.Controls.Add(Me.cboUserName)
        Me.Controls.Add(Me.lblLanguage)
        Me.Controls.Add(Me.lblEducationLevel)
        Me.Controls.Add(Me.lblBFEducation)
        Me.HeaderText = "BF PC Setup"
        Me.hpHelp.SetHelpKeyword(Me, "/System_Administration_Panels/Clinic_Services_Panels/BF_PC_Setup_Panel.htm")
        Me.hpHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "BFPCSetupView"
        Me.hpHelp.SetShowHelp(Me, True)
        Me.Controls.SetChildIndex(Me.lblBFEducation, 0)
        Me.Controls.SetChildIndex(Me.lblEducationLevel, 0)
        Me.Controls.SetChildIndex(Me.lblLanguage, 0)
        Me.Controls.SetChildIndex(Me.cboUserName, 0)
        Me.Controls.SetChildIndex(Me.lblUserName, 0)
        Me.Controls.SetChildIndex(Me.lblPrimaryPhoneNumber, 0)
        Me.Controls.SetChildIndex(Me.cboEducationLevel, 0)
        Me.Controls.SetChildIndex(Me.cboBFEducation, 0)
        Me.Controls.SetChildIndex(Me.grdBFPCHistory, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
        Me.Controls.SetChildIndex(Me.cboLanguage, 0)
        Me.Controls.SetChildIndex(Me.lblmodifiedDate, 0)
        Me.Controls.SetChildIndex(Me.lblAlternatePhoneNumber, 0)
        Me.Controls.SetChildIndex(Me.lblPhoneType, 0)
        Me.Controls.SetChildIndex(Me.lblAlternatePhoneType, 0)
        Me.Controls.SetChildIndex(Me.cboPhoneType, 0)
        Me.Controls.SetChildIndex(Me.cboAlternatePhoneType, 0)
        Me.Controls.SetChildIndex(Me.lblCity, 0)
        Me.Controls.SetChildIndex(Me.lblZipCode, 0)
        Me.Controls.SetChildIndex(Me.txtCity, 0)
        Me.Controls.SetChildIndex(Me.lblNotes, 0)
        Me.Controls.SetChildIndex(Me.btnDeactivateBFPC, 0)
        Me.Controls.SetChildIndex(Me.lblCurrentAssignment, 0)
        Me.Controls.SetChildIndex(Me.lblCurrentAssignmentNumber, 0)
        Me.Controls.SetChildIndex(Me.txtNotes, 0)
        Me.Controls.SetChildIndex(Me.txtPhoneNumber, 0)
        Me.Controls.SetChildIndex(Me.lblBFPCHistory, 0)
        Me.Controls.SetChildIndex(Me.txtAlternatePhoneNumber, 0)
        Me.Controls.SetChildIndex(Me.btnMakeBFPC, 0)
        Me.Controls.SetChildIndex(Me.txtZipCode, 0)
        Me.Controls.SetChildIndex(Me.txtFocus, 0)
        Me.Controls.SetChildIndex(Me.baseNavigatorUserControl, 0)
        CType(Me.bsBFPCList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdBFPCHistory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsCBFPeerCounselorDetailList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnMakeBFPC As System.Windows.Forms.Button
    Friend WithEvents btnDeactivateBFPC As System.Windows.Forms.Button
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents cboUserName As TALMEBEX.Infrastructure.Control.WICComboBox
    Friend WithEvents lblLanguage As System.Windows.Forms.Label
    Friend WithEvents lblEducationLevel As System.Windows.Forms.Label
    Friend WithEvents lblBFEducation As System.Windows.Forms.Label
    Friend WithEvents cboLanguage As TALMEBEX.Infrastructure.Control.WICComboBox
    Friend WithEvents cboEducationLevel As TALMEBEX.Infrastructure.Control.WICComboBox
    Friend WithEvents cboBFEducation As TALMEBEX.Infrastructure.Control.WICComboBox
    Friend WithEvents lblPrimaryPhoneNumber As System.Windows.Forms.Label
    Friend WithEvents lblAlternatePhoneNumber As System.Windows.Forms.Label
    Friend WithEvents cboAlternatePhoneType As TALMEBEX.Infrastructure.Control.WICComboBox
    Friend WithEvents cboPhoneType As TALMEBEX.Infrastructure.Control.WICComboBox
    Friend WithEvents lblAlternatePhoneType As System.Windows.Forms.Label
    Friend WithEvents lblPhoneType As System.Windows.Forms.Label
    Friend WithEvents txtCity As System.Windows.Forms.TextBox
    Friend WithEvents lblZipCode As System.Windows.Forms.Label
    Friend WithEvents lblCity As System.Windows.Forms.Label
    Friend WithEvents lblNotes As System.Windows.Forms.Label
    Friend WithEvents lblCurrentAssignment As System.Windows.Forms.Label
    Friend WithEvents lblCurrentAssignmentNumber As System.Windows.Forms.Label
    Friend WithEvents txtNotes As System.Windows.Forms.TextBox
    Friend WithEvents lblBFPCHistory As System.Windows.Forms.Label
    Friend WithEvents txtPhoneNumber As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtAlternatePhoneNumber As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtZipCode As System.Windows.Forms.TextBox
    Friend WithEvents bsBFPCList As System.Windows.Forms.BindingSource
    Friend WithEvents extBase As TALMEBEX.Infrastructure.Control.WICExtender
    Friend WithEvents grdBFPCHistory As TALMEBEX.Infrastructure.Control.WICDataGridView
    Friend WithEvents bsCBFPeerCounselorDetailList As System.Windows.Forms.BindingSource
    Friend WithEvents colEffectiveDate As TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
    Friend WithEvents colDeactivationDate As TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
    Friend WithEvents ModifyDtDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ModifyStfpIDDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InsertDtDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InsertStfpIDDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeactivationDtDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EffectiveDtDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BFPeerCounselorIDDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IDDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IsNewDataGridViewCheckBoxColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents IsChangedDataGridViewCheckBoxColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents OriginalValuesDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ModifiedUserNameDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ModifiedDateDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents hpHelp As System.Windows.Forms.HelpProvider
End Class
