''' <summary>The help topics the security windows ask for through SecurityBasics.RequestSecurityHelp.</summary>
Public Enum SecurityHelpTopics
    Overview
    Users
    Roles
    Restrictions
    PasswordChangeDialog
    RoleCopyDialog
    UserMaint_CopySettingsDialog
End Enum
