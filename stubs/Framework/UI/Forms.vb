' Stand-in for the framework's form classes VelmeNex.ZennoRia.UI.Windows.Forms.BaseForm and
' StandardForm, the base of every dialog of the Security project.
Namespace VelmeNex.ZennoRia.UI.Windows.Forms

    Public Class BaseForm
        Inherits System.Windows.Forms.Form

        ''' <summary>The permission key a user needs to see this form.</summary>
        Public Property ViewSecurityKey As String

        ''' <summary>Fills every business object of the form again (after another user signed in).</summary>
        Public Sub RefreshBusinessObjects()
            Throw New NotImplementedException("BaseForm.RefreshBusinessObjects: refilling the form's business objects after a new sign-in is issue 8.")
        End Sub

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

        ''' <summary>Raises ParentFormLoading on the form's business objects and controls, fills the lists
        ''' and applies the texts of their keys, then the Load handlers run.</summary>
        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            Throw New NotImplementedException("StandardForm.OnLoad: the form life cycle (ParentFormLoading, list population, texts by key) is issue 7.")
        End Sub

        ''' <summary>Checks the rules and saves the primary business object and its children.</summary>
        Public Function Save() As Data.SaveUndoResult
            Throw New NotImplementedException("StandardForm.Save: the form life cycle (save, broken-rules alert) is issue 7.")
        End Function

        Public Function Undo() As Data.SaveUndoResult
            Throw New NotImplementedException("StandardForm.Undo: the form life cycle (undo of the form's business objects) is issue 7.")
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
