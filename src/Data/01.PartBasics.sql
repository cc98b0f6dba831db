-- Makes 01.PartBasics.mdb (CN1): the organisation and the parts.
CREATE TABLE org (
    orgname TEXT,
    add1 TEXT,
    add2 TEXT
);
INSERT INTO org (orgname, add1, add2) VALUES ('Replace this text with Your Company Name', 'Replace this text with Your Address (Line1)', 'Replace this text with Your Address (Line2)');

CREATE TABLE PartBasicData (
    AutoRecordNo INTEGER PRIMARY KEY AUTOINCREMENT,
    PartID TEXT COLLATE NOCASE,
    PlantLocation TEXT,
    Customer TEXT,
    custPlantLocation TEXT,
    PartName TEXT,
    PartNo TEXT,
    Model TEXT,
    ModelYear TEXT,
    Platform TEXT,
    DrgNo TEXT,
    DrgRevNo TEXT,
    Keydate DATETIME,
    Origindate DATETIME,
    F1 TEXT,
    F2 TEXT,
    F3 TEXT,
    intPartNo TEXT
);
