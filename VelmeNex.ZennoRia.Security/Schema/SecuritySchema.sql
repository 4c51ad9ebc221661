-- The security tables and views in SQLite's dialect (SQL Server is not available here). Derived from the business
-- objects' field lists: identity keys, text compared without regard to case (as SQL Server's default collation does),
-- and NOT NULL columns with the defaults a new row needs. Run once on a new database file.
CREATE TABLE SFSProjects (
    sproj_pk INTEGER PRIMARY KEY AUTOINCREMENT,
    sproj_Name NVARCHAR(500) COLLATE NOCASE NOT NULL DEFAULT '',
    sproj_Description TEXT COLLATE NOCASE NOT NULL DEFAULT '',
    sproj_SecurityKey NVARCHAR(30) COLLATE NOCASE NOT NULL DEFAULT '',
    sproj_CreatedAt DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
    sproj_Version INT NOT NULL DEFAULT 0);
CREATE TABLE SFSPreferences (
    sp_pk INTEGER PRIMARY KEY AUTOINCREMENT,
    sp_sproj_pk INT NOT NULL DEFAULT 0,
    sp_WaitTimeAfterLoginFailure BIGINT NOT NULL DEFAULT 0,
    sp_MaxInvalidLoginAttempts INT NOT NULL DEFAULT 0,
    sp_MaxInvalidLoginAttemptsTime BIGINT NOT NULL DEFAULT 0,
    sp_PwMinAge BIGINT NOT NULL DEFAULT 0,
    sp_PwMaxAge BIGINT NOT NULL DEFAULT 0,
    sp_PwMaxLength INT NOT NULL DEFAULT 0,
    sp_PwMinLength INT NOT NULL DEFAULT 0,
    sp_PwAreComplex BIT NOT NULL DEFAULT 0,
    sp_PwBeforeRepeat INT NOT NULL DEFAULT 0,
    sp_SessionTimeout BIGINT NOT NULL DEFAULT 0,
    sp_AllowWindowsAuth BIT NOT NULL DEFAULT 0,
    sp_Version INT NOT NULL DEFAULT 0);
CREATE TABLE SFSUsers (
    us_pk INTEGER PRIMARY KEY AUTOINCREMENT,
    us_sproj_pk INT NOT NULL DEFAULT 0,
    us_Username NVARCHAR(25) COLLATE NOCASE NOT NULL,
    us_Data TEXT NOT NULL DEFAULT '',
    us_FirstName NVARCHAR(50) COLLATE NOCASE NOT NULL DEFAULT '',
    us_MiddleName NVARCHAR(50) COLLATE NOCASE NOT NULL DEFAULT '',
    us_LastName NVARCHAR(50) COLLATE NOCASE NOT NULL DEFAULT '',
    us_DisplayName NVARCHAR(100) COLLATE NOCASE NOT NULL DEFAULT '',
    us_Version INT NOT NULL DEFAULT 0,
    us_CreatedBy INT NOT NULL DEFAULT 0,
    us_CreatedAt DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP);
CREATE TABLE SFSRoles (
    rl_pk INTEGER PRIMARY KEY AUTOINCREMENT,
    rl_sproj_pk INT NOT NULL DEFAULT 0,
    rl_Role NVARCHAR(255) COLLATE NOCASE NOT NULL,
    rl_Description TEXT COLLATE NOCASE NOT NULL DEFAULT '',
    rl_Version INT NOT NULL DEFAULT 0,
    rl_AlwaysAuditApp BIT NOT NULL DEFAULT 0,
    rl_AlwaysAuditData BIT NOT NULL DEFAULT 0,
    rl_CreatedBy INT NOT NULL DEFAULT 0,
    rl_CreatedAt DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP);
CREATE TABLE SFSPermissions (
    pm_pk INTEGER PRIMARY KEY AUTOINCREMENT,
    pm_sproj_pk INT NOT NULL DEFAULT 0,
    pm_Key NVARCHAR(50) COLLATE NOCASE NOT NULL,
    pm_Description TEXT COLLATE NOCASE NOT NULL DEFAULT '',
    pm_Category NVARCHAR(50) COLLATE NOCASE NOT NULL DEFAULT '',
    pm_DontAllowReadOnly BIT NOT NULL DEFAULT 0,
    pm_BlockedAction INT NOT NULL DEFAULT 0,
    pm_BlockedMsgOrKey NVARCHAR(1000) COLLATE NOCASE NOT NULL DEFAULT '',
    pm_AlwaysAuditApp BIT NOT NULL DEFAULT 0,
    pm_AlwaysAuditData BIT NOT NULL DEFAULT 0,
    pm_Version INT NOT NULL DEFAULT 0,
    pm_CreatedBy INT NOT NULL DEFAULT 0,
    pm_CreatedAt DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP);
CREATE TABLE SFSUsersXRoles (
    ur_pk INTEGER PRIMARY KEY AUTOINCREMENT,
    ur_us_pk INT NOT NULL,
    ur_rl_pk INT NOT NULL,
    ur_CreatedBy INT NOT NULL DEFAULT 0,
    ur_CreatedAt DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP);
