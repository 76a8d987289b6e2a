-- The navigation tree's nodes: password lists and folders. ParentID 0 is the root.
CREATE TABLE PasswordLists (
    PasswordListID INTEGER PRIMARY KEY,
    ParentID INTEGER NOT NULL DEFAULT 0,
    Name TEXT NOT NULL,
    IsFolder INTEGER NOT NULL DEFAULT 0,
    PropagatePermissions INTEGER NOT NULL DEFAULT 0,
    TreePath TEXT NOT NULL DEFAULT '',
    ExpandStatus TEXT NOT NULL DEFAULT ''
);
CREATE TABLE Users (
    UserID TEXT PRIMARY KEY,
    FirstName TEXT NOT NULL,
    Surname TEXT NOT NULL,
    EmailAddress TEXT NOT NULL
);
CREATE TABLE Permissions (
    PasswordListID INTEGER NOT NULL,
    UserID TEXT NOT NULL,
    PRIMARY KEY (PasswordListID, UserID)
);
CREATE TABLE FolderAccess (
    PasswordListID INTEGER NOT NULL,
    UserID TEXT NOT NULL,
    PRIMARY KEY (PasswordListID, UserID)
);
CREATE TABLE Auditing (
    AuditID INTEGER PRIMARY KEY,
    DateTime TEXT NOT NULL,
    UserID TEXT,
    Activity TEXT NOT NULL,
    Description TEXT NOT NULL,
    PasswordListID INTEGER NOT NULL,
    PasswordID INTEGER NOT NULL
);
