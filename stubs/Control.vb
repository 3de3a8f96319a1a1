' Stand-in for the program's shared controls (TALMEBEX.Infrastructure.Control): the extender
' that marks required labels and numeric boxes, the combo box with its full and active lists, the
' grid, its date column and the binding. Only what the module's forms use.
Imports System.ComponentModel

Namespace TALMEBEX.Infrastructure.Control

    Public Enum AcceptedType
        None
        [Integer]
    End Enum

    ''' <summary>
    ''' Marks labels as required and lets numeric boxes take digits only.
    ''' </summary>
    Public Class WICExtender
        Inherits Component

        Private ReadOnly _valueTypes As New Dictionary(Of System.Windows.Forms.Control, AcceptedType)
        Private ReadOnly _canBeNegative As New Dictionary(Of System.Windows.Forms.Control, Boolean)

        ''' <summary>A required label is red with one leading "*"; a plain one has neither.</summary>
        Public Sub SetRequired(ByVal label As System.Windows.Forms.Control, ByVal required As Boolean)
            Dim text As String = If(label.Text, String.Empty).TrimStart("*"c)
            label.Text = If(required, "*" & text, text)
            label.ForeColor = If(required, Color.Red, SystemColors.ControlText)
        End Sub

        Public Sub SetValueType(ByVal box As System.Windows.Forms.Control, ByVal type As AcceptedType)
            If type = AcceptedType.Integer AndAlso Not _valueTypes.ContainsKey(box) Then AddHandler box.KeyPress, AddressOf OnKeyPress
            _valueTypes(box) = type
        End Sub

        Public Sub SetCanBeNegative(ByVal box As System.Windows.Forms.Control, ByVal canBeNegative As Boolean)
            _canBeNegative(box) = canBeNegative
        End Sub

        ''' <summary>A length above zero limits how many characters the box takes.</summary>
        Public Sub SetIntegerLength(ByVal box As System.Windows.Forms.Control, ByVal length As Byte)
            If length > 0 AndAlso TypeOf box Is TextBoxBase Then CType(box, TextBoxBase).MaxLength = length
        End Sub

        Private Sub OnKeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
            Dim box As System.Windows.Forms.Control = CType(sender, System.Windows.Forms.Control)
            If _valueTypes(box) <> AcceptedType.Integer OrElse Char.IsControl(e.KeyChar) OrElse Char.IsDigit(e.KeyChar) Then Return
            If e.KeyChar = "-"c AndAlso _canBeNegative.ContainsKey(box) AndAlso _canBeNegative(box) Then Return
            e.Handled = True
        End Sub

        ''' <summary>Lets go of the controls it watches.</summary>
        Public Sub CleanUp()
            For Each box As System.Windows.Forms.Control In _valueTypes.Keys
                RemoveHandler box.KeyPress, AddressOf OnKeyPress
            Next
            _valueTypes.Clear()
            _canBeNegative.Clear()
        End Sub
    End Class

    ''' <summary>
    ''' A combo box that shows every item (MyList) while read-only and offers the active ones
    ''' (MyActiveList) while editable.
    ''' </summary>
    Public Class WICComboBox
        Inherits ComboBox

        Private _myList As Object
        Private _myActiveList As Object
        Private _readOnly As Boolean
        Private _allowNull As Boolean
        Private _type As AcceptedType

        Public Property MyList() As Object
            Get
                Return _myList
            End Get
            Set(ByVal value As Object)
                _myList = value
                ShowList()
            End Set
        End Property

        Public Property MyActiveList() As Object
            Get
                Return _myActiveList
            End Get
            Set(ByVal value As Object)
                _myActiveList = value
                ShowList()
            End Set
        End Property

        Public Property [ReadOnly]() As Boolean
            Get
                Return _readOnly
            End Get
            Set(ByVal value As Boolean)
                _readOnly = value
                Enabled = Not value
                ShowList()
            End Set
        End Property

        Public Property AllowNull() As Boolean
            Get
                Return _allowNull
            End Get
            Set(ByVal value As Boolean)
                _allowNull = value
            End Set
        End Property

        Public Property Type() As AcceptedType
            Get
                Return _type
            End Get
            Set(ByVal value As AcceptedType)
                _type = value
            End Set
        End Property

        ''' <summary>Shows the list for the current state and the bound record's value in it.</summary>
        Private Sub ShowList()
            Dim list As Object = If(_readOnly OrElse _myActiveList Is Nothing, _myList, _myActiveList)
            If list Is Nothing OrElse list Is DataSource Then Return
            DataSource = list
            SelectedIndex = -1
            Dim binding As Binding = DataBindings("SelectedValue")
            If binding Is Nothing OrElse Not binding.IsBinding Then Return
            Dim record As BindingManagerBase = binding.BindingManagerBase
            If record.Position >= 0 AndAlso record.Position < record.Count Then binding.ReadValue()
        End Sub
    End Class

    Public Class WICDataGridView
        Inherits DataGridView

        Private _addRowButton As Button
        Private _removeRowButton As Button
        Private _rowEditing As Integer = -1
        Private _rowValid As Boolean = True

        ''' <summary>The grid follows its binding source when that source's DataMember changes.</summary>
        Protected Overrides Sub OnDataSourceChanged(ByVal e As System.EventArgs)
            MyBase.OnDataSourceChanged(e)
            Dim source As BindingSource = TryCast(DataSource, BindingSource)
            If source Is Nothing Then Return
            RemoveHandler source.DataMemberChanged, AddressOf FollowDataMember
            AddHandler source.DataMemberChanged, AddressOf FollowDataMember
        End Sub

        Private Sub FollowDataMember(ByVal sender As Object, ByVal e As System.EventArgs)
            DataSource = Nothing
            DataSource = sender
        End Sub

        ''' <summary>Applies the program's grid look.</summary>
        Public Sub SetGridStyle()
            BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            SelectionMode = DataGridViewSelectionMode.FullRowSelect
        End Sub

        Public Property AddRowButton() As Button
            Get
                Return _addRowButton
            End Get
            Set(ByVal value As Button)
                _addRowButton = value
            End Set
        End Property

        Public Property RemoveRowButton() As Button
            Get
                Return _removeRowButton
            End Get
            Set(ByVal value As Button)
                _removeRowButton = value
            End Set
        End Property

        Public Property RowEditing() As Integer
            Get
                Return _rowEditing
            End Get
            Set(ByVal value As Integer)
                _rowEditing = value
            End Set
        End Property

        Public Property RowValid() As Boolean
            Get
                Return _rowValid
            End Get
            Set(ByVal value As Boolean)
                _rowValid = value
            End Set
        End Property
    End Class

    Public Class WICDateTimePicker
        Inherits DateTimePicker

        Public Enum BindTypes
            ValueMember
        End Enum
    End Class

    ''' <summary>A grid column that shows its dates in CustomFormat.</summary>
    Public Class DataGridViewDatePickerColumn
        Inherits DataGridViewColumn

        Private _customFormat As String
        Private _useUTC As Boolean
        Private _bindType As WICDateTimePicker.BindTypes

        Public Sub New()
            MyBase.New(New DatePickerCell())
        End Sub

        Public Property CustomFormat() As String
            Get
                Return _customFormat
            End Get
            Set(ByVal value As String)
                _customFormat = value
            End Set
        End Property

        Public Property UseUTC() As Boolean
            Get
                Return _useUTC
            End Get
            Set(ByVal value As Boolean)
                _useUTC = value
            End Set
        End Property

        Public Property BindType() As WICDateTimePicker.BindTypes
            Get
                Return _bindType
            End Get
            Set(ByVal value As WICDateTimePicker.BindTypes)
                _bindType = value
            End Set
        End Property
    End Class

    Public Class DatePickerCell
        Inherits DataGridViewTextBoxCell

        Protected Overrides Function GetFormattedValue(ByVal value As Object, ByVal rowIndex As Integer, ByRef cellStyle As DataGridViewCellStyle, ByVal valueTypeConverter As TypeConverter, ByVal formattedValueTypeConverter As TypeConverter, ByVal context As DataGridViewDataErrorContexts) As Object
            If TypeOf value Is Date Then Return CDate(value).ToString(CType(OwningColumn, DataGridViewDatePickerColumn).CustomFormat)
            Return MyBase.GetFormattedValue(value, rowIndex, cellStyle, valueTypeConverter, formattedValueTypeConverter, context)
        End Function
    End Class

    ''' <summary>A binding that shows an empty value (Nothing) as empty, and writes it back so.</summary>
    Public Class WicBinding
        Inherits Binding

        Public Sub New(ByVal propertyName As String, ByVal dataSource As Object, ByVal dataMember As String, ByVal formattingEnabled As Boolean)
            MyBase.New(propertyName, dataSource, dataMember, formattingEnabled)
            Me.FormattingEnabled = formattingEnabled
            DataSourceNullValue = Nothing
        End Sub

        Protected Overrides Sub OnFormat(ByVal cevent As ConvertEventArgs)
            MyBase.OnFormat(cevent)
            If cevent.Value Is Nothing OrElse IsDBNull(cevent.Value) Then cevent.Value = String.Empty
        End Sub

        ''' <summary>
        ''' After it writes a value, its binding source tells its lists that the current item
        ''' changed, so that the lists related to it (a record's details) hear of it too.
        ''' </summary>
        Protected Overrides Sub OnBindingComplete(ByVal e As BindingCompleteEventArgs)
            MyBase.OnBindingComplete(e)
            If e.BindingCompleteContext = BindingCompleteContext.DataSourceUpdate AndAlso e.BindingCompleteState = BindingCompleteState.Success AndAlso TypeOf DataSource Is BindingSource Then
                CType(DataSource, BindingSource).ResetBindings(False)
            End If
        End Sub

        Protected Overrides Sub OnParse(ByVal cevent As ConvertEventArgs)
            MyBase.OnParse(cevent)
            If (cevent.Value Is Nothing OrElse IsDBNull(cevent.Value)) AndAlso cevent.DesiredType.IsValueType Then cevent.Value = Activator.CreateInstance(cevent.DesiredType)
        End Sub
    End Class

End Namespace
