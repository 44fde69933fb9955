-- Creates the Melranex server database (run by setupStatus through SMO on master; the setup
-- replaces the folder C:\DVPro Data\DB with the chosen repository's DB folder). The logical
-- file names DVPro and DVPro_log are the ones the restore relocates.
CREATE DATABASE [DVPro] ON PRIMARY
  (NAME = N'DVPro', FILENAME = N'C:\DVPro Data\DB\DVPro.mdf')
LOG ON
  (NAME = N'DVPro_log', FILENAME = N'C:\DVPro Data\DB\DVPro_log.ldf')
GO
