Imports System.Text.RegularExpressions
Imports Microsoft.Data.SqlClient
Imports System.ComponentModel
Imports System.Security.Cryptography
Imports System.Text
Imports System.DirectoryServices
Imports VelmeNex.ZennoRia.Data
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.Data.DataLayer
Imports VelmeNex.ZennoRia.Security.Cryptography
Imports VelmeNex.ZennoRia.Security.Encryption
Imports VelmeNex.ZennoRia.UI
Imports VelmeNex.ZennoRia.UI.Windows.Forms
Imports System.Threading

Namespace BusinessObjects
<Serializable()> _
Partial Public Class SFSUsersBO
	Inherits VelmeNex.ZennoRia.Business.BusinessLayer

#Region "Initialization"
	''' <summary>
	''' Manages user account records whose password, password history, flags and timestamps live
	''' together in one encrypted us_Data column. The nested EncryptedData class decrypts that
	''' column into fields and re-encrypts the whole record whenever one of its properties is set;
	''' its change event writes the result back into us_Data through a handler that
	''' CreateInternalData attaches for each user key. The us_ properties that have no column
	''' forward to that per-row object through _Data, which builds it on first use. During a rule
	''' check, the preferences for the user's project drive the length, complexity, history and
	''' minimum-age checks. A save with no broken rules then records the password in the history and
	''' raises the shared UsersChanged event, and the shared name caches are cleared in OnAfterSave.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> _
	Public Sub New()
		MyBase.New()

		InitializeComponent()
		' Every constructor, including the deserialization one, attaches the handlers, so rule
		' checks and default values work however the object was created.
		AddHandlers()

		' Points data access at the security data source, which is the same key RetrieveUserName
		' queries directly.
		DataSourceKey = SecurityBasics.SecurityDataSourceKey
	End Sub

	<System.Diagnostics.DebuggerNonUserCode()> _
	Public Sub New(ByVal Container As IContainer)
		MyBase.New()

		' Registers the component with the supplied container before initialization, so the
		' container manages its disposal.
		Container.Add(Me)
		InitializeComponent()
		AddHandlers()

		DataSourceKey = SecurityBasics.SecurityDataSourceKey
	End Sub

	''' <summary>
	''' This is the deserialization path: the base restores state from info, then the handlers and
	''' data source key are set just as in the other constructors.
	''' </summary>
	Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)

		InitializeComponent()
		AddHandlers()

		DataSourceKey = SecurityBasics.SecurityDataSourceKey
	End Sub

	Private Sub AddHandlers()
		' CheckRulesOnCurrentRow drives every password and user-name rule below, and
		' SetDefaultValues stamps the creator fields on new rows.
		AddHandler CheckRulesOnCurrentRow, AddressOf UsersBO_CheckRulesOnCurrentRow
		AddHandler SetDefaultValues, AddressOf UsersBO_SetDefaultValues
	End Sub

#End Region

#Region "Public Events"
	''' <summary>
	''' The event is Shared, so subscribers hear about saves from any instance; OnBeforeSave raises
	''' it with the saving object as the sender.
	''' </summary>
	Public Shared Event UsersChanged As System.EventHandler
	Protected Shared Sub OnUsersChanged(ByVal Users As SFSUsersBO)
		RaiseEvent UsersChanged(Users, EventArgs.Empty)
	End Sub
#End Region

#Region "Internal Properties & FDs"

	''' <summary>
	''' Compared with the password during the rule check. OnCurrentDataTableRefilled seeds it with
	''' the loaded password, so a record whose password was not edited passes the confirmation rule.
	''' </summary>
	Private _ConfirmPassword As String = String.Empty
	''' <summary>
	''' Holds one decrypted EncryptedData per user key, so an object holding several rows keeps
	''' separate state for each record; it is cleared on refill.
	''' </summary>
	Private _InternalData As New Dictionary(Of Integer, EncryptedData)
	''' <summary>
	''' The delegate attached for each key is kept here so OnCurrentDataTableRefilled can detach
	''' exactly the handler it attached.
	''' </summary>
	Private _InternalDataChangedHandlers As New Dictionary(Of Integer, System.EventHandler)
	''' <summary>
	''' Holds the password timestamp as loaded, before any edit. If it was never captured, the early
	''' default makes the elapsed time so large that the minimum-age check passes.
	''' </summary>
	Private _InitialPasswordCreatedOn As DateTime = New DateTime(1800, 1, 1)
	''' <summary>
	''' Returns the current row's EncryptedData and creates it on first use. While the object
	''' reports no unsaved changes, it also copies the stored PasswordCreatedOn. Once the password
	''' is edited, the setter moves PasswordCreatedOn to Now, but the copy keeps the earlier time
	''' for VerifyMinPasswordAge.
	''' </summary>
	Private ReadOnly Property _Data() As EncryptedData
		Get
			CreateInternalData()
			If Not IsDirty Then
				_InitialPasswordCreatedOn = _InternalData(us_pk).PasswordCreatedOn
			End If
			Return _InternalData(us_pk)
		End Get
	End Property
#End Region

