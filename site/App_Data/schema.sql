-- The blood bank's database, applied by the program when its database holds no table yet.
CREATE TABLE BloodBags (
    BagNo TEXT NOT NULL COLLATE NOCASE,
    BleedingID TEXT COLLATE NOCASE,
    Component TEXT COLLATE NOCASE,
    BaggingDate DATETIME,
    ExpiryTime DATETIME,
    BloodVolume REAL,
    AdditionalInfo TEXT COLLATE NOCASE,
    HoCode TEXT NOT NULL,
    -- S while in stock, then D (Damaged), U (Unuseful) or E (Expired)
    Status TEXT NOT NULL DEFAULT 'S',
    StatusRemark TEXT
);

CREATE TABLE UserMenuRights (
    HoCode TEXT NOT NULL,
    UserCode TEXT NOT NULL,
    Module TEXT NOT NULL,
    CMENU_UNIQUEID TEXT NOT NULL
);

CREATE TABLE HospitalSettings (
    HoCode TEXT PRIMARY KEY,
    -- 1 when a discard reason must be typed
    RemarkRequired INTEGER NOT NULL DEFAULT 0
);

-- The signed-in user of web.config may mark bags; the hospital needs no discard reason.
INSERT INTO UserMenuRights VALUES ('H01', 'U01', 'BB', 'EXPIRY MARKING');
INSERT INTO HospitalSettings VALUES ('H01', 0);
