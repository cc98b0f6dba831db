-- Makes 07.PFMEARatingVer4.mdb (CN7): the older per-record severity and cause ratings.
CREATE TABLE SevRatingVer4 (
    FMRecordID INTEGER,
    SRating INTEGER
);

CREATE TABLE CauseRatingVer4 (
    CauseRecordID INTEGER,
    FMRecordID INTEGER,
    ORating INTEGER,
    dRating INTEGER,
    NewORating INTEGER,
    NewDRating INTEGER
);
