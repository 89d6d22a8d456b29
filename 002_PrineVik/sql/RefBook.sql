-- A reference phone book table, named by a DataBases row's RefTable. RefSearch looks callers up
-- by CompletePhoneNumber, then by the raw PhoneNumber.
CREATE TABLE IF NOT EXISTS RefContacts (
    PhoneNumber NVARCHAR(50),
    CompletePhoneNumber NVARCHAR(50),
    FirstName NVARCHAR(255),
    LastName NVARCHAR(255),
    Company NVARCHAR(255)
);
