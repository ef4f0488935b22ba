-- Stand-in for the shop's SQL Server database: the tables and columns that TELDAFEN's SQL names,
-- in PostgreSQL 15. SQL Server's bit column EcdJata is boolean here; RegInt and EnvInt are bigint, read
-- and written as Long.

-- SQL Server compares a character column with a number by converting the text (frmMain compares
-- A.PctWrtTime, hhmmss, with 090000-style numbers); this cast gives PostgreSQL the same.
Create Cast (varchar As integer) With InOut As Implicit;
Set Role teldafen;

Create Table LogOn (LogID varchar(10), LogPsnKey integer, LogPwd varchar(20), LogSel10 integer Default 0);
Create Table PsnCode (PcdKey integer, PcdNo integer, PcdName varchar(30));
Create Table LogOns (LgsPsnKey integer, LgsPwd varchar(120));
Create Table Manage (MngPsnKey integer, MngMnuID varchar(20), MngMnuAll integer Default 0, MngMnuView integer Default 0,
    MngPrint integer Default 0, MngKyolje integer Default 0);

Create Table MdoRegistry (RegKey varchar(50), RegInt bigint, RegChar varchar(50), RegText text,
    RegSss1 integer, RegSss2 integer, RegSss3 integer, RegSss4 integer, RegSss5 integer);
Create Table MdoKorea (Like MdoRegistry);
Create Table WelderixEnvironment (EnvID varchar(20), EnvKey varchar(50), EnvInt bigint, EnvChar varchar(50), EnvText text,
    EnvSss1 integer, EnvSss2 integer, EnvSss3 integer, EnvSss4 integer, EnvSss5 integer);

Create Table ExtCode (EcdKey integer, EcdIO integer, EcdNo bigint, EcdName varchar(30), EcdJata boolean Default false);
Create Table GdsCode (GcdKey integer, GcdNo integer, GcdBarcode varchar(20), GcdName varchar(40), GcdKyg varchar(20),
    GcdBmn1Key integer, GcdBmn2Key integer, GcdBmn3Key integer);
Create Table BmnView (BviID varchar(10), BviIO integer, BviNo bigint, BviSel1 integer);

-- The sales tables are split by month: PanChit<yymm> holds the receipts, PanGods<yymm> their lines.
-- Select CreatePanTables('2612') creates the pair for December 2026 when it is missing.
Create Function CreatePanTables(yymm text) Returns void Language plpgsql As $$
Begin
    Execute format('Create Table If Not Exists PanChit%s (PctYear integer, PctMon integer, PctDay integer, PctChtNo integer,
        PctWrtTime varchar(6), PctPosNo integer, PctPsnKey integer)', yymm);
    Execute format('Create Table If Not Exists PanGods%s (PcgYear integer, PcgMon integer, PcgDay integer, PcgChtNo integer,
        PcgSeqNo integer, PcgGdsKey integer, PcgSu numeric(12,2), PcgDanga numeric(14,2), PcgGum numeric(16,2))', yymm);
End $$;
