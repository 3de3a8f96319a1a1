' Stand-in for the program's shared form layouts (TALMEBEX.Infrastructure.Layout): the navigator
' form that the module's screen inherits, its record navigator, and the simple popup. Only what
' the module's forms use.

Namespace TALMEBEX.Infrastructure.Layout

    ''' <summary>
    ''' A form with a heading, a record navigator over a BindingSource, and the labels that show
    ''' who changed the record last and when.
    ''' </summary>
    Public Class BaseClass_Navigator_Form
        Inherits Form

        Protected baseNavigatorUserControl As New NavigatorUserControl
        Protected lblmodifiedDate As New Label
        Protected lblModifiedUser As New Label
        Protected txtFocus As New TextBox
        Protected _canAdd As Boolean
        Protected _canEdit As Boolean
        Protected _canDelete As Boolean
        Protected _enableValidate As Boolean
        Private ReadOnly _header As New Label
        Private _viewName As String

        Public Sub New()
            _header.SetBounds(0, 0, 800, 22)
            _header.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            _header.Font = New Font(Font, FontStyle.Bold)
            _header.BackColor = SystemColors.ActiveCaption
            _header.TextAlign = ContentAlignment.MiddleLeft
            baseNavigatorUserControl.SetBounds(0, 22, 800, 28)
            lblmodifiedDate.SetBounds(12, 470, 150, 16)
            lblModifiedUser.SetBounds(170, 470, 300, 16)
            txtFocus.SetBounds(0, 0, 1, 1)
            Controls.AddRange(New System.Windows.Forms.Control() {txtFocus, _header, baseNavigatorUserControl, lblmodifiedDate, lblModifiedUser})
            With baseNavigatorUserControl
                AddHandler .btnAdd.Click, AddressOf AddItemClick
                AddHandler .btnEdit.Click, Sub(sender As Object, e As System.EventArgs) OnEditItemClick()
                AddHandler .btnNext.Click, Sub(sender As Object, e As System.EventArgs) MoveItemClick(True)
                AddHandler .btnPrevious.Click, Sub(sender As Object, e As System.EventArgs) MoveItemClick(False)
            End With
        End Sub

        Public ReadOnly Property NavigatorControl() As NavigatorUserControl
            Get
                Return baseNavigatorUserControl
            End Get
        End Property

        Public Property HeaderText() As String
            Get
                Return _header.Text
            End Get
            Set(ByVal value As String)
                _header.Text = value
            End Set
        End Property

        Public Property ViewName() As String
            Get
                Return _viewName
            End Get
            Set(ByVal value As String)
                _viewName = value
            End Set
        End Property

        ''' <summary>Adds a record through the BindingSource and opens it for editing.</summary>
        Private Sub AddItemClick(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim source As BindingSource = baseNavigatorUserControl.BindingSource
            source.AllowNew = True
            source.Position = source.IndexOf(source.AddNew())
            OnEditItemClick()
        End Sub

        Private Sub MoveItemClick(ByVal forward As Boolean)
            If forward Then
                baseNavigatorUserControl.BindingSource.MoveNext()
                OnMoveNextItemClick()
            Else
                baseNavigatorUserControl.BindingSource.MovePrevious()
                OnMovePreviousItemClick()
            End If
        End Sub

        ''' <summary>Opens the record for editing, validated while it is edited.</summary>
        Protected Overridable Sub OnEditItemClick()
            MakeReadOnly(False)
            _enableValidate = True
        End Sub

        Protected Overridable Sub OnMoveNextItemClick()
        End Sub

        Protected Overridable Sub OnMovePreviousItemClick()
        End Sub

        Protected Overridable Sub MakeReadOnly(ByVal value As Boolean)
        End Sub

        ''' <summary>Enables the navigator's buttons that are used from the rights.</summary>
        Protected Overridable Sub SetSecurity()
            With baseNavigatorUserControl
                If .NavigatorAddIsUsed Then .NavigatorAddIsEnabled = _canAdd
                If .NavigatorEditIsUsed Then .NavigatorEditIsEnabled = _canEdit
                If .NavigatorDeleteIsUsed Then .NavigatorDeleteIsEnabled = _canDelete
            End With
        End Sub
    End Class

    ''' <summary>
    ''' Moves through the records of a BindingSource, picks one by its display member, and offers
    ''' Add, Edit and Delete.
    ''' </summary>
    Public Class NavigatorUserControl
        Inherits UserControl

        Public ReadOnly btnPrevious As New Button
        Public ReadOnly btnNext As New Button
        Public ReadOnly btnAdd As New Button
        Public ReadOnly btnEdit As New Button
        Public ReadOnly btnDelete As New Button
        Private ReadOnly _label As New Label
        Private ReadOnly _records As New ComboBox
        Private _bindingSource As BindingSource

        Public Sub New()
            _label.SetBounds(4, 6, 80, 16)
            _label.TextAlign = ContentAlignment.MiddleRight
            _records.SetBounds(88, 3, 120, 21)
            _records.DropDownStyle = ComboBoxStyle.DropDownList
            Dim x As Integer = 212
            For Each pair As KeyValuePair(Of Button, String) In New Dictionary(Of Button, String) From _
                    {{btnPrevious, "<"}, {btnNext, ">"}, {btnAdd, "Add"}, {btnEdit, "Edit"}, {btnDelete, "Delete"}}
                pair.Key.Text = pair.Value
                pair.Key.SetBounds(x, 2, If(pair.Value.Length = 1, 28, 60), 23)
                x += pair.Key.Width + 4
            Next
            Controls.AddRange(New System.Windows.Forms.Control() {_label, _records, btnPrevious, btnNext, btnAdd, btnEdit, btnDelete})
        End Sub

        Public Property BindingSource() As BindingSource
            Get
                Return _bindingSource
            End Get
            Set(ByVal value As BindingSource)
                _bindingSource = value
                _records.DataSource = value
                AddHandler value.ListChanged, AddressOf ShowPosition
                AddHandler value.PositionChanged, AddressOf ShowPosition
            End Set
        End Property

        ''' <summary>The record selector shows the record that the BindingSource is on.</summary>
        Private Sub ShowPosition(ByVal sender As Object, ByVal e As System.EventArgs)
            If _bindingSource.Position < _records.Items.Count Then _records.SelectedIndex = _bindingSource.Position
        End Sub

        Public Property NavigatorLabelText() As String
            Get
                Return _label.Text
            End Get
            Set(ByVal value As String)
                _label.Text = value
            End Set
        End Property

        Public Property DisplayMember() As String
            Get
                Return _records.DisplayMember
            End Get
            Set(ByVal value As String)
                _records.DisplayMember = value
            End Set
        End Property

        Public Property ValueMember() As String
            Get
                Return _records.ValueMember
            End Get
            Set(ByVal value As String)
                _records.ValueMember = value
            End Set
        End Property

        ''' <summary>False locks the record selector and the move buttons.</summary>
        Public Property EnableNavigation() As Boolean
            Get
                Return _records.Enabled
            End Get
            Set(ByVal value As Boolean)
                _records.Enabled = value
                btnPrevious.Enabled = value
                btnNext.Enabled = value
            End Set
        End Property

        Public Property NavigatorAddIsUsed() As Boolean
            Get
                Return btnAdd.Tag Is Nothing
            End Get
            Set(ByVal value As Boolean)
                btnAdd.Tag = If(value, Nothing, "unused")
                btnAdd.Visible = value
            End Set
        End Property

        Public Property NavigatorAddIsEnabled() As Boolean
            Get
                Return btnAdd.Enabled
            End Get
            Set(ByVal value As Boolean)
                btnAdd.Enabled = value
            End Set
        End Property

        Public Property NavigatorEditIsUsed() As Boolean
            Get
                Return btnEdit.Tag Is Nothing
            End Get
            Set(ByVal value As Boolean)
                btnEdit.Tag = If(value, Nothing, "unused")
                btnEdit.Visible = value
            End Set
        End Property

        Public Property NavigatorEditIsEnabled() As Boolean
            Get
                Return btnEdit.Enabled
            End Get
            Set(ByVal value As Boolean)
                btnEdit.Enabled = value
            End Set
        End Property

        Public Property NavigatorDeleteIsUsed() As Boolean
            Get
                Return btnDelete.Tag Is Nothing
            End Get
            Set(ByVal value As Boolean)
                btnDelete.Tag = If(value, Nothing, "unused")
                btnDelete.Visible = value
            End Set
        End Property

        Public Property NavigatorDeleteIsEnabled() As Boolean
            Get
                Return btnDelete.Enabled
            End Get
            Set(ByVal value As Boolean)
                btnDelete.Enabled = value
            End Set
        End Property
    End Class

    ''' <summary>A small dialog with the labels of who changed its record last and when.</summary>
    Public Class BaseClass_Simple_Popup
        Inherits Form

        Protected lblModifiedDate As New Label
        Protected lblModifiedUser As New Label

        Public Sub New()
            FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterParent
            MaximizeBox = False
            MinimizeBox = False
            ShowInTaskbar = False
            lblModifiedDate.SetBounds(12, 300, 150, 16)
            lblModifiedUser.SetBounds(170, 300, 300, 16)
            Controls.AddRange(New System.Windows.Forms.Control() {lblModifiedDate, lblModifiedUser})
        End Sub
    End Class

End Namespace
