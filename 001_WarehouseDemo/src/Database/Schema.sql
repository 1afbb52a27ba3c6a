-- The tag database named by the SQLDataSource setting: one row per tag UID (EPC hex) with its
-- description and the pictures the main window shows. Images are stored as encoded image files.
CREATE TABLE TagAssociation (
    UID nvarchar(32) NOT NULL PRIMARY KEY,
    Description nvarchar(100),
    CardDescription nvarchar(100),
    Image image,
    ImageSelected image
);
