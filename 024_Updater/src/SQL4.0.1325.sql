-- Database update to v4.0.1325: the repository records its new version.
UPDATE SETTING SET DBVERSION = '4.0.1325'
GO
