' Stand-in for the framework's VelmeNex.ZennoRia.Business helper types: required fields, parent
' relationships, field dictionaries, property descriptors, event arguments, broken rules and enums.
Namespace VelmeNex.ZennoRia.Business

    Public Class RequiredField
        Public Sub New()
        End Sub

        Public Sub New(ByVal FieldName As String, ByVal FieldType As SqlDbType)
            Me.FieldName = FieldName
            Me.FieldType = FieldType
        End Sub

        Public Property FieldName As String
        Public Property FieldType As SqlDbType
    End Class

    Public Class RequiredFieldsCollection
        Inherits List(Of RequiredField)
    End Class

    Public Interface IBusinessParentRelationship
        Property ForeignKeyField As String()
        Property ParentBusinessObjectType As String
        Property ParentPrimaryKeyField As String()
    End Interface

    Public Class BusinessParentRelationship
        Implements IBusinessParentRelationship

        Public Property ForeignKeyField As String() Implements IBusinessParentRelationship.ForeignKeyField
        Public Property ParentBusinessObjectType As String Implements IBusinessParentRelationship.ParentBusinessObjectType
        Public Property ParentPrimaryKeyField As String() Implements IBusinessParentRelationship.ParentPrimaryKeyField
    End Class

    ''' <summary>Column name to the member of the business object's field enum.</summary>
    Public Class BusinessLayerFieldEnumDictionary
        Inherits Dictionary(Of String, [Enum])

        Public Sub New(ByVal Capacity As Integer)
            MyBase.New(Capacity)
        End Sub
    End Class

    Public Class PropertyDescriptorDictionary
        Inherits Dictionary(Of String, PropertyDescriptor)

        Public Sub New(ByVal Capacity As Integer)
            MyBase.New(Capacity)
        End Sub
    End Class

    ''' <summary>A bindable property of a business object; subclasses read and write the value.</summary>
    Public MustInherit Class FieldPropertyDescriptor
        Inherits PropertyDescriptor

        Private ReadOnly _PropertyType As Type

        Protected Sub New(ByVal Name As String, ByVal PropertyType As Type)
            MyBase.New(Name, Nothing)
            _PropertyType = PropertyType
        End Sub

        Public Overrides ReadOnly Property PropertyType As Type
            Get
                Return _PropertyType
            End Get
        End Property

        Public Overrides ReadOnly Property IsReadOnly As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overrides Function CanResetValue(ByVal component As Object) As Boolean
            Return False
        End Function

        Public Overrides Sub ResetValue(ByVal component As Object)
            Throw New NotSupportedException("A business object field has no reset value.")
        End Sub

        Public Overrides Function ShouldSerializeValue(ByVal component As Object) As Boolean
            Return False
        End Function
    End Class

    ''' <summary>A descriptor for one column, named after its member of the field enum.</summary>
    Public MustInherit Class FieldPropertyDescriptor(Of TField)
        Inherits FieldPropertyDescriptor

        Protected Sub New(ByVal Field As TField, ByVal FieldType As Type)
            MyBase.New(Field.ToString(), FieldType)
            Me.Field = Field
        End Sub

        Public ReadOnly Property Field As TField
    End Class

    ''' <summary>A descriptor over an ordinary .NET property of the business object.</summary>
    Public Class ReflectionPropertyDescriptor
        Inherits FieldPropertyDescriptor

        Private ReadOnly _Property As PropertyInfo

        Public Sub New(ByVal PropertyName As String, ByVal ComponentType As Type)
            Me.New(ComponentType.GetProperty(PropertyName))
        End Sub

        Private Sub New(ByVal Prop As PropertyInfo)
            MyBase.New(Prop.Name, Prop.PropertyType)
            _Property = Prop
        End Sub

        Public Overrides ReadOnly Property ComponentType As Type
            Get
                Return _Property.DeclaringType
            End Get
        End Property

        Public Overrides ReadOnly Property IsReadOnly As Boolean
            Get
                Return Not _Property.CanWrite
            End Get
        End Property

        Public Overrides Function GetValue(ByVal component As Object) As Object
            Return _Property.GetValue(component, Nothing)
        End Function

        Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
            _Property.SetValue(component, value, Nothing)
        End Sub
    End Class

    Public Class CheckRulesEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>The arguments of a field's security check, which the business objects create; nothing here reads them.</summary>
    Public Class CheckFieldSecurityEventArgsBase
        Inherits EventArgs

        Public Sub New(ByVal Field As [Enum], ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As Security.PermissionInfo)
        End Sub
    End Class

    Public Class CheckFieldSecurityEventArgs(Of TField)
        Inherits CheckFieldSecurityEventArgsBase

        Public Sub New(ByVal Field As [Enum], ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As Security.PermissionInfo)
            MyBase.New(Field, CustomField, PermissionKey, Perm)
        End Sub
    End Class

    Public Class BeforeDeleteEventArgs
        Inherits CancelEventArgs
    End Class

    Public Class BeforeSaveUndoEventArgs
        Inherits CancelEventArgs
    End Class

    Public Class AfterSaveUndoEventArgs
        Inherits EventArgs
    End Class

    Public Class BusinessLayerException
        Inherits Exception

        Public Sub New(ByVal Message As String)
            MyBase.New(Message)
        End Sub
    End Class

    ''' <summary>A rule the current row breaks; LocalizationKey is empty when a literal message was given.</summary>
    Public Class BrokenRule
        Public Sub New(ByVal FieldName As String, ByVal Description As String, ByVal LocalizationKey As String)
            Me.FieldName = FieldName
            Me.Description = Description
            Me.LocalizationKey = LocalizationKey
        End Sub

        Public ReadOnly Property FieldName As String
        Public ReadOnly Property Description As String
        Public ReadOnly Property LocalizationKey As String
    End Class

    Public Class BrokenRulesCollection
        Inherits List(Of BrokenRule)
    End Class

    ''' <summary>Hides an enum member from code completion.</summary>
    <AttributeUsage(AttributeTargets.Field)>
    Public Class SuppressIntellisenseAttribute
        Inherits Attribute

        Public Sub New(ByVal Suppress As Boolean)
        End Sub
    End Class

    ''' <summary>Which business objects of a form its add-new and undo cover.</summary>
    Public Enum IncludeInFormTypeOptions
        All = 0
        IncludeInAddNewAndUndo = 1
    End Enum

    ''' <summary>All and AllRows are one thing under two names.</summary>
    Public Enum BusinessUndoType
        UndoRow = 0
        All = 1
        AllRows = 1
    End Enum

    ''' <summary>Adding (the business object's name) and AddNew (the form's name) are one state.</summary>
    Public Enum BusinessEditingState
        Browsing = 0
        Editing = 1
        Adding = 2
        AddNew = 2
    End Enum

    Public Enum BusinessCloneDataType
        AppendDataToTableFromCompleteTable = 0
        ClearAndFillFromDefaultView = 1
    End Enum

End Namespace
