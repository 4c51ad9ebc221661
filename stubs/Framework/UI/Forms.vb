' Stand-in for the framework's form classes VelmeNex.ZennoRia.UI.Windows.Forms.BaseForm and
' StandardForm, the base of every dialog of the Security project. A form's business objects are the
' BusinessLayer components of its designer container (the field "components").
Namespace VelmeNex.ZennoRia.UI.Windows.Forms

    Public Class BaseForm
        Inherits System.Windows.Forms.Form

        ''' <summary>The permission key a user needs to see this form.</summary>
        Public Property ViewSecurityKey As String

        ' Windows turns F1 into the form's HelpRequested (WM_HELP); Mono's WinForms does not, so the form does.
        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
            If keyData <> Keys.F1 Then Return MyBase.ProcessCmdKey(msg, keyData)
            OnHelpRequested(New HelpEventArgs(MousePosition))
            Return True
        End Function

        ''' <summary>Refreshes each of the form's business objects: its bound controls show its values again
        ''' (after another user signed in).</summary>
        Public Sub RefreshBusinessObjects()
            FormBusinessObjects().ForEach(Sub(b) b.Refresh())
        End Sub

        ''' <summary>The BusinessLayer components in the designer containers of the form's classes, in their
        ''' initialization order.</summary>
        Protected Function FormBusinessObjects() As List(Of Business.BusinessLayer)
            Dim found As New List(Of Business.BusinessLayer)
            Dim formType As Type = Me.GetType()
            Do Until formType Is GetType(BaseForm)
                Dim components As FieldInfo = formType.GetField("components", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
                Dim container As IContainer = If(components Is Nothing, Nothing, TryCast(components.GetValue(Me), IContainer))
                If container IsNot Nothing Then found.AddRange(container.Components.OfType(Of Business.BusinessLayer)())
                formType = formType.BaseType
            Loop
            Return found.OrderBy(Function(b) b.InitializationPriority).ToList()
        End Function

    End Class

    ''' <summary>A dialog over a primary business object: save, undo, broken rules, error marks, texts by key.</summary>
    Public Class StandardForm
        Inherits BaseForm

        Private ReadOnly _ErrorProvider As New ErrorProvider()

        Public Property PrimaryBusinessObject As Business.BusinessLayer
        Public Property IncludeInFormUndoType As Business.IncludeInFormTypeOptions
        Public Property AutoShowDeleteConfirmation As Boolean = True
        Public Property AutoShowSaveChangesMessage As Boolean = True
        Public Property AutoDeleteMessageKey As String
        Public Property AutoDeleteTitleKey As String
        Public Property AutoSaveChangesMessageKey As String
        Public Property AutoSaveChangesTitleKey As String
        Public Property BrokenRulesAlertTextAdditionalRowsKey As String
        Public Property BrokenRulesAlertTextKey As String
        Public Property BrokenRulesAlertTitleKey As String
        Public Property ErrorProviderRequiredFieldDescKey As String
        ''' <summary>The registry key where the form keeps its settings.</summary>
        Public Property RegistryRepositoryKey As String
        Public Property RememberFormLocation As Boolean
        Public Property RememberFormMaximizedState As Boolean

        Public Property ErrorProviderBlinkStyle As ErrorBlinkStyle
            Get
                Return _ErrorProvider.BlinkStyle
            End Get
            Set(ByVal Value As ErrorBlinkStyle)
                _ErrorProvider.BlinkStyle = Value
            End Set
        End Property

        Public Property ErrorProviderIconAlignment As ErrorIconAlignment = ErrorIconAlignment.MiddleRight

        ''' <summary>The editing state of the primary business object.</summary>
        Public ReadOnly Property EditingState As Business.BusinessEditingState
            Get
                Return PrimaryBusinessObject.EditingState
            End Get
        End Property

        ''' <summary>Raises ParentFormLoading on the form's business objects, then each control does its part
        ''' (text by key, its own ParentFormLoading) and a bound control shows its field (enabled while the
        ''' field can be edited); then the Load handlers run.</summary>
        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            For Each businessObject As Business.BusinessLayer In FormBusinessObjects()
                businessObject.OnParentFormLoading()
            Next
            For Each child As Control In AllControls(Me)
                Dim businessObject As Business.BusinessLayer = Business.BusinessLayer.BindingOf(child, Nothing, Nothing)
                If businessObject IsNot Nothing Then
                    businessObject.AddToListOfBoundControls(child)
                    businessObject.ShowField(child)
                    If businessObject.EditingState <> Business.BusinessEditingState.Browsing AndAlso FollowsEditingState(child) Then child.Enabled = True
                End If
                TryCast(child, IParentFormLoading)?.OnParentFormLoading()
            Next
            MyBase.OnLoad(e)
        End Sub

        ''' <summary>A bound control is enabled while its business object is added or edited, unless its
        ''' IgnoreManageReadOnlyState (TimeSpanEditor: IgnoreManageUIReadOnlyState) opts it out.</summary>
        Private Shared Function FollowsEditingState(ByVal Bound As Control) As Boolean
            Dim properties As PropertyDescriptorCollection = TypeDescriptor.GetProperties(Bound)
            Dim optOut As PropertyDescriptor = If(properties("IgnoreManageReadOnlyState"), properties("IgnoreManageUIReadOnlyState"))
            Return optOut Is Nothing OrElse Not CBool(optOut.GetValue(Bound))
        End Function

        ''' <summary>Saves the primary business object, then its children (ParentBusinessObject); the first
        ''' one that fails shows its broken rules and stops the save.</summary>
        Public Function Save() As Data.SaveUndoResult
            ClearErrorProvider()
            For Each businessObject As Business.BusinessLayer In PrimaryAndChildren()
                If businessObject.Save() <> Data.SaveUndoResult.Success Then
                    ShowBrokenRules(businessObject)
                    Return Data.SaveUndoResult.Failed
                End If
            Next
            Return Data.SaveUndoResult.Success
        End Function

        ''' <summary>Drops the changes of the form's business objects (all of them, or with
        ''' IncludeInAddNewAndUndo the primary and its children) and shows the restored values.</summary>
        Public Function Undo() As Data.SaveUndoResult
            ClearErrorProvider()
            Dim result As Data.SaveUndoResult = Data.SaveUndoResult.Success
            For Each businessObject As Business.BusinessLayer In If(IncludeInFormUndoType = Business.IncludeInFormTypeOptions.All, FormBusinessObjects(), PrimaryAndChildren())
                If businessObject.Undo(Business.BusinessUndoType.AllRows) <> Data.SaveUndoResult.Success Then result = Data.SaveUndoResult.Failed
            Next
            Return result
        End Function

        ''' <summary>The alert with the first broken rules of a business object, and an error mark at each
        ''' control bound to a field a rule names.</summary>
        Private Sub ShowBrokenRules(ByVal BusinessObject As Business.BusinessLayer)
            Const AlertRows As Integer = 10
            Dim rules As Business.BrokenRulesCollection = BusinessObject.BrokenRules
            If rules.Count = 0 Then Return
            For Each child As Control In AllControls(Me)
                Dim field As String = Nothing
                If Business.BusinessLayer.BindingOf(child, field, Nothing) IsNot BusinessObject Then Continue For
                Dim rule As Business.BrokenRule = rules.FirstOrDefault(Function(r) String.Equals(r.FieldName, field, StringComparison.OrdinalIgnoreCase))
                If rule IsNot Nothing Then SetErrorProvider(child, rule.Description)
            Next
            Dim message As String = Localization.RetrieveTextValue(BrokenRulesAlertTextKey) & ControlChars.NewLine & ControlChars.NewLine &
                String.Join(ControlChars.NewLine, rules.Take(AlertRows).Select(Function(r) r.Description))
            If rules.Count > AlertRows Then message &= ControlChars.NewLine & String.Format(Localization.RetrieveTextValue(BrokenRulesAlertTextAdditionalRowsKey), rules.Count - AlertRows)
            Messaging.MessageForm.ShowMessage(Localization.RetrieveTextValue(BrokenRulesAlertTitleKey), message, MessageBoxButtons.OK)
        End Sub

        Private Function PrimaryAndChildren() As IEnumerable(Of Business.BusinessLayer)
            Return {PrimaryBusinessObject}.Concat(FormBusinessObjects().Where(Function(b) b.ParentBusinessObject Is PrimaryBusinessObject))
        End Function

        Private Shared Iterator Function AllControls(ByVal Parent As Control) As IEnumerable(Of Control)
            For Each child As Control In Parent.Controls
                Yield child
                For Each grandChild As Control In AllControls(child)
                    Yield grandChild
                Next
            Next
        End Function

        ''' <summary>Marks a control with an error icon and message; an empty message clears its mark.</summary>
        Public Sub SetErrorProvider(ByVal ErrorControl As Control, ByVal Message As String)
            _ErrorProvider.SetIconAlignment(ErrorControl, ErrorProviderIconAlignment)
            _ErrorProvider.SetError(ErrorControl, Message)
        End Sub

        Public Sub ClearErrorProvider()
            _ErrorProvider.Clear()
        End Sub

        Public Function ShowMessageByKey(ByVal Key As String, ByVal ParamArray Args() As Object) As Messaging.MessageFunctionType
            Return Messaging.MessageForm.ShowMessageByKey(Key, Args)
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then _ErrorProvider.Dispose()
            MyBase.Dispose(disposing)
        End Sub

    End Class

End Namespace
