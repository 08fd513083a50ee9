-- The patients the tests use: two that share a mobile and a date of birth, one with an account already.
INSERT INTO PATIENT (PT_NO, PTC_TITLE, PTC_PTNAME, PTC_SEX, PTD_DOB, PTC_MOBILE, PTC_EMAIL, PTC_CIVILCARDNO,
        PTC_LOADD1, PTC_LOADD2, PTC_LOADD3, PTC_LOADD4, PTC_LOPIN) VALUES
    ('DH000101', 'Mr.', 'JOHN SMITH', 'MALE', '1980-05-14', '971501234567', 'John.Smith@Example.com', '784-1980-1234567-1',
        'Villa 12', 'Street 4', NULL, 'Dubai', '12345'),
    ('DH000102', 'Mrs.', 'MARY SMITH', 'FEMALE', '1980-05-14', '971501234567', NULL, NULL,
        'Villa 12', NULL, NULL, NULL, NULL),
    ('DH000103', 'Ms.', 'ANNA LEE', 'FEMALE', '1992-11-02', '971509876543', 'anna@example.com', NULL,
        NULL, NULL, NULL, NULL, NULL);
INSERT INTO PORTAL_USER (PUC_USERNAME, PUC_PASSWORD, PUC_DISPLAYNAME, PUC_EMAIL, PUC_MOBILE, PT_NO, PUC_ACTIVATIONID)
    VALUES ('annalee', 'secret', 'Anna L', 'anna@example.com', '971509876543', 'DH000103', 'a0');
INSERT INTO PATIENT (PT_NO, PTC_TITLE, PTC_PTNAME, PTC_SEX, PTD_DOB, PTC_MOBILE, PTC_EMAIL) VALUES
    ('DH000104', 'Mr.', 'OMAR ALI', 'MALE', '1975-01-20', '971504000004', 'omar@example.com'),
    ('DH000105', 'Mr.', 'RAVI NAIR', 'MALE', '1988-03-03', '971504000005', 'ravi@example.com'),
    ('DH000106', 'Ms.', 'SARA KHAN', 'FEMALE', '1999-07-07', '971504000006', 'sara@example.com'),
    ('DH000107', 'Mr.', 'LI WEI', 'MALE', '1970-12-12', '971504000007', 'li@example.com');
