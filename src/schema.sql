CREATE TABLE IF NOT EXISTS SiteLocations (
    SiteID integer PRIMARY KEY,
    InTransitKey varchar(200) NOT NULL
);
