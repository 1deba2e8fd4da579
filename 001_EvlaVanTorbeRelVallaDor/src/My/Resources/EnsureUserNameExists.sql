-- Makes sure the account <username> has a system user row.
IF NOT EXISTS (SELECT 1 FROM dbo._CCC_SystemUser WHERE UserName = '<username>')
BEGIN
    INSERT INTO dbo._CCC_SystemUser (SystemUserID, UserName, IsFixed, IsLockedOut, FailedLoginAttempts, CreatedBy, CreatedDate, LastModifiedBy, LastModifiedDate)
    VALUES (NEWID(), '<username>', 0, 0, 0, '<username>', GETDATE(), '<username>', GETDATE())
END
