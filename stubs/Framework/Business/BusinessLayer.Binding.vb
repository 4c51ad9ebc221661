' Stand-in for the framework's binding of controls to business object fields, BusinessLayer's part: the
' controls in BoundControls show the current row's field values, and a control's change goes straight
' back into its field. A control names its business object and field through IBusinessBindable (with
' its BindingProperty) or, for the framework's own controls, IFieldBound; it joins BoundControls itself
' (TimeSpanEditor's BusinessObject setter) or when its form loads (StandardForm.OnLoad).
Namespace VelmeNex.ZennoRia.Business

    Partial Public Class BusinessLayer

        Private Shared ReadOnly _ControlChanged As EventHandler = AddressOf ControlChanged
        ''' <summary>True while values are shown, so the controls' change events do not write them back.</summary>
        Private Shared _Showing As Boolean

        ''' <summary>Makes the loaded row with this key current and shows it in the bound controls.</summary>
        Public Sub NavigateToPrimaryKey(ByVal PrimaryKey As Integer)
            SeekToPrimaryKey(PrimaryKey)
            Refresh()
        End Sub

        ''' <summary>Shows the current row's values in the bound controls again; controls of a closed form drop out.</summary>
        Public Sub Refresh()
            BoundControls.RemoveAll(Function(c) c.IsDisposed)
            For Each bound As Control In BoundControls.ToList()
                ShowField(bound)
            Next
        End Sub

        Friend Sub OnParentFormLoading()
            RaiseEvent ParentFormLoading()
        End Sub

        ''' <summary>Shows the field in a control bound to this business object and watches the control's changes.</summary>
        Friend Sub ShowField(ByVal Bound As Control)
            Dim field As String = Nothing
            Dim controlProperty As PropertyDescriptor = Nothing
            If BindingOf(Bound, field, controlProperty) IsNot Me Then Return
            Dim changed As EventDescriptor = TypeDescriptor.GetEvents(Bound)(controlProperty.Name & "Changed")
            changed.RemoveEventHandler(Bound, _ControlChanged)
            changed.AddEventHandler(Bound, _ControlChanged)
            If CurrentRow Is Nothing Then Return
            _Showing = True
            Try
                controlProperty.SetValue(Bound, ConvertValue(FieldValue(field), controlProperty.PropertyType))
            Finally
                _Showing = False
            End Try
        End Sub

        ''' <summary>The business object a control is bound to (Nothing when it is not bound), with the
        ''' field and the control's property that shows it.</summary>
        Friend Shared Function BindingOf(ByVal Bound As Control, ByRef Field As String, ByRef ControlProperty As PropertyDescriptor) As BusinessLayer
            Dim bindable As UI.Windows.Forms.IBusinessBindable = TryCast(Bound, UI.Windows.Forms.IBusinessBindable)
            Dim own As UI.Windows.Forms.IFieldBound = TryCast(Bound, UI.Windows.Forms.IFieldBound)
            Dim businessObject As BusinessLayerBase
            Dim propertyName As String
            If bindable IsNot Nothing Then
                businessObject = bindable.BusinessObject
                Field = bindable.BindingField
                propertyName = bindable.BindingProperty
            ElseIf own IsNot Nothing Then
                businessObject = own.BusinessObject
                Field = own.BindingField
                propertyName = own.BindingProperty
            Else
                Return Nothing
            End If
            If String.IsNullOrEmpty(Field) Then Return Nothing
            ControlProperty = TypeDescriptor.GetProperties(Bound)(propertyName)
            Return TryCast(businessObject, BusinessLayer)
        End Function

        Private Shared Sub ControlChanged(ByVal sender As Object, ByVal e As EventArgs)
            If _Showing Then Return
            Dim field As String = Nothing
            Dim controlProperty As PropertyDescriptor = Nothing
            Dim businessObject As BusinessLayer = BindingOf(DirectCast(sender, Control), field, controlProperty)
            If businessObject Is Nothing OrElse businessObject.CurrentRow Is Nothing Then Return
            businessObject.SetFieldValue(field, controlProperty.GetValue(sender))
        End Sub

        ''' <summary>A field is the business object's property of that name, else the column of the current row.</summary>
        Private Function FieldProperty(ByVal Field As String) As PropertyDescriptor
            Return TypeDescriptor.GetProperties(Me.GetType()).Find(Field, True)
        End Function

        Friend Function FieldValue(ByVal Field As String) As Object
            Dim fieldProp As PropertyDescriptor = FieldProperty(Field)
            Return If(fieldProp Is Nothing, Item(Field), fieldProp.GetValue(Me))
        End Function

        ''' <summary>Writes a value into a field unless the field holds it already.</summary>
        Private Sub SetFieldValue(ByVal Field As String, ByVal Value As Object)
            Dim fieldProp As PropertyDescriptor = FieldProperty(Field)
            Dim target As Type = If(fieldProp Is Nothing, CurrentDataTable.Columns(Field).DataType, fieldProp.PropertyType)
            Dim converted As Object = ConvertValue(Value, target)
            If Equals(FieldValue(Field), converted) Then Return
            If fieldProp Is Nothing Then
                Item(Field) = converted
            Else
                fieldProp.SetValue(Me, converted)
            End If
        End Sub

        ''' <summary>A value as the given type; an empty field is the type's empty value.</summary>
        Private Shared Function ConvertValue(ByVal Value As Object, ByVal Target As Type) As Object
            If Value Is Nothing OrElse TypeOf Value Is DBNull Then
                If Target Is GetType(String) Then Return String.Empty
                Return If(Target.IsValueType, Activator.CreateInstance(Target), Nothing)
            End If
            Return If(Target.IsInstanceOfType(Value), Value, Convert.ChangeType(Value, Target))
        End Function

    End Class

End Namespace
