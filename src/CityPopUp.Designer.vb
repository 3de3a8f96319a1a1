<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CityPopUp
    Inherits TALMEBEX.Infrastructure.Layout.BaseClass_Simple_Popup

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.lstCity = New System.Windows.Forms.ListBox()
        Me.CCityBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.CCityBindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        CType(Me.CCityBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CCityBindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(461, 269)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(359, 269)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 10
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'lstCity
        '
        Me.lstCity.DataSource = Me.CCityBindingSource
        Me.lstCity.DisplayMember = "CityName"
        Me.lstCity.FormattingEnabled = True
        Me.lstCity.Location = New System.Drawing.Point(0, 1)
        Me.lstCity.Name = "lstCity"
        Me.lstCity.Size = New System.Drawing.Size(606, 251)
        Me.lstCity.TabIndex = 9
        Me.lstCity.ValueMember = "CityName"
        '
        'CCityBindingSource
        '
        Me.CCityBindingSource.DataSource = GetType(TALMEBEX.ZipCodeLookUpController.Interface.BusinessEntities.cCity)
        '
        'CCityBindingSource1
        '
        Me.CCityBindingSource1.DataSource = GetType(TALMEBEX.ZipCodeLookUpController.Interface.BusinessEntities.cCity)
        '
        'CityPopUp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(604, 330)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lstCity)
        Me.Name = "CityPopUp"
        Me.Text = "Choose City"
        Me.Controls.SetChildIndex(Me.lblModifiedDate, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
        Me.Controls.SetChildIndex(Me.lstCity, 0)
        Me.Controls.SetChildIndex(Me.btnOK, 0)
        Me.Controls.SetChildIndex(Me.btnCancel, 0)
        CType(Me.CCityBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CCityBindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lstCity As System.Windows.Forms.ListBox
    Friend WithEvents CCityBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents CCityBindingSource1 As System.Windows.Forms.BindingSource
End Class