CREATE TABLE SFSUsersXPermissions (
    up_pk INTEGER PRIMARY KEY AUTOINCREMENT,
    up_us_pk INT NOT NULL,
    up_pm_pk INT NOT NULL,
    up_Action INT NOT NULL DEFAULT 0,
    up_Restriction INT NOT NULL DEFAULT 0,
    up_AlwaysAuditApp BIT NOT NULL DEFAULT 0,
    up_AlwaysAuditData BIT NOT NULL DEFAULT 0,
    up_CreatedBy INT NOT NULL DEFAULT 0,
    up_CreatedAt DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP);
CREATE TABLE SFSRolesXPermissions (
    rp_pk INTEGER PRIMARY KEY AUTOINCREMENT,
    rp_rl_pk INT NOT NULL,
    rp_pm_pk INT NOT NULL,
    rp_Action INT NOT NULL DEFAULT 0,
    rp_Restriction INT NOT NULL DEFAULT 0,
    rp_AlwaysAuditApp BIT NOT NULL DEFAULT 0,
    rp_AlwaysAuditData BIT NOT NULL DEFAULT 0,
    rp_CreatedAt DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
    rp_CreatedBy INT NOT NULL DEFAULT 0);
CREATE TABLE SFSRestrictions (
    rs_pk INTEGER PRIMARY KEY AUTOINCREMENT,
    rs_sproj_pk INT NOT NULL DEFAULT 0,
    rs_Name NVARCHAR(255) COLLATE NOCASE NOT NULL,
    rs_Description TEXT COLLATE NOCASE NOT NULL DEFAULT '',
    rs_CreatedBy INT NOT NULL DEFAULT 0,
    rs_CreatedAt DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
    rs_Version INT NOT NULL DEFAULT 0);
CREATE TABLE SFSRestrictionItems (
    ri_pk INTEGER PRIMARY KEY AUTOINCREMENT,
    ri_rs_pk INT NOT NULL,
    ri_Action INT NOT NULL DEFAULT 0,
    ri_DaysOfWeek INT NOT NULL DEFAULT 0,
    ri_StartTime INT NOT NULL DEFAULT 0,
    ri_EndTime INT NOT NULL DEFAULT 0,
    ri_Workstation NVARCHAR(255) COLLATE NOCASE NOT NULL DEFAULT '',
    ri_CreatedBy INT NOT NULL DEFAULT 0,
    ri_CreatedAt DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
    ri_Version INT NOT NULL DEFAULT 0);
-- A deleted restriction set takes its items with it, and the assignments that named it are left with none (0).
CREATE TRIGGER SFSRestrictionsDeleted AFTER DELETE ON SFSRestrictions
BEGIN
    DELETE FROM SFSRestrictionItems WHERE ri_rs_pk = OLD.rs_pk;
    UPDATE SFSUsersXPermissions SET up_Restriction = 0 WHERE up_Restriction = OLD.rs_pk;
    UPDATE SFSRolesXPermissions SET rp_Restriction = 0 WHERE rp_Restriction = OLD.rs_pk;
END;
-- A user's own permission assignments, one row per restriction item of the assigned restriction set.
-- ri_Action is NULL when the assignment has no restriction item (the business objects read it as Nothing);
-- the other ri_* columns are then 0 or '', since their typed properties do not accept NULL.
CREATE VIEW SFSUserPermissionInfo AS
    SELECT up.up_us_pk AS us_pk, pm.pm_pk, pm.pm_Key, up.up_Action, pm.pm_BlockedMsgOrKey, pm.pm_BlockedAction,
           ri.ri_Action, COALESCE(ri.ri_DaysOfWeek, 0) AS ri_DaysOfWeek, COALESCE(ri.ri_StartTime, 0) AS ri_StartTime,
           COALESCE(ri.ri_EndTime, 0) AS ri_EndTime, COALESCE(ri.ri_Workstation, '') AS ri_Workstation
    FROM SFSUsersXPermissions up
    INNER JOIN SFSPermissions pm ON pm.pm_pk = up.up_pm_pk
    LEFT JOIN SFSRestrictionItems ri ON ri.ri_rs_pk = up.up_Restriction;
-- The permissions a user holds through his roles, one row per role and restriction item (ri_* as above).
CREATE VIEW SFSUserRolePermissionInfo AS
    SELECT ur.ur_us_pk AS us_pk, rl.rl_pk, rl.rl_Role, pm.pm_pk, pm.pm_Key, rp.rp_Action, pm.pm_BlockedMsgOrKey,
           pm.pm_BlockedAction, ri.ri_Action, COALESCE(ri.ri_DaysOfWeek, 0) AS ri_DaysOfWeek,
           COALESCE(ri.ri_StartTime, 0) AS ri_StartTime, COALESCE(ri.ri_EndTime, 0) AS ri_EndTime,
           COALESCE(ri.ri_Workstation, '') AS ri_Workstation
    FROM SFSUsersXRoles ur
    INNER JOIN SFSRoles rl ON rl.rl_pk = ur.ur_rl_pk
    INNER JOIN SFSRolesXPermissions rp ON rp.rp_rl_pk = rl.rl_pk
    INNER JOIN SFSPermissions pm ON pm.pm_pk = rp.rp_pm_pk
    LEFT JOIN SFSRestrictionItems ri ON ri.ri_rs_pk = rp.rp_Restriction;
