-- Stand-in for Optima's company database (SQL Server), in PostgreSQL: the tables and columns that
-- the program and the stand-in of its business objects use. Text columns are citext, so that = and
-- LIKE ignore letter case; the operator + joins text, as the program's SQL does.
CREATE EXTENSION IF NOT EXISTS citext;
DO $$ BEGIN
  CREATE OPERATOR + (LEFTARG = text, RIGHTARG = text, FUNCTION = textcat);
EXCEPTION WHEN duplicate_function THEN NULL;
END $$;
CREATE SCHEMA IF NOT EXISTS cdn;
CREATE TABLE IF NOT EXISTS cdn.DaneBinarne (DAB_DABId serial PRIMARY KEY, DAB_Nazwa citext, DAB_NazwaPliku citext,
  DAB_RozmiarWartosci int, DAB_Wartosc bytea);
CREATE TABLE IF NOT EXISTS cdn.DefAtrybuty (DeA_DeAId serial PRIMARY KEY, DeA_Kod citext, DeA_Nazwa citext, DeA_Typ int,
  DeA_Format int, DeA_Nieaktywny int DEFAULT 0);
CREATE TABLE IF NOT EXISTS cdn.Towary (Twr_TwrId serial PRIMARY KEY, Twr_Kod citext);
CREATE TABLE IF NOT EXISTS cdn.TwrAtrybuty (TwA_TwAId serial PRIMARY KEY, TwA_TwrId int, TwA_DeAId int, TwA_DABID int);
CREATE TABLE IF NOT EXISTS cdn.TwrGrupyAtrybuty (TwGA_TwGAId serial PRIMARY KEY, TwGA_TwrGId int, TwGA_DABID int);
CREATE TABLE IF NOT EXISTS cdn.DaneBinarneLinki (DBL_DBLId serial PRIMARY KEY, DBL_ObiTyp citext, DBL_ObiId int, DBL_DABID int,
  DBL_NazwaPliku citext, DBL_Sciezka citext, DBL_WBazie int, DBL_Typ int, DBL_FileMode int);
CREATE TABLE IF NOT EXISTS cdn.Producenci (Prd_PrdId serial PRIMARY KEY, Prd_Kod citext, Prd_Nazwa citext, Prd_Logo int);
CREATE TABLE IF NOT EXISTS cdn.Marki (Mrk_MrkId serial PRIMARY KEY, Mrk_Kod citext, Mrk_Nazwa citext, Mrk_Logo int);
CREATE TABLE IF NOT EXISTS cdn.eSklepStanowiska (ESS_ESSId serial PRIMARY KEY, ESS_Kod citext, ESS_Nazwa citext,
  ESS_DaneFirmyLogo int);
