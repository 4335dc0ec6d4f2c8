-- Creates the program's database. The first-run code runs every file of "SQL Scripts" whose name
-- holds "1" against master (then every file against the new database, so this one must do nothing
-- when the database exists). The two file names are the program's preset paths
-- (g_strPresetDBFilePath, g_strPresetDBLogPath), which it replaces with the paths the user chose.
IF NOT EXISTS (SELECT [name] FROM master..sysdatabases WHERE [name] = 'CyrofenQuotationSystem')
CREATE DATABASE [CyrofenQuotationSystem]
ON PRIMARY (NAME = 'CyrofenQuotationSystem', FILENAME = 'C:\Program Files (x86)\Microsoft SQL Server\MSSQL.1\MSSQL\DATA\CyrofenQuotationSystem.mdf')
LOG ON (NAME = 'CyrofenQuotationSystem_log', FILENAME = 'C:\Program Files (x86)\Microsoft SQL Server\MSSQL.1\MSSQL\DATA\CyrofenQuotationSystem.ldf');