#Region "Fields Not Stored In Database"

	''' <summary>
	''' This property and the ones that follow have no column of their own. Each reads or writes a
	''' field of the current row's EncryptedData, whose setter re-encrypts the full record into
	''' us_Data.
	''' </summary>
	<Browsable(False), BusinessFieldDisplayInEditor(), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	Description("User has administrator permissions.")> _
	Public Property us_IsAdministrator() As Boolean
		Get
			Return _Data.IsAdministrator
		End Get
		Set(ByVal Value As Boolean)
			_Data.IsAdministrator = Value
		End Set
	End Property

	<Browsable(False), BusinessFieldDisplayInEditor(), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	Description("Sets the user account to inactive (deactivate).")> _
	Public Property us_IsInactive() As Boolean
		Get
			Return _Data.IsInactive
		End Get
		Set(ByVal Value As Boolean)
			_Data.IsInactive = Value
		End Set
	End Property

	<Browsable(False), BusinessFieldDisplayInEditor(), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	Description("Indicates the password will never expire.")> _
	Public Property us_PasswordNeverExpires() As Boolean
		Get
			Return _Data.IsPasswordSetToNeverExpire
		End Get
		Set(ByVal Value As Boolean)
			_Data.IsPasswordSetToNeverExpire = Value
		End Set
	End Property

	<Browsable(False), BusinessFieldDisplayInEditor(), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	Description("User must change password next login.")> _
	Public Property us_UserMustChangePwNextLogin() As Boolean
		Get
			Return _Data.IsUserPwToBeChangedNextLogin
		End Get
		Set(ByVal Value As Boolean)
			_Data.IsUserPwToBeChangedNextLogin = Value
		End Set
	End Property

	<Browsable(False), BusinessFieldDisplayInEditor(), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	Description("Plain text password")> _
	Public Property us_PasswordPlainText() As String
		Get
			Return _Data.PasswordPlainText
		End Get
		Set(ByVal Value As String)
			' Setting the password also stamps PasswordCreatedOn with the current time, so every
			' assignment restarts the password's age; each of the two writes re-encrypts us_Data.
			_Data.PasswordPlainText = Value
			_Data.PasswordCreatedOn = Now
		End Set
	End Property

	<Browsable(False), BusinessFieldDisplayInEditor(), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	Description("Selection forces a password to expire.")> _
	Public Property us_IsDeactivationTimeSet() As Boolean
		Get
			Return _Data.IsDeactivationTimeSet
		End Get
		Set(ByVal Value As Boolean)
			_Data.IsDeactivationTimeSet = Value
		End Set
	End Property

	<Browsable(False), BusinessFieldDisplayInEditor(), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	Description("Actual time account will be deactivated.")> _
	Public Property us_DeactivationTime() As DateTime
		Get
			Return _Data.DeactivationTime
		End Get
		Set(ByVal Value As DateTime)
			_Data.DeactivationTime = Value
		End Set
	End Property

	<Browsable(False), BusinessFieldDisplayInEditor(), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	Description("Selection overrides default session timeout.")> _
	Public Property us_IsSessionTimeoutSet() As Boolean
		Get
			Return _Data.IsSessionTimeoutSet
		End Get
		Set(ByVal Value As Boolean)
			_Data.IsSessionTimeoutSet = Value
		End Set
	End Property

	<Browsable(False), BusinessFieldDisplayInEditor(), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	Description("Actual session timout interval.")> _
	Public Property us_SessionTimeoutInterval() As Long
		Get
			Return _Data.SessionTimeoutInterval
		End Get
		Set(ByVal Value As Long)
			_Data.SessionTimeoutInterval = Value
		End Set
	End Property

	<Browsable(False), BusinessFieldDisplayInEditor(), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	Description("History of used passwords.")> _
	Public Property us_PasswordHistory() As List(Of String)
		Get
			' Assigning a new list re-encrypts us_Data. Adding to or removing from the returned
			' list raises no change event, which is why AddPwToHistory writes us_Data itself.
			Return _Data.PasswordHistory
		End Get
		Set(ByVal Value As List(Of String))
			_Data.PasswordHistory = Value
		End Set
	End Property

	<Browsable(False), BusinessFieldDisplayInEditor(), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	Description("Use Windows Authentication.")> _
	Public Property us_UseWindowsAuth() As Boolean
		Get
			Return _Data.UseWindowsAuth
		End Get
		Set(ByVal Value As Boolean)
			_Data.UseWindowsAuth = Value
		End Set
	End Property

	<Browsable(False), BusinessFieldDisplayInEditor(), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	Description("Use Windows Authentication.")> _
	Public Property us_UserCannotChangePassword() As Boolean
		Get
			Return _Data.UserCannotChangePassword
		End Get
		Set(ByVal Value As Boolean)
			_Data.UserCannotChangePassword = Value
		End Set
	End Property

	<Browsable(False), BusinessFieldDisplayInEditor(), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	Description("Always audit application events.")> _
	Public Property us_AlwaysAuditApp() As Boolean
		Get
			Return _Data.AlwaysAuditApp
		End Get
		Set(ByVal Value As Boolean)
			_Data.AlwaysAuditApp = Value
		End Set
	End Property

	<Browsable(False), BusinessFieldDisplayInEditor(), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	Description("Always audit data events.")> _
	Public Property us_AlwaysAuditData() As Boolean
		Get
			Return _Data.AlwaysAuditData
		End Get
		Set(ByVal Value As Boolean)
			_Data.AlwaysAuditData = Value
		End Set
	End Property

	<Browsable(False), BusinessFieldDisplayInEditor(), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	Description("Password confirmation entry.")> _
	Public Property us_ConfirmPassword() As String
		Get
			' Kept only on this object and never written into us_Data, so it is not persisted.
			Return _ConfirmPassword
		End Get
		Set(ByVal value As String)
			_ConfirmPassword = value
		End Set
	End Property

	Public ReadOnly Property us_PasswordCreatedOn() As DateTime
		Get
			' Reflects edits at once: after the password is set, this returns the time of that
			' assignment.
			Return _Data.PasswordCreatedOn
		End Get
	End Property

	<Browsable(False), BusinessFieldDisplayInEditor(), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	Description("User FullName")> _
	Public ReadOnly Property us_FullName() As String
		Get
			' Builds a last-name-first name such as "Smith, John P." from the row's name columns;
			' VerifyPasswordComplexity scans this text for three-character runs.
			Dim FirstName As String = CType(CurrentRow.Item("us_FirstName"), String)
			Dim MiddleName As String = CType(CurrentRow.Item("us_MiddleName"), String)
			Dim LastName As String = CType(CurrentRow.Item("us_LastName"), String)
			Return ParseName(FirstName, MiddleName, LastName)
		End Get
	End Property

	''' <summary>
	''' When True, VerifyMinPasswordAge skips its check; it reads the property's backing field
	''' _IgnorePasswordMinAge.
	''' </summary>
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public Property IgnorePasswordMinAge() As Boolean = False
#End Region

#Region "File Overrides"

	''' <summary>
	''' Builds the EncryptedData for the current key only once. With an empty us_Data, a default
	''' record is created with an empty user name and written straight back, so the column holds an
	''' encrypted record from then on; the rule check later copies us_Username into it. Otherwise,
	''' the stored text is decrypted using the row's user name and project key.
	''' </summary>
	Private Sub CreateInternalData()
		If Not _InternalData.ContainsKey(us_pk) Then
			If us_Data.Length = 0 Then
				_InternalData.Add(us_pk, New EncryptedData(String.Empty, us_sproj_pk))
			Else
				_InternalData.Add(us_pk, New EncryptedData(us_Data, us_Username, us_sproj_pk))
			End If
			' The delegate is stored before AddHandler so the same instance can later be passed to
			' RemoveHandler.
			_InternalDataChangedHandlers.Add(us_pk, AddressOf InternalData_EncryptedDataChanged)

			AddHandler _InternalData(us_pk).EncryptedDataChanged, _InternalDataChangedHandlers(us_pk)
			If us_Data.Length = 0 Then
				us_Data = _InternalData(us_pk).ToEncryptedString
			End If
		End If
	End Sub

	''' <summary>
	''' Runs on every EncryptedData property change and re-encrypts the whole record into us_Data,
	''' which keeps the column in step with the decrypted fields.
	''' </summary>
	Private Sub InternalData_EncryptedDataChanged(ByVal sender As Object, ByVal e As EventArgs)
		us_Data = _Data.ToEncryptedString
	End Sub

	''' <summary>
	''' Returns true if the data contained in the us_Data field has not been tampered with.
	''' </summary>
	''' <remarks></remarks>
	Public Function IsDataValid() As Boolean
		' Any exception, including one raised while building the decrypted record through _Data,
		' is reported as invalid data instead of being propagated.
		Try
			Return _Data.IsDataValid
		Catch ex As Exception
			Return False
		End Try
	End Function

#End Region

#Region "Methods"

	Private Shared Function ParseName(ByVal FirstName As String, ByVal MiddleName As String, ByVal LastName As String) As String
		' The default form puts the last name first.
		Return ParseName(FirstName, MiddleName, LastName, True)
	End Function

	''' <summary>
	''' Abbreviates one name to an initial. For "John", "Paul" and "Smith", the middle name becomes
	''' "P.", giving "Smith, John P." (or "John P. Smith" when LastFirst is False). For "J", "Paul"
	''' and "Smith", the first name gains a period and the middle name stays whole, giving "Smith,
	''' J. Paul". An empty middle name gives "Smith, John". A Nothing argument would fail at Trim.
	''' </summary>
	Private Shared Function ParseName(ByVal FirstName As String, ByVal MiddleName As String, ByVal LastName As String, ByVal LastFirst As Boolean) As String
		Dim FullName As String = ""
		Dim FirstNameInitials As String = FirstName.Trim
		Dim MiddleNameInitials As String = MiddleName.Trim
		Dim LastNamePart As String = LastName.Trim

		' Only a single-letter first name combined with a longer middle name takes the branch that
		' dots the first name; every other case shortens a non-empty middle name to its first
		' letter.
		If Not (MiddleNameInitials.Length > 1 AndAlso FirstNameInitials.Length = 1) Then
			If Not String.IsNullOrEmpty(MiddleNameInitials) Then
				MiddleNameInitials = MiddleNameInitials.Substring(0, 1) + "."
			End If
		ElseIf Not String.IsNullOrEmpty(FirstNameInitials) Then
			FirstNameInitials = FirstNameInitials + "."
		End If

		If LastFirst Then
			If Not String.IsNullOrEmpty(MiddleNameInitials) Then
				FullName = LastNamePart + ", " + FirstNameInitials + " " + MiddleNameInitials
			Else
				FullName = LastNamePart + ", " + FirstNameInitials
			End If
		Else
			If Not String.IsNullOrEmpty(MiddleNameInitials) Then
				FullName = FirstNameInitials + " " + MiddleNameInitials + " " + LastNamePart
			Else
				FullName = FirstNameInitials + " " + LastNamePart
			End If
		End If

		Return FullName
	End Function
	
	''' <summary>
	''' Decrypts the row's original us_Data and compares its password with the current one,
	''' case-sensitively. A row with no original version, such as a newly added one, always counts
	''' as changed.
	''' </summary>
	Private Function PasswordIsChanged() As Boolean
		Dim Changed As Boolean = False

		If CurrentRow.HasVersion(DataRowVersion.Original) Then
			Dim origData As EncryptedData = New EncryptedData(CType(CurrentRow.Item("us_Data", DataRowVersion.Original), String), us_Username, us_sproj_pk)

			Changed = Not origData.PasswordPlainText.Equals(_Data.PasswordPlainText)
		Else
			Changed = True
		End If

		Return Changed
	End Function

	''' <summary>
	''' Counts other users with the same name; the current row is excluded by its key.
	''' </summary>
	Private Function UserLoginNameDuplicatesExists(ByVal tcUserName As String) As Boolean
		Dim pk As Integer = -1
		Dim cmd As New SqlCommand()

		' With no rows loaded, us_pk is not read and -1 is used instead, so the count covers every
		' row with that name.
		If Count > 0 Then
			pk = us_pk
		End If

		' The table name is concatenated into the SQL text, while the compared values go through
		' parameters.
		cmd.CommandText = "SELECT COUNT(*) FROM " & TableNameAndSchema & " WHERE us_pk != @us_pk and us_UserName = @us_UserName"
		cmd.Parameters.Add("@us_pk", SqlDbType.Int)
		cmd.Parameters.Add("@us_UserName", SqlDbType.VarChar)
		cmd.Parameters("@us_pk").Value = pk
		cmd.Parameters("@us_UserName").Value = tcUserName

		' The check is limited to the user's project only when the project key is positive;
		' otherwise the name is compared against every row in the table.
		If us_sproj_pk > 0 Then
			cmd.CommandText &= " and us_sproj_pk = @sproj_pk"
			cmd.Parameters.Add("@sproj_pk", SqlDbType.Int)
			cmd.Parameters("@sproj_pk").Value = us_sproj_pk
		End If

		' Any count above zero means the name is taken.
		Return CType(ExecuteScalar(cmd), Integer) > 0
	End Function

	''' <summary>
	''' Checks only an edited password on an existing row. The time elapsed since the password as
	''' loaded is compared with sp_PwMinAge, which the TimeSpan constructor reads as ticks. For
	''' example, with a one-day minimum and a password last set twelve hours ago, the rule breaks
	''' and the message shows the required wait.
	''' </summary>
	Private Sub VerifyMinPasswordAge(ByVal Preferences As SFSPreferencesBO)
		If PasswordIsChanged() AndAlso Not _IgnorePasswordMinAge Then
			If CurrentRow.HasVersion(DataRowVersion.Original) Then ' A new password is always ok
				If Now().Subtract(_InitialPasswordCreatedOn) < New TimeSpan(Preferences.sp_PwMinAge) Then
					Dim BrokenRule As String = String.Format(Localization.RetrieveTextValue("SFST_MustWaitBeforePasswordChange"), Zennoria.Data.Formatting.TimeSpanToString(New TimeSpan(Preferences.sp_PwMinAge)))
					AddBrokenRule("us_PasswordPlainText", BrokenRule)
				End If
			End If
		End If
	End Sub

	''' <summary>
	''' Runs only when complex passwords are required. It applies a floor of 6 characters, requires
	''' three character classes, and rejects passwords that contain any three-character run of the
	''' full name or the user name.
	''' </summary>
	Private Sub VerifyPasswordComplexity(ByVal Preferences As SFSPreferencesBO)
		Dim NumCharTypes As Integer = 0
		Dim BrokenRule As String

		If Preferences.sp_PwAreComplex Then
			' In complex mode, a configured minimum below 6 is raised to 6 here;
			' VerifyPasswordStrength handles configured minimums above 6.
			If Preferences.sp_PwMinLength < 6 AndAlso us_PasswordPlainText.Length < 6 Then
				BrokenRule = String.Format(Localization.RetrieveTextValue("SFST_PasswordMinCharacterLength"), 6)
				AddBrokenRule("us_PasswordPlainText", BrokenRule)
			End If

			' Each class adds at most one point. For example, "Summer77" scores upper, lower and
			' digit for a total of 3.
			If Regex.IsMatch(us_PasswordPlainText, "[A-Z]") Then NumCharTypes += 1 ' Upper case characters
			If Regex.IsMatch(us_PasswordPlainText, "[a-z]") Then NumCharTypes += 1 ' Lower case characters
			If Regex.IsMatch(us_PasswordPlainText, "[0-9]") Then NumCharTypes += 1 ' Numeric characters

			' Char.IsSymbol covers the Unicode symbol categories, such as + $ ^ =, but not
			' punctuation; the loop exits after the first match, so it adds at most one point.
			For Each character As Char In us_PasswordPlainText.ToCharArray
				If Char.IsSymbol(character) Then
					NumCharTypes += 1 ' Punctuation characters / safe symbols
					Exit For
				End If
			Next

			' Counts characters that are neither letters, digits nor symbols, such as ! ? or a
			' space, again adding at most one point.
			For Each character As Char In us_PasswordPlainText.ToCharArray
				If Not Char.IsLetterOrDigit(character) AndAlso Not Char.IsSymbol(character) Then
					NumCharTypes += 1 ' Unicode (extended ASCII) characters
					Exit For
				End If
			Next

			' Three of the five classes are required, so "Summer77" passes while "summer77", with
			' only lower and digit, breaks the rule.
			If NumCharTypes < 3 Then
				AddBrokenRuleByKey("us_PasswordPlainText", "SFST_PasswordComplexityRequirements")
			End If

			Dim containsConsecutiveChars As Boolean = False
			Dim userNamePart As String

			' Slides a three-character window over the full name and then over the user name,
			' comparing case-insensitively. With "Smith, John" the windows are "Smi", "mit",
			' "ith", "th," and so on, so a password containing "smith" breaks the rule. A name
			' shorter than three characters produces no windows.
			For cInd As Integer = 0 To us_FullName.Length - 3
				userNamePart = us_FullName.Substring(cInd, 3)
				If us_PasswordPlainText.ToUpper.Contains(userNamePart.ToUpper) Then
					containsConsecutiveChars = True
					Exit For
				End If
			Next
			For cInd As Integer = 0 To us_Username.Length - 3
				userNamePart = us_Username.Substring(cInd, 3)
				If us_PasswordPlainText.ToUpper.Contains(userNamePart.ToUpper) Then
					containsConsecutiveChars = True
					Exit For
				End If
			Next

			If containsConsecutiveChars Then
				AddBrokenRuleByKey("us_PasswordPlainText", "SFST_PasswordConsecutiveCharacters")
			End If
		End If
	End Sub

	''' <summary>
	''' Runs only when a repeat limit is configured and the password changed. The history already
	''' includes the current saved password, because OnBeforeSave adds the password on every save of
	''' a new or changed one.
	''' </summary>
	Private Sub VerifyPasswordHistory(ByVal Preferences As SFSPreferencesBO)
		Dim BrokenRule As String
		Dim PwHistory As New List(Of String)

		If Preferences.sp_PwBeforeRepeat Then
			If PasswordIsChanged() Then

				Dim currentData As EncryptedData = _Data

				' Get the last associated passwords to repeat
				For i As Integer = 0 To currentData.PasswordHistory.Count - 1
					' Keeps only the last sp_PwBeforeRepeat entries. For example, with five
					' entries and a limit of 3, indexes 2, 3 and 4 are compared.
					If i >= currentData.PasswordHistory.Count - Preferences.sp_PwBeforeRepeat Then
						PwHistory.Add(currentData.PasswordHistory(i))
					End If
				Next

				' The comparison is exact and case-sensitive.
				If PwHistory.Contains(us_PasswordPlainText) Then
					BrokenRule = String.Format(Localization.RetrieveTextValue("SFST_NewPasswordInHistory"), Preferences.sp_PwBeforeRepeat)
					AddBrokenRule("us_PasswordPlainText", BrokenRule)
				End If
			End If
		End If
	End Sub

	Private Sub VerifyPasswordStrength(ByVal Preferences As SFSPreferencesBO)
		Dim BrokenRule As String

		' Applies the configured minimum when complexity is off, or when it is on with a minimum
		' above 6. In complex mode with a minimum below 6, VerifyPasswordComplexity checks for 6
		' characters instead.
		If ((Preferences.sp_PwAreComplex AndAlso Preferences.sp_PwMinLength > 6) _
				OrElse Not Preferences.sp_PwAreComplex) _
				AndAlso us_PasswordPlainText.Length < Preferences.sp_PwMinLength Then
			BrokenRule = String.Format(Localization.RetrieveTextValue("SFST_PasswordMinCharacterLength"), Preferences.sp_PwMinLength)
			AddBrokenRule("us_PasswordPlainText", BrokenRule)
		End If

		' The maximum length applies whether or not complexity is required.
		If us_PasswordPlainText.Length > Preferences.sp_PwMaxLength Then
			BrokenRule = String.Format(Localization.RetrieveTextValue("SFST_PasswordMaxCharacterLength"), Preferences.sp_PwMaxLength)
			AddBrokenRule("us_PasswordPlainText", BrokenRule)
		End If
	End Sub
#End Region

#Region "Overrides"
	''' <summary>
	''' The base runs first and may cancel the delete. The user's role links are removed only when
	''' it does not.
	''' </summary>
	Protected Overrides Sub OnBeforeDelete(ByVal e As ZennoRia.Business.BeforeDeleteEventArgs)
		MyBase.OnBeforeDelete(e)
		If Not e.Cancel Then
			Dim updateRolesCmd As New SqlCommand("DELETE FROM SFSUsersXRoles WHERE ur_us_pk = @us_pk;")
			updateRolesCmd.Parameters.Add("@us_pk", SqlDbType.Int)
			updateRolesCmd.Parameters(0).Value = us_pk
			ExecuteNonQuery(updateRolesCmd)
		End If
	End Sub

	''' <summary>
	''' Clears all three shared lookup caches so that later Retrieve calls query names, including
	''' renamed ones, again.
	''' </summary>
	Protected Overrides Sub OnAfterSave(ByVal e As AfterSaveUndoEventArgs)
		MyBase.OnAfterSave(e)

		' Each dictionary is locked on itself, the same object its Retrieve function locks, so a
		' clear never interleaves with a lookup.
		SyncLock _cachedDisplayNames
			_cachedDisplayNames.Clear()
		End SyncLock

		SyncLock _cachedFullNames
			_cachedFullNames.Clear()
		End SyncLock

		SyncLock _cachedUsernames
			_cachedUsernames.Clear()
		End SyncLock
	End Sub

	''' <summary>
	''' Extends the password history only when the base processing has left no broken rules, so a
	''' rejected password never enters the history.
	''' </summary>
	Protected Overrides Sub OnBeforeSave(ByVal e As BeforeSaveUndoEventArgs)
		MyBase.OnBeforeSave(e)

		Dim currentData As EncryptedData = _Data
		If BrokenRules.Count = 0 Then

			' An existing row gets a history entry only if its decrypted original password differs
			' from the current one; a new row always gets one.
			If CurrentRow.HasVersion(DataRowVersion.Original) Then
				Dim origData As New EncryptedData(CType(CurrentRow.Item("us_Data", DataRowVersion.Original), String), us_Username, us_sproj_pk)

				If Not origData.PasswordPlainText.Equals(currentData.PasswordPlainText) Then
					'password changed
					AddPwToHistory(currentData.PasswordPlainText)
				End If

			Else
				'new record
				AddPwToHistory(currentData.PasswordPlainText)
			End If
			' Raised only for saves that pass the rules.
			OnUsersChanged(Me)
		End If

	End Sub

	''' <summary>
	''' A refill makes the cached records stale, so every handler is detached and both dictionaries
	''' are cleared; the records are rebuilt lazily from the new rows.
	''' </summary>
	Protected Overrides Sub OnCurrentDataTableRefilled()
		For Each key As Integer In _InternalDataChangedHandlers.Keys
			RemoveHandler _InternalData(key).EncryptedDataChanged, _InternalDataChangedHandlers(key)
		Next
		_InternalData.Clear()
		_InternalDataChangedHandlers.Clear()
		' _ConfirmPassword is seeded from the current loaded record, so the confirmation rule
		' passes until the password is edited. The base notification is made only when rows were
		' loaded.
		If Count > 0 Then
			_ConfirmPassword = us_PasswordPlainText
			MyBase.OnCurrentDataTableRefilled()
		End If
	End Sub
#End Region

#Region "Public Methods"

	''' <summary>
	''' Adds the password to the password history list.
	''' </summary>
	''' <param name="Password"></param>
	''' <remarks></remarks>
	Public Sub AddPwToHistory(ByVal Password As String)
		' Updates the history of the current record and re-encrypts it.
		Dim currentData As EncryptedData = _Data

		' A password already in the history is moved to the end instead of being stored twice.
		If currentData.PasswordHistory.Contains(Password) Then
			currentData.PasswordHistory.Remove(Password)
		ElseIf currentData.PasswordHistory.Count = 24 Then 'Set limit (separated for clarity)
			currentData.PasswordHistory.RemoveAt(0)
		End If
		currentData.PasswordHistory.Add(Password)

		' Written explicitly because changing the list in place raises no change event.
		us_Data = currentData.ToEncryptedString()
	End Sub

	Public Sub FillActiveOnly(ByVal ProjectPK As Integer)
		' Loads every user of the project into a temporary object, tags each row with its active
		' state, and copies across only the rows that pass the filter.
		Using bizUsers As New SFSUsersBO
			bizUsers.FillAll(ProjectPK)

			' Might have made more sense to create a new column type 'boolean', 
			' but that would cause problems because the security objects are first
			' serialized in the IDE - before the codebase is ever compiled. As a
			' result, we'd be unable to compile because the DatSet XML schema
			' was unable to create a boolean column type from the string "boolean".
			' So, don't go dhere! ;)
			bizUsers.CurrentDataTable.Columns.Add("us_IsActive", GetType(Boolean))
			' Each row is decrypted through us_IsInactive; the active flag exists only inside the
			' encrypted record, so it cannot be filtered in SQL.
			If bizUsers.MoveFirst Then
				Do
					bizUsers.CurrentRow.Item("us_IsActive") = Not bizUsers.us_IsInactive
				Loop While bizUsers.MoveNext
			End If
			bizUsers.Filter = "us_IsActive=1"

			' Copies from the default view, so only the filtered rows reach this object.
			CopyDataFrom(bizUsers, BusinessCloneDataType.ClearAndFillFromDefaultView)
		End Using
	End Sub

	''' <summary>
	''' A project key of zero or less loads the users of all projects; the result is sorted by last
	''' name and then first name.
	''' </summary>
	Public Overloads Sub FillAll(ByVal ProjectPK As Integer)
		Dim cmd As New SqlCommand
		cmd.CommandText = "SELECT * FROM " & TableNameAndSchema
		If ProjectPK > 0 Then
			cmd.CommandText &= " WHERE us_sproj_pk = @sproj_pk"
			cmd.Parameters.Add("@sproj_pk", SqlDbType.Int)
			cmd.Parameters(0).Value = ProjectPK
		End If
		cmd.CommandText &= " ORDER BY us_LastName, us_FirstName"

		FillDataTable(cmd)
	End Sub

	''' <summary>
	''' Loads a BO with all users who have a specified Permission configured.
	''' </summary>
	''' <param name="PermissionPK"></param>
	''' <remarks></remarks>
	Public Overloads Sub FillByPermission(ByVal PermissionPK As Integer)
		Dim cmd As New SqlCommand
		' Returns only users granted the permission directly. The LEFT JOIN keeps grants that have
		' no restriction, and rs_Name is null for those.
		cmd.CommandText = "SELECT us_pk, us_sproj_pk, us_Username, us_FirstName, us_MiddleName, us_LastName, us_DisplayName, us_Data, up_pk, " _
						& "up_pm_pk, up_Action, pm_BlockedMsgOrKey, rs_Name " _
						& "FROM " & TableNameAndSchema _
						& " INNER JOIN SFSUsersXPermissions ON us_pk = up_us_pk " _
						& "INNER JOIN SFSPermissions ON up_pm_pk = pm_pk " _
						& "LEFT JOIN SFSRestrictions ON up_Restriction = rs_pk " _
						& "WHERE pm_pk = @pm_pk " _
						& "ORDER BY us_Username"
		cmd.Parameters.Add("@pm_pk", SqlDbType.Int)
		cmd.Parameters(0).Value = PermissionPK
		FillDataTable(cmd)
	End Sub

	''' <summary>
	''' Loads a BO with all users who have a specified Permission configured.
	''' </summary>
	''' <param name="PermissionPK"></param>
	''' <remarks></remarks>
	Public Overloads Sub FillByPermissionForRoles(ByVal PermissionPK As Integer)
		Dim cmd As New SqlCommand
		' Returns users who get the permission through roles, one row per matching user and role
		' combination, so a user in two such roles appears twice.
		cmd.CommandText = "SELECT us_pk, us_sproj_pk, us_FirstName, us_MiddleName, us_LastName, us_Username, us_DisplayName, us_Data, rl_Role, rp_Action, pm_BlockedMsgOrKey, rs_Name " _
						& "FROM SFSUsers INNER JOIN SFSUsersXRoles ON us_pk = ur_us_pk " _
						& "INNER JOIN SFSRoles ON ur_rl_pk = rl_pk " _
						& "INNER JOIN SFSRolesXPermissions ON ur_rl_pk = rp_rl_pk " _
						& "INNER JOIN SFSPermissions ON rp_pm_pk = pm_pk " _
						& "LEFT JOIN SFSRestrictions ON rp_Restriction = rs_pk " _
						& "WHERE pm_pk = @pm_pk " _
						& "ORDER BY rl_Role"
		cmd.Parameters.Add("@pm_pk", SqlDbType.Int)
		cmd.Parameters(0).Value = PermissionPK
		FillDataTable(cmd)
	End Sub
	
	''' <summary>
	''' Fills the BusinessObject with all  of the users belonging to the given permission key
	''' </summary>
	''' <param name="permissionKey">The unique permission key.</param>
	''' <remarks></remarks>
	Public Overloads Sub FillWithAllUsersByPermissionKey(ByVal permissionKey As String, ByVal action As PermissionAction)
		Dim sqlQuery As String = String.Empty
		Dim cmd As New SqlCommand

		' The first SELECT finds direct grants with the given action, and the second finds grants
		' made through roles. UNION ALL keeps users found both ways, and the outer SELECT DISTINCT
		' then removes those duplicates.
		sqlQuery = "SELECT DISTINCT * " _
					& "FROM (Select DISTINCT U.* " _
					& "FROM SFSPermissions AS P" _
					& " INNER JOIN SFSUsersXPermissions AS UXP ON UXP.up_pm_pk = P.pm_pk" _
					& "	INNER JOIN SFSUsers AS U ON U.us_pk = UXP.up_us_pk" _
					& " WHERE P.pm_Key = @permissionKey AND UXP.up_Action = @action "

		sqlQuery &= " UNION ALL "

		sqlQuery &= "Select DISTINCT U.* " _
					& "FROM SFSPermissions AS P" _
					& " INNER JOIN SFSRolesXPermissions AS RXP" _
					& " ON RXP.rp_pm_pk = P.pm_pk" _
					& "	INNER JOIN SFSUsersXRoles AS UXR ON UXR.ur_rl_pk = RXP.rp_rl_pk" _
					& "	INNER JOIN SFSUsers AS U ON U.us_pk = UXR.ur_us_pk" _
					& " WHERE P.pm_Key = @permissionKey AND RXP.rp_Action = @action) TUsers " _
				& "ORDER BY TUsers.us_LastName, TUsers.us_FirstName"

		cmd.CommandText = sqlQuery
		cmd.Parameters.Add("@permissionKey", SqlDbType.NVarChar).Value = permissionKey
		' The action enum is passed as its integer value.
		cmd.Parameters.Add("@action", SqlDbType.Int).Value = action

		FillDataTable(cmd)

		' Also adds every active administrator from any project, because FillActiveOnly(0) applies
		' no project filter, whether or not the permission was granted to them.
		Using allUsers As New SFSUsersBO
			allUsers.FillActiveOnly(0)
			For Each user As SFSUsersBO In allUsers.GetEnumerable()
				If user.us_IsAdministrator Then
					' The key lookup skips administrators already returned by the query; ImportRow
					' copies the row into this table.
					If CurrentDataTable.Select("us_pk = " & user.us_pk.ToString).Length = 0 Then
						CurrentDataTable.ImportRow(user.CurrentRow)
					End If
				End If
			Next
		End Using
	End Sub

	''' <summary>
	''' Loads a BO with all users configured with the specified Restriction based upon their
	'''  role (ie. the Restriction is configured for some role that the current user belongs to)
	''' </summary>
	''' <param name="RestrictionPK"></param>
	''' <remarks></remarks>
	Public Overloads Sub FillAllByRestrictionForUserByRole(ByVal RestrictionPK As Integer)
		Dim cmd As New SqlCommand

		' Returns users who get a permission through roles whose grant carries the given
		' restriction, one row per user, role and permission.
		cmd.CommandText = "SELECT us_FirstName, us_LastName, us_MiddleName, us_sproj_pk, us_Data, us_Username, us_DisplayName, us_pk, rl_Role, pm_Category, pm_Key, rp_Action " _
						& "FROM SFSUsers INNER JOIN SFSUsersXRoles ON us_pk = ur_us_pk " _
						& "INNER JOIN SFSRoles ON ur_rl_pk = rl_pk " _
						& "INNER JOIN SFSRolesXPermissions ON rl_pk = rp_rl_pk " _
						& "INNER JOIN SFSPermissions ON rp_pm_pk = pm_pk " _
						& "WHERE rp_Restriction = @rs_pk " _
						& "ORDER BY us_LastName, us_FirstName, us_MiddleName, us_pk, pm_Category, pm_Key, rl_Role"
		cmd.Parameters.Add("@rs_pk", SqlDbType.Int)
		cmd.Parameters(0).Value = RestrictionPK
		FillDataTable(cmd)
	End Sub

	''' <summary>
	''' Loads a BO with all users configured with the specified Restriction
	''' </summary>
	''' <param name="RestrictionPK"></param>
	''' <remarks></remarks>
	Public Overloads Sub FillAllByRestrictionForUser(ByVal RestrictionPK As Integer)
		Dim cmd As New SqlCommand
		' The same lookup for grants made directly to users, with one row per user and permission.
		cmd.CommandText = "SELECT us_FirstName, us_LastName, us_MiddleName, us_pk, us_sproj_pk, us_Data, us_Username, us_DisplayName, pm_Category, pm_Key, up_Action " _
						& "FROM SFSUsers INNER JOIN SFSUsersXPermissions ON us_pk = up_us_pk " _
						& "INNER JOIN SFSPermissions ON up_pm_pk = pm_pk " _
						& "WHERE up_Restriction = @rs_pk " _
						& "ORDER BY us_LastName, us_FirstName, us_MiddleName, us_pk, pm_Category, pm_Key"
		cmd.Parameters.Add("@rs_pk", SqlDbType.Int)
		cmd.Parameters(0).Value = RestrictionPK
		FillDataTable(cmd)
	End Sub

	''' <summary>
	''' Loads a BO with all users who belong to a specified Role
	''' </summary>
	''' <param name="RolePK"></param>
	''' <remarks></remarks>
	Public Overloads Sub FillByRole(ByVal RolePK As Integer)
		Dim cmd As New SqlCommand()
		' Joins through the role link table, so each user appears once for each link row with that
		' role.
		cmd.CommandText = "SELECT * FROM " & TableNameAndSchema _
					   & " INNER JOIN SFSUsersXRoles ON us_pk = ur_us_pk " _
					   & "WHERE ur_rl_pk = @rl_pk " _
					   & "ORDER BY us_Username"
		cmd.Parameters.Add("@rl_pk", SqlDbType.Int)
		cmd.Parameters(0).Value = RolePK
		FillDataTable(cmd)
	End Sub

	Public Overloads Sub FillByUserName(ByVal UserName As String)
		Dim cmd As New SqlCommand
		' The match is exact. Because the uniqueness rule can be limited to a project, the same
		' name may return one row per project.
		cmd.CommandText = "SELECT * FROM " & TableNameAndSchema & " WHERE us_Username = @us_Username"
		cmd.Parameters.Add("@us_Username", SqlDbType.NVarChar)
		cmd.Parameters(0).Value = UserName
		FillDataTable(cmd)
	End Sub
#End Region

#Region "Shared methods & fields"

	''' <summary>
	''' These caches are shared across all instances and threads, each guarded by locking the
	''' dictionary itself; OnAfterSave empties them.
	''' </summary>
	Private Shared _cachedUsernames As New Dictionary(Of Integer, String)
	Private Shared _cachedDisplayNames As New Dictionary(Of Integer, String)
	''' <summary>
	''' The key pairs the user key with the name order, so both forms of the same user are cached
	''' separately.
	''' </summary>
	Private Shared _cachedFullNames As New Dictionary(Of Tuple(Of Integer, Boolean), String)

	''' <summary>
	''' Get the DisplayName based upon the UserPK.  Only retrieves once, then returns the 
	''' cached copy on subsequent calls.
	''' </summary>
	''' <param name="userPK"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function RetrieveDisplayName(ByVal userPk As Integer) As String
		' The lock is held across the database query, so each key is fetched once even under
		' concurrent calls. The fallback names for a missing row are cached as well, until the
		' next save clears the cache.
		Dim displayName As String = Nothing
		SyncLock _cachedDisplayNames
			If Not _cachedDisplayNames.TryGetValue(userPk, displayName) Then
				Using bizUsers As New SFSUsersBO
					bizUsers.FillByPrimaryKey(userPk)
					If bizUsers.IsEmpty Then
						'Try to pseudo resolve the user if it is an admin
						If userPk = SecurityBasics.AdministratorUserPk Then
							displayName = "Administrator"
						ElseIf userPk = SecurityBasics.SecurityMaintenanceUserPk Then
							displayName = "Security User"
						Else
							displayName = "unknown"
						End If
					Else
						displayName = bizUsers.us_DisplayName
					End If
				End Using

				_cachedDisplayNames.Add(userPk, displayName)
			End If
		End SyncLock

		Return displayName
	End Function
	''' <summary>
	''' Works like RetrieveDisplayName, but formats the name with ParseName in the requested order.
	''' </summary>
	Public Shared Function RetrieveFullName(ByVal UserPK As Integer, ByVal LastNameFirst As Boolean) As String
		Dim fullName As String = Nothing
		SyncLock _cachedFullNames
			If Not _cachedFullNames.TryGetValue(Tuple.Create(UserPK, LastNameFirst), fullName) Then
				Using bizUsers As New SFSUsersBO
					bizUsers.FillByPrimaryKey(UserPK)
					If bizUsers.IsEmpty Then
						If UserPK = SecurityBasics.AdministratorUserPk Then
							fullName = "Administrator"
						ElseIf UserPK = SecurityBasics.SecurityMaintenanceUserPk Then
							fullName = "Security User"
						Else
							fullName = "unknown"
						End If
					Else
						fullName = ParseName(bizUsers.us_FirstName, bizUsers.us_MiddleName, bizUsers.us_LastName, LastNameFirst)
					End If
				End Using
				_cachedFullNames.Add(Tuple.Create(UserPK, LastNameFirst), fullName)
			End If
		End SyncLock

		Return fullName
	End Function

	''' <summary>
	''' Reads the name with a single scalar query rather than loading a full record.
	''' </summary>
	Public Shared Function RetrieveUserName(ByVal userPK As Integer) As String
		Dim UserName As String = Nothing
		SyncLock _cachedUsernames
			If Not _cachedUsernames.TryGetValue(userPK, UserName) Then
				Using retrieveUsernameCommand As New SqlCommand("SELECT us_Username FROM SFSUsers WHERE us_pk = @us_pk")
					retrieveUsernameCommand.Parameters.Add("@us_pk", SqlDbType.Int).Value = userPK
					' TryCast yields Nothing both for a missing row and for a null value, and both
					' then become "unknown".
					UserName = TryCast(DataSources(SecurityBasics.SecurityDataSourceKey).ExecuteScalar(retrieveUsernameCommand), String)
					If String.IsNullOrEmpty(UserName) Then
						UserName = "unknown"
					End If
				End Using
				_cachedUsernames.Add(userPK, UserName)
			End If
		End SyncLock

		Return UserName
	End Function
