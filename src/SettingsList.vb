Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Reflection

Namespace SettingsList
' A property grid that shows the rows of Item in place of an object's own properties.
Public Class SettingsList
    Inherits PropertyGrid

    ''' <summary>
    ''' Rows to show; changes to them appear after Refresh or when ShowCustomProperties is set to
    ''' True.
    ''' </summary>
    Public ReadOnly Property Item As New CustomPropertyCollection
    ''' <summary>
    ''' View holds the same collection as Item, so rows added later are seen the next time the grid
    ''' asks View for its properties.
    ''' </summary>
    Private ReadOnly View As New RowsView(Item)
    ''' <summary>
    ''' Taken from the grid's private help panel in the constructor; when that field is not found,
    ''' this is a new unattached Label, so it is never Nothing.
    ''' </summary>
    Public ReadOnly Property DocCommentTitle As Label
    Public ReadOnly Property DocCommentDescription As Label
    Public ReadOnly Property ToolStrip As System.Windows.Forms.ToolStrip
    Public DocCommentImage As Image
    Public AutoSizeProperties As Boolean
    Private _ShowCustomProperties As Boolean
    ''' <summary>
    ''' The toolbar's dock as read in the constructor, which OnCreateControl puts back.
    ''' </summary>
    Private ReadOnly ToolStripDock As DockStyle

    Public Sub New()
        ' The help labels are private parts of the grid: Mono and .NET name them differently.
        DocCommentTitle = If(TryCast(If(FieldOf(Me, "help_title_label"), FieldOf(FieldOf(Me, "doccomment"), "m_labelTitle")), Label), New Label)
        DocCommentDescription = If(TryCast(If(FieldOf(Me, "help_description_label"), FieldOf(FieldOf(Me, "doccomment"), "m_labelDesc")), Label), New Label)
        ' The grid's own toolbar among its child controls, or a new unattached one if there is
        ' none.
        ToolStrip = If(Controls.OfType(Of System.Windows.Forms.ToolStrip)().FirstOrDefault(), New System.Windows.Forms.ToolStrip)
        ToolStripDock = ToolStrip.Dock
    End Sub

    ' The designer's Dock = None suits .NET, which places the toolbar itself; Mono docks it.
    Protected Overrides Sub OnCreateControl()
        ToolStrip.Dock = ToolStripDock
        MyBase.OnCreateControl()
    End Sub

    ''' <summary>
    ''' Walks up the base types because GetField with NonPublic does not return private fields
    ''' declared in a base class. A Nothing owner gives Nothing, which lets the constructor chain
    ''' lookups.
    ''' </summary>
    Private Shared Function FieldOf(Owner As Object, Name As String) As Object
        If Owner Is Nothing Then Return Nothing
        Dim OwnerType As Type = Owner.GetType()
        Do While OwnerType IsNot Nothing
            Dim Found As FieldInfo = OwnerType.GetField(Name, BindingFlags.Instance Or BindingFlags.NonPublic)
            If Found IsNot Nothing Then Return Found.GetValue(Owner)
            OwnerType = OwnerType.BaseType
        Loop
        Return Nothing
    End Function

    Public Property ShowCustomProperties As Boolean
        Get
            Return _ShowCustomProperties
        End Get
        Set(value As Boolean)
            _ShowCustomProperties = value
            ' Setting False leaves the current selected object in place.
            If value And SelectedObject IsNot View Then SelectedObject = View
        End Set
    End Property

    ' Rebuilds the rows from Item.
    Public Overrides Sub Refresh()
        ' Clearing the selection first makes the grid take View as a new selection and ask for its
        ' rows again.
        SelectedObject = Nothing
        If _ShowCustomProperties Then SelectedObject = View
        MyBase.Refresh()
    End Sub
End Class

' One row of the grid, as given to Item.Add.
Public Class CustomProperty
    Public Name As String
    Public Value As Object
    Public IsReadOnly As Boolean
    Public Category As String
    Public Description As String
    ''' <summary>
    ''' False keeps the row in Item but out of the grid.
    ''' </summary>
    Public Visible As Boolean
    Public Choices As CustomChoices
    ''' <summary>
    ''' When set, this takes precedence over UseFileNameEditor in GetEditor.
    ''' </summary>
    Public OnClick As UICustomEventEditor.OnClick
    Public UseFileNameEditor As Boolean
    Public FileNameDialogType As UIFilenameEditor.FileDialogType
    Public FileNameFilter As String
    Public InitialDirectory As String
End Class

' The rows, in the order added.
Public Class CustomPropertyCollection
    Inherits List(Of CustomProperty)

    ''' <summary>
    ''' Returns the new row's index, so fields this overload does not take can be set through
    ''' Item(index).
    ''' </summary>
    Public Overloads Function Add(Name As String, Value As Object, IsReadOnly As Boolean, Category As String, Description As String, Visible As Boolean) As Integer
        Add(New CustomProperty With {.Name = Name, .Value = Value, .IsReadOnly = IsReadOnly, .Category = Category, .Description = Description, .Visible = Visible})
        Return Count - 1
    End Function
End Class

