-- The licence table that Enter_License reads and updates; guidd, guidc and guids hold LicenseCrypt codes.
CREATE TABLE mgmlog (
    id serial PRIMARY KEY,
    guid text,
    guidd text,
    guidc text,
    guids text,
    lastl text
);
