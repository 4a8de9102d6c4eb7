-- The table that Exceptions.Exception.LogException writes to when LogMode is Database.
CREATE TABLE ExceptionLog (
    LoggedAt DATETIME NOT NULL,
    Severity VARCHAR(20) NOT NULL,
    ClassName VARCHAR(255) NOT NULL,
    MethodName VARCHAR(255) NOT NULL,
    Message TEXT NOT NULL
);