' What the grid is given to show: one property per visible row.
Friend Class RowsView
    Inherits CustomTypeDescriptor
    Private ReadOnly Rows As CustomPropertyCollection
    Public Sub New(Rows As CustomPropertyCollection)
        Me.Rows = Rows
    End Sub
    Public Overrides Function GetProperties() As PropertyDescriptorCollection
        ' New descriptors are built on every call, so the grid always sees Item's current rows and
        ' visibility.
        Return New PropertyDescriptorCollection(Rows.Where(Function(Row) Row.Visible).Select(Function(Row) New RowDescriptor(Row)).ToArray())
    End Function
    ''' <summary>
    ''' The attribute filter is ignored, and every visible row is returned.
    ''' </summary>
    Public Overrides Function GetProperties(attributes() As Attribute) As PropertyDescriptorCollection
        Return GetProperties()
    End Function
    Public Overrides Function GetPropertyOwner(pd As PropertyDescriptor) As Object
        ' The grid passes this view back to GetValue and SetValue, which ignore it and use their
        ' own row.
        Return Me
    End Function
End Class

Friend Class RowDescriptor
    Inherits PropertyDescriptor
    Private ReadOnly Row As CustomProperty
    Private ReadOnly RowType As Type

    Public Sub New(Row As CustomProperty)
        MyBase.New(Row.Name, {New CategoryAttribute(Row.Category), New DescriptionAttribute(Row.Description)})
        Me.Row = Row
        ' The type comes from the value at construction, and a Nothing value counts as String.
        RowType = If(Row.Value Is Nothing, GetType(String), Row.Value.GetType())
    End Sub

    Public Overrides ReadOnly Property ComponentType As Type
        Get
            Return GetType(RowsView)
        End Get
    End Property
    Public Overrides ReadOnly Property IsReadOnly As Boolean
        Get
            Return Row.IsReadOnly
        End Get
    End Property
    Public Overrides ReadOnly Property PropertyType As Type
        Get
            Return RowType
        End Get
    End Property
    ' Each row with choices gets its own converter, so every drop-down lists its own strings.
    Public Overrides ReadOnly Property Converter As TypeConverter
        Get
            If Row.Choices IsNot Nothing AndAlso Row.Choices.Count > 0 Then Return New ChoicesConverter With {.Choices = Row.Choices}
            Return MyBase.Converter
        End Get
    End Property
    Public Overrides Function GetEditor(editorBaseType As Type) As Object
        ' A row with both an OnClick and a file name editor gets the OnClick button.
        If Row.OnClick IsNot Nothing Then Return New UICustomEventEditor With {.Row = Row}
        If Row.UseFileNameEditor Then Return New UIFilenameEditor With {.Row = Row}
        Return MyBase.GetEditor(editorBaseType)
    End Function
    Public Overrides Function GetValue(component As Object) As Object
        Return Row.Value
    End Function
    Public Overrides Sub SetValue(component As Object, value As Object)
        Row.Value = value
        ' Raises the descriptor's value-changed notification after storing the new value in the
        ' row.
        OnValueChanged(component, EventArgs.Empty)
    End Sub
    Public Overrides Function CanResetValue(component As Object) As Boolean
        ' Rows have no default value to reset to.
        Return False
    End Function
    Public Overrides Sub ResetValue(component As Object)
    End Sub
    Public Overrides Function ShouldSerializeValue(component As Object) As Boolean
        Return False
    End Function
End Class

Friend Class ChoicesConverter
    Inherits StringConverter
    Public Choices As CustomChoices
    Public Overrides Function GetStandardValuesSupported(context As ITypeDescriptorContext) As Boolean
        Return True
    End Function
    Public Overrides Function GetStandardValuesExclusive(context As ITypeDescriptorContext) As Boolean
        ' Exclusive: the drop-down accepts only the listed strings.
        Return True
    End Function
    Public Overrides Function GetStandardValues(context As ITypeDescriptorContext) As StandardValuesCollection
        Return New StandardValuesCollection(Choices)
    End Function
End Class

' The strings of a drop-down row; empty slots are left out.
Public Class CustomChoices
    Inherits List(Of String)
    Public Sub New(Values As IEnumerable, IsSorted As Boolean)
        For Each Value In Values
            ' Nothing entries are skipped, and everything else is converted with CStr.
            If Value IsNot Nothing Then Add(CStr(Value))
        Next
        ' Sorted with the default string comparer.
        If IsSorted Then Sort()
    End Sub
End Class

' A "..." button that runs the row's OnClick; the string it returns becomes the value.
Public Class UICustomEventEditor
    Inherits UITypeEditor
    Public Delegate Function OnClick(sender As Object, e As EventArgs) As String
    Friend Row As CustomProperty
    Public Overrides Function GetEditStyle(context As ITypeDescriptorContext) As UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal
    End Function
    Public Overrides Function EditValue(context As ITypeDescriptorContext, provider As IServiceProvider, value As Object) As Object
        ' The current value is ignored, and whatever string OnClick returns, Nothing included,
        ' becomes the row's value.
        Return Row.OnClick(Row, EventArgs.Empty)
    End Function
End Class

' A "..." button that picks a file with the row's filter and folder.
Public Class UIFilenameEditor
    Inherits UITypeEditor
    Public Enum FileDialogType
        OpenFile
    End Enum
    Friend Row As CustomProperty
    Public Overrides Function GetEditStyle(context As ITypeDescriptorContext) As UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal
    End Function
    Public Overrides Function EditValue(context As ITypeDescriptorContext, provider As IServiceProvider, value As Object) As Object
        ' The current value is preselected as the file name.
        Using Dialog As New OpenFileDialog With {.Filter = Row.FileNameFilter, .InitialDirectory = Row.InitialDirectory, .FileName = CStr(value)}
            If Dialog.ShowDialog() = DialogResult.OK Then Return Dialog.FileName
        End Using
        ' Cancelling keeps the old value.
        Return value
    End Function
End Class
End Namespace