#End Region

#Region "Event handlers"

	''' <summary>
	''' The project's preferences are loaded again on every check. All rules below run without an
	''' early exit, so every broken rule is reported together.
	''' </summary>
	Private Sub UsersBO_CheckRulesOnCurrentRow(ByVal e As CheckRulesEventArgs)
		Dim SecPreferences As New SFSPreferencesBO()

		SecPreferences.FillAll(us_sproj_pk)

		' Keeps the record's user name and hash matched to the column. A rename sets the new name,
		' which rehashes and re-encrypts; otherwise the hash is rebuilt from the unchanged name.
		If _Data.UserName <> us_Username Then
			_Data.UserName = us_Username
		Else
			_Data.RecreateHash()
		End If

		' Confirm passwords match
		If Not us_PasswordPlainText.Equals(_ConfirmPassword) Then
			'Passowrds don't match
			AddBrokenRuleByKey("us_PasswordPlainText", "SFST_ConfirmPasswordError")
		End If

		If UserLoginNameDuplicatesExists(us_Username) Then
			AddBrokenRuleByKey(SFSUsersBOFieldNames.us_Username, "SFST_DuplicateEntry")
		End If

		' Applies to the name as entered, without trimming.
		If us_Username.Length < 3 Then
			AddBrokenRuleByKey(SFSUsersBOFieldNames.us_Username, "SFST_UserNameAtLeast3Chars")
		End If

		' Verify Password Strength
		VerifyPasswordStrength(SecPreferences)

		' Verify Password Complexity 
		VerifyPasswordComplexity(SecPreferences)

		' Verify Password history
		VerifyPasswordHistory(SecPreferences)

		' Verify Min Password Age
		VerifyMinPasswordAge(SecPreferences)
	End Sub

	''' <summary>
	''' Stamps the current user's key and the current time on new rows.
	''' </summary>
	Private Sub UsersBO_SetDefaultValues()
		us_CreatedBy = SecurityBasics.CurrentUser.UserPK
		us_CreatedAt = Date.Now
	End Sub
#End Region

#Region "EncryptedData class"

	''' <summary>
	''' Holds the decrypted contents of one us_Data value. Every setter raises EncryptedDataChanged,
	''' and ToEncryptedString turns the fields back into the encrypted text.
	''' </summary>
	Private Class EncryptedData
		Private _Cipher As TripleDESWrapper
		Private _UseWindowsAuth As Boolean = False
		Private _UserCannotChangePassword As Boolean = False
		Private _UserName As String

		Public Sub New(ByVal UserName As String, ByVal ProjectPK As Integer)
			' Passes Nothing as the data string, so the record keeps its field defaults.
			Me.New(Nothing, UserName, ProjectPK)
		End Sub

		Public Sub New(ByVal DataString As String, ByVal UserName As String, ByVal ProjectPK As Integer)
			' In the designer, the key and vector come from the project's stored key, sized to 24
			' and 8 bytes as TripleDES requires. At run time, the keys already held by
			' SecurityBasics are used.
			If SecurityDialog.IsDesignTime Then
				Using bizProject As New SFSProjectsBO
					bizProject.FillByPrimaryKey(ProjectPK)

					_Cipher = New TripleDESWrapper(SecurityBasics.GetSecurityKey(bizProject.sproj_SecurityKey, 24), _
							SecurityBasics.GetSecurityVector(bizProject.sproj_SecurityKey, 8))
				End Using
			Else
				_Cipher = New TripleDESWrapper(SecurityBasics.SecurityKey, SecurityBasics.SecurityKeyVector)
			End If

			_UserName = UserName

			' With no stored data, the hash is built from the given user name, because no parsed
			' value will replace it.
			If String.IsNullOrEmpty(DataString) Then
				RecreateHash()
			End If

			' Any failure in decrypting or parsing is swallowed. Fields parsed before the failing
			' one keep their parsed values, and the rest keep their defaults.
			Try
				Dim DecryptedData As String = _Cipher.Decrypt(DataString)
				ParseString(DecryptedData)
			Catch ex As Exception
				'Return defaults
			End Try
		End Sub

		''' <summary>
		''' CreateInternalData subscribes to this event so that every change is written back into
		''' us_Data.
		''' </summary>
		Public Event EncryptedDataChanged As System.EventHandler
		Private Sub OnEncryptedDataChanged()
			RaiseEvent EncryptedDataChanged(Me, EventArgs.Empty)
		End Sub

		Private _AlwaysAuditApp As Boolean = False
		Private _AlwaysAuditData As Boolean = False
		''' <summary>
		''' Both dates default to the time of construction when the stored data gives no value.
		''' </summary>
		Private _DeactivationTime As Date = Now()
		Private _Hash As String = String.Empty
		Private _IsAdministrator As Boolean = False
		Private _IsInactive As Boolean = False
		Private _IsDeactivationTimeSet As Boolean = False
		Private _IsPasswordSetToNeverExpire As Boolean = False
		Private _IsSessionTimeoutSet As Boolean = False
		Private _IsUserPwToBeChangedNextLogin As Boolean = False
		Private _PasswordCreatedOn As Date = Now()
		Private _PasswordHistory As List(Of String) = New List(Of String)()

		Private _PasswordPlainText As String = String.Empty
		Private _SessionTimeoutInterval As Long = 12000000000


		Public Property AlwaysAuditApp() As Boolean
			Get
				Return _AlwaysAuditApp
			End Get
			Set(ByVal Value As Boolean)
				_AlwaysAuditApp = Value
				OnEncryptedDataChanged()
			End Set
		End Property

		Public Property AlwaysAuditData() As Boolean
			Get
				Return _AlwaysAuditData
			End Get
			Set(ByVal Value As Boolean)
				_AlwaysAuditData = Value
				OnEncryptedDataChanged()
			End Set
		End Property

		Public Property DeactivationTime() As Date
			Get
				Return _DeactivationTime
			End Get
			Set(ByVal Value As Date)
				_DeactivationTime = Value
				OnEncryptedDataChanged()
			End Set
		End Property

		Public Property IsAdministrator() As Boolean
			Get
				Return _IsAdministrator
			End Get
			Set(ByVal Value As Boolean)
				_IsAdministrator = Value
				OnEncryptedDataChanged()
			End Set
		End Property

		Public Property IsDeactivationTimeSet() As Boolean
			Get
				Return _IsDeactivationTimeSet
			End Get
			Set(ByVal Value As Boolean)
				_IsDeactivationTimeSet = Value
				OnEncryptedDataChanged()
			End Set
		End Property

		Public Property IsInactive() As Boolean
			Get
				Return _IsInactive
			End Get
			Set(ByVal Value As Boolean)
				_IsInactive = Value
				OnEncryptedDataChanged()
			End Set
		End Property

		Public Property IsPasswordSetToNeverExpire() As Boolean
			Get
				Return _IsPasswordSetToNeverExpire
			End Get
			Set(ByVal Value As Boolean)
				_IsPasswordSetToNeverExpire = Value
				OnEncryptedDataChanged()
			End Set
		End Property

		Public Property IsSessionTimeoutSet() As Boolean
			Get
				Return _IsSessionTimeoutSet
			End Get
			Set(ByVal Value As Boolean)
				_IsSessionTimeoutSet = Value
				OnEncryptedDataChanged()
			End Set
		End Property

		Public Property IsUserPwToBeChangedNextLogin() As Boolean
			Get
				Return _IsUserPwToBeChangedNextLogin
			End Get
			Set(ByVal Value As Boolean)
				_IsUserPwToBeChangedNextLogin = Value
				OnEncryptedDataChanged()
			End Set
		End Property

		Public Property PasswordCreatedOn() As Date
			Get
				Return _PasswordCreatedOn
			End Get
			Set(ByVal Value As Date)
				_PasswordCreatedOn = Value
				OnEncryptedDataChanged()
			End Set
		End Property

		Public Property PasswordHistory() As List(Of String)
			Get
				Return _PasswordHistory
			End Get
			Set(ByVal Value As List(Of String))
				_PasswordHistory = Value
				OnEncryptedDataChanged()
			End Set
		End Property

		Public Property PasswordPlainText() As String
			Get
				Return _PasswordPlainText
			End Get
			Set(ByVal Value As String)
				_PasswordPlainText = Value
				OnEncryptedDataChanged()
			End Set
		End Property

		Public Property SessionTimeoutInterval() As Long
			Get
				Return _SessionTimeoutInterval
			End Get
			Set(ByVal Value As Long)
				_SessionTimeoutInterval = Value
				OnEncryptedDataChanged()
			End Set
		End Property

		Public Property UserCannotChangePassword() As Boolean
			Get
				Return _UserCannotChangePassword
			End Get
			Set(ByVal Value As Boolean)
				_UserCannotChangePassword = Value
				OnEncryptedDataChanged()
			End Set
		End Property

		Public Property UserName() As String
			Get
				Return _UserName
			End Get
			Set(ByVal value As String)
				_UserName = value
				' A new name changes the stored hash, so the hash is rebuilt before listeners
				' re-encrypt the record.
				RecreateHash()
				OnEncryptedDataChanged()
			End Set
		End Property

		Public Property UseWindowsAuth() As Boolean
			Get
				Return _UseWindowsAuth
			End Get
			Set(ByVal Value As Boolean)
				_UseWindowsAuth = Value
				OnEncryptedDataChanged()
			End Set
		End Property

		Public Function IsDataValid() As Boolean
			' The record counts as valid when the stored hash equals either of two MD5 encodings
			' of the user name: the hex form from MD5Methods, or the one built from UTF-16 bytes
			' below.
			Return _Hash = MD5Methods.CreateMD5HashHex(_UserName) OrElse _Hash = CreateMD5HashUnicode(_UserName)
		End Function

		''' <summary>
		''' Hashes the UTF-16 bytes of the input and writes each byte as two lowercase hex digits;
		''' empty or Nothing input gives an empty string.
		''' </summary>
		Private Shared Function CreateMD5HashUnicode(ByVal input As String) As String
			Dim strHash As String
			If String.IsNullOrEmpty(input) Then
				strHash = String.Empty
			Else
				Using md5Hash As System.Security.Cryptography.MD5 = MD5.Create()
					Dim data As Byte() = System.Text.Encoding.Unicode.GetBytes(input)
					Dim hash As Byte() = md5Hash.ComputeHash(data)
					Dim sBuilder As New StringBuilder()
					For i As Integer = 0 To hash.Length - 1
						sBuilder.Append(hash(i).ToString("x2"))
					Next
					strHash = sBuilder.ToString()
				End Using
			End If
			Return strHash
		End Function

		''' <summary>
		''' Splits the decrypted text on | into 14 required fields, in the order ToEncryptedString
		''' writes them. Fields 14 and 15 are optional and stay False when absent. A missing field
		''' or an unparsable value throws, and the constructor catches the exception.
		''' </summary>
		Private Sub ParseString(ByVal DataString As String)
			Dim dataArray As String() = DataString.Split(New Char() {"|"c})
			' A record that ends in the field "Base64" holds the password and the earlier passwords in Base64, so that
			' they may contain "|" and ","; a record written before that holds them as typed.
			Dim InBase64 As Boolean = dataArray(dataArray.Length - 1) = "Base64"

			_PasswordPlainText = If(InBase64, FromBase64(dataArray(0)), dataArray(0))
			_IsAdministrator = Boolean.Parse(dataArray(1))
			_IsInactive = Boolean.Parse(dataArray(2))
			_IsPasswordSetToNeverExpire = Boolean.Parse(dataArray(3))
			_IsUserPwToBeChangedNextLogin = Boolean.Parse(dataArray(4))
			_IsDeactivationTimeSet = Boolean.Parse(dataArray(5))
			_DeactivationTime = Date.Parse(dataArray(6), System.Globalization.DateTimeFormatInfo.InvariantInfo)
			_IsSessionTimeoutSet = Boolean.Parse(dataArray(7))
			_SessionTimeoutInterval = Long.Parse(dataArray(8))
			_PasswordHistory = New List(Of String)()
			' Splitting an empty history field yields one empty string, so a record saved with no
			' history reads back with one empty entry.
			_PasswordHistory.AddRange(dataArray(9).Split(New Char() {","c}))
			If InBase64 Then _PasswordHistory = _PasswordHistory.ConvertAll(AddressOf FromBase64)
			_Hash = dataArray(10)
			_PasswordCreatedOn = Date.Parse(dataArray(11), System.Globalization.DateTimeFormatInfo.InvariantInfo)
			_UseWindowsAuth = Boolean.Parse(dataArray(12))
			_UserCannotChangePassword = Boolean.Parse(dataArray(13))

			If dataArray.Length > 14 Then
				_AlwaysAuditApp = Boolean.Parse(dataArray(14))
			End If
			If dataArray.Length > 15 Then
				_AlwaysAuditData = Boolean.Parse(dataArray(15))
			End If

		End Sub

		''' <summary>
		''' Uses UTF-8 encoding so that any character survives the round trip through FromBase64.
		''' </summary>
		Private Shared Function ToBase64(ByVal Text As String) As String
			Return Convert.ToBase64String(Encoding.UTF8.GetBytes(Text))
		End Function

		Private Shared Function FromBase64(ByVal Text As String) As String
			Return Encoding.UTF8.GetString(Convert.FromBase64String(Text))
		End Function

		Public Sub RecreateHash()
			' Only sets the field and raises no change event; ToEncryptedString recomputes the
			' hash from _UserName in any case.
			_Hash = MD5Methods.CreateMD5HashHex(_UserName)
		End Sub

		'NOTE: the order the data is converted to strings here MUST be the order the strings are parsed into their properties
		Public Function ToEncryptedString() As String
			' Fields are joined with |. The password and each history entry are Base64 encoded so
			' that neither can contain | or a comma, and dates use the invariant format that
			' ParseString expects. The trailing Base64 marker tells ParseString to decode those
			' fields.
			Dim dataBuilder As New StringBuilder()

			dataBuilder.Append(ToBase64(_PasswordPlainText))
			dataBuilder.Append("|"c)
			dataBuilder.Append(_IsAdministrator.ToString)
			dataBuilder.Append("|"c)
			dataBuilder.Append(_IsInactive.ToString)
			dataBuilder.Append("|"c)
			dataBuilder.Append(_IsPasswordSetToNeverExpire.ToString)
			dataBuilder.Append("|"c)
			dataBuilder.Append(_IsUserPwToBeChangedNextLogin.ToString)
			dataBuilder.Append("|"c)
			dataBuilder.Append(_IsDeactivationTimeSet.ToString)
			dataBuilder.Append("|"c)
			dataBuilder.Append(_DeactivationTime.ToString(System.Globalization.DateTimeFormatInfo.InvariantInfo))
			dataBuilder.Append("|"c)
			dataBuilder.Append(_IsSessionTimeoutSet.ToString)
			dataBuilder.Append("|"c)
			dataBuilder.Append(_SessionTimeoutInterval.ToString)
			dataBuilder.Append("|"c)
			For Each s As String In _PasswordHistory
				dataBuilder.Append(ToBase64(s))
				dataBuilder.Append(","c)
			Next
			' Removes the comma after the last history entry; an empty history writes nothing
			' between its separators.
			If _PasswordHistory.Count > 0 Then dataBuilder.Length = dataBuilder.Length - 1

			dataBuilder.Append("|"c)
			dataBuilder.Append(MD5Methods.CreateMD5HashHex(_UserName))
			dataBuilder.Append("|"c)
			dataBuilder.Append(_PasswordCreatedOn.ToString(System.Globalization.DateTimeFormatInfo.InvariantInfo))
			dataBuilder.Append("|"c)
			dataBuilder.Append(_UseWindowsAuth.ToString)
			dataBuilder.Append("|"c)
			dataBuilder.Append(_UserCannotChangePassword.ToString)
			dataBuilder.Append("|"c)
			dataBuilder.Append(_AlwaysAuditApp.ToString)
			dataBuilder.Append("|"c)
			dataBuilder.Append(_AlwaysAuditData.ToString)
			dataBuilder.Append("|Base64")
			Return _Cipher.Encrypt(dataBuilder.ToString)
		End Function

	End Class
#End Region

End Class
End Namespace
