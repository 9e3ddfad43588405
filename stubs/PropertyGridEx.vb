' Stand-in for the PropertyGridEx control, which no registry serves. Written from the
' program's calls only: a PropertyGrid that shows the entries added through ToolBox.Common,
' each bound to a property of an object (or to a whole object, shown expandable).
Imports System.Drawing
Imports System.Drawing.Design
Imports System.Reflection

Namespace PropertyGridEx

    ''' <summary>Handler of an entry's button; its return value is written into the property.</summary>
    Public Delegate Function UICustomEventHandler(ByVal sender As Object, ByVal e As EventArgs) As Object

    Public Class PropertyGridEx
        Inherits PropertyGrid

        ''' <summary>
        ''' These labels and the tool strip are new controls of this stub and are never added to the
        ''' grid, so setting their text, or DocCommentImage, changes nothing on screen. The
        ''' library's PropertyGridEx instead hands out the grid's own description labels and tool
        ''' strip, so changes there show up in the grid.
        ''' </summary>
        Public ReadOnly Property DocCommentDescription As Label = New Label
        Public ReadOnly Property DocCommentTitle As Label = New Label
        Public Property DocCommentImage As Image
        Public ReadOnly Property ToolStrip As ToolStrip = New ToolStrip
        ''' <summary>The entries added so far, in the order they were added.</summary>
        Public ReadOnly Property Item As CustomPropertyCollection = New CustomPropertyCollection

        ''' <summary>Shows the current entries.</summary>
        Public Sub ShowItems()
            SelectedObject = Nothing
            SelectedObject = Item
        End Sub
    End Class

    Public Class CustomProperty
        Public Property Name As String
        Public Property Category As String
        Public Property Description As String
        Public Property Visible As Boolean = True
        Public Property IsReadOnly As Boolean
        Public Property RefreshAll As Boolean
        ''' <summary>The object shown, or whose property is shown.</summary>
        Public Property Target As Object
        ''' <summary>Nothing for an entry that shows the whole Target.</summary>
        Public Property PropertyName As String
        Public Property OnClick As UICustomEventHandler
    End Class

    Public Class CustomPropertyCollection
        Inherits List(Of CustomProperty)
        Implements ICustomTypeDescriptor

        Public Function GetProperties(ByVal attributes() As Attribute) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
            Dim list As New List(Of PropertyDescriptor)
            For i As Integer = 0 To Count - 1
                If Me(i).Visible Then list.Add(New CustomPropertyDescriptor(Me(i), i))
            Next
            Return New PropertyDescriptorCollection(list.ToArray)
        End Function

        Public Function GetProperties() As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
            Return GetProperties(Nothing)
        End Function

        Public Function GetPropertyOwner(ByVal pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
            Return Me
        End Function

        Public Function GetAttributes() As AttributeCollection Implements ICustomTypeDescriptor.GetAttributes
            Return TypeDescriptor.GetAttributes(Me, True)
        End Function

        Public Function GetClassName() As String Implements ICustomTypeDescriptor.GetClassName
            Return TypeDescriptor.GetClassName(Me, True)
        End Function

        Public Function GetComponentName() As String Implements ICustomTypeDescriptor.GetComponentName
            Return TypeDescriptor.GetComponentName(Me, True)
        End Function

        Public Function GetConverter() As TypeConverter Implements ICustomTypeDescriptor.GetConverter
            Return TypeDescriptor.GetConverter(Me, True)
        End Function

        Public Function GetDefaultEvent() As EventDescriptor Implements ICustomTypeDescriptor.GetDefaultEvent
            Return Nothing
        End Function

        Public Function GetDefaultProperty() As PropertyDescriptor Implements ICustomTypeDescriptor.GetDefaultProperty
            Return Nothing
        End Function

        Public Function GetEditor(ByVal editorBaseType As Type) As Object Implements ICustomTypeDescriptor.GetEditor
            Return Nothing
        End Function

        Public Function GetEvents(ByVal attributes() As Attribute) As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
            Return EventDescriptorCollection.Empty
        End Function

        Public Function GetEvents() As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
            Return EventDescriptorCollection.Empty
        End Function
    End Class

    ''' <summary>One grid row: reads and writes through to the entry's object.</summary>
    Public Class CustomPropertyDescriptor
        Inherits PropertyDescriptor

        Public ReadOnly Entry As CustomProperty
        Private ReadOnly m_Info As PropertyInfo

        Public Sub New(ByVal entry As CustomProperty, ByVal index As Integer)
            MyBase.New("Entry" & index, MakeAttributes(entry))
            Me.Entry = entry
            If entry.PropertyName IsNot Nothing Then
                m_Info = entry.Target.GetType.GetProperty(entry.PropertyName)
                If m_Info Is Nothing Then Throw New ArgumentException("No property '" & entry.PropertyName & "'")
            End If
        End Sub

        Private Shared Function MakeAttributes(ByVal entry As CustomProperty) As Attribute()
            Dim list As New List(Of Attribute) From {New CategoryAttribute(entry.Category), New DescriptionAttribute(entry.Description)}
            If entry.RefreshAll Then list.Add(New RefreshPropertiesAttribute(RefreshProperties.All))
            Return list.ToArray
        End Function

        Public Overrides ReadOnly Property DisplayName As String
            Get
                Return Entry.Name
            End Get
        End Property

        Public Overrides ReadOnly Property ComponentType As Type
            Get
                Return GetType(CustomPropertyCollection)
            End Get
        End Property

        Public Overrides ReadOnly Property PropertyType As Type
            Get
                If m_Info Is Nothing Then Return Entry.Target.GetType
                Return m_Info.PropertyType
            End Get
        End Property

        Public Overrides ReadOnly Property IsReadOnly As Boolean
            Get
                Return Entry.IsReadOnly OrElse (m_Info IsNot Nothing AndAlso Not m_Info.CanWrite)
            End Get
        End Property

        Public Overrides ReadOnly Property Converter As TypeConverter
            Get
                If m_Info Is Nothing Then Return New ExpandableObjectConverter
                Return TypeDescriptor.GetConverter(PropertyType)
            End Get
        End Property

        Public Overrides Function GetEditor(ByVal editorBaseType As Type) As Object
            If Entry.OnClick IsNot Nothing AndAlso editorBaseType Is GetType(UITypeEditor) Then Return New ClickEditor
            Return TypeDescriptor.GetEditor(PropertyType, editorBaseType)
        End Function

        Public Overrides Function GetValue(ByVal component As Object) As Object
            If m_Info Is Nothing Then Return Entry.Target
            Return m_Info.GetValue(Entry.Target, Nothing)
        End Function

        Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
            If m_Info Is Nothing Then Exit Sub
            m_Info.SetValue(Entry.Target, value, Nothing)
            OnValueChanged(component, EventArgs.Empty)
        End Sub

        Public Overrides Function CanResetValue(ByVal component As Object) As Boolean
            Return False
        End Function

        Public Overrides Sub ResetValue(ByVal component As Object)
        End Sub

        Public Overrides Function ShouldSerializeValue(ByVal component As Object) As Boolean
            Return False
        End Function
    End Class

    ''' <summary>The "..." button of an entry with OnClick: the handler's answer becomes the value.</summary>
    Public Class ClickEditor
        Inherits UITypeEditor

        Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
            Return UITypeEditorEditStyle.Modal
        End Function

        Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
            Dim descriptor = TryCast(context.PropertyDescriptor, CustomPropertyDescriptor)
            If descriptor Is Nothing Then Return value
            Return descriptor.Entry.OnClick(descriptor, EventArgs.Empty)
        End Function
    End Class
End Namespace
