-- Stand-in for Parameter.mdb (Access, Jet 4.0): the build turns this into an SQLite file of that
-- name next to the exe. One row per device; the ports are those of the device stand-ins
-- (stubs/Geraete) on this machine.
CREATE TABLE [GCU73] ([IP] TEXT, [Port] INTEGER, [Kennung] TEXT);
CREATE TABLE [GCU64-50] ([IP] TEXT, [Port] INTEGER, [Kennung] TEXT);
CREATE TABLE [KL60] ([IP] TEXT, [Port] INTEGER, [Kennung] TEXT);
CREATE TABLE [IND560] ([IP] TEXT, [Port] INTEGER);
CREATE TABLE [FAZ_5] ([IP] TEXT, [Port] INTEGER);
CREATE TABLE [FAZ_15] ([IP] TEXT, [Port] INTEGER, [Kennung] TEXT);
CREATE TABLE [FAZ_Mettler] ([IP] TEXT, [Port] INTEGER, [Adresse] TEXT);
INSERT INTO [GCU73] VALUES ('127.0.0.1', 10001, '1');
INSERT INTO [GCU64-50] VALUES ('127.0.0.1', 10002, '5');
INSERT INTO [KL60] VALUES ('127.0.0.1', 10003, 'KL1');
INSERT INTO [IND560] VALUES ('127.0.0.1', 10004);
INSERT INTO [FAZ_5] VALUES ('127.0.0.1', 10005);
INSERT INTO [FAZ_15] VALUES ('127.0.0.1', 10006, NULL);
INSERT INTO [FAZ_Mettler] VALUES ('127.0.0.1', 10007, 'A');
