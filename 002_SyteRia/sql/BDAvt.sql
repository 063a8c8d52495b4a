-- BDAvt: base tables, views and start rows the programs need before claActBDAvt upgrades the database
CREATE TABLE AvtVersion (
  AvtVersion_Vector char(100))
GO
CREATE TABLE AvtPrm (
  AvtPrm_Cve char(4),
  AvtPrm_Nom char(80),
  AvtPrm_Dom char(80),
  AvtPrm_Col char(80),
  AvtPrm_Ciu char(80),
  AvtPrm_Rfc char(15),
  AvtPrm_Tc decimal(18,4),
  AvtPrm_VecAvt char(100),
  AvtPrm_Loc char(3),
  AvtPrm_NomLoc char(80),
  AvtPrm_Url char(80),
  AvtPrm_VecSup char(20),
  AvtPrm_VecTit char(100),
  AvtPrm_UltFec datetime,
  AvtPrm_Iva decimal(18,4),
  AvtPrm_Inc char(1),
  AvtPrm_Iv2 decimal(18,4),
  AvtPrm_In2 char(1))
GO
CREATE TABLE AvtLoc (
  AvtLoc_Cve char(3),
  AvtLoc_Des char(80),
  AvtLoc_Url char(80),
  AvtLoc_Emp char(80),
  AvtLoc_Dom char(80),
  AvtLoc_Col char(80),
  AvtLoc_Ciu char(80),
  AvtLoc_Rfc char(15),
  AvtLoc_Iva decimal(18,4),
  AvtLoc_Inc char(1),
  AvtLoc_VecSup char(20))
GO
CREATE TABLE AvtCta (
  AvtCta_Hor char(4),
  AvtCta_Fec datetime,
  AvtCta_Pos char(2),
  AvtCta_Cta char(6),
  AvtCta_Not int,
  AvtCta_Per int,
  AvtCta_Nma char(6),
  AvtCta_Mea char(4),
  AvtCta_Met char(4),
  AvtCta_Cla char(1),
  AvtCta_Car decimal(18,4),
  AvtCta_Iva decimal(18,4),
  AvtCta_Cob decimal(18,4),
  AvtCta_Cam decimal(18,4),
  AvtCta_Cli char(8),
  AvtCta_Pen char(6),
  AvtCta_Caj char(4),
  AvtCta_Fol char(6),
  AvtCta_Loc char(1),
  AvtCta_Hco char(4),
  AvtCta_Reg char(5),
  AvtCta_Ptr char(5),
  AvtCta_Trf char(1),
  AvtCta_Ct2 char(6))
GO
CREATE TABLE AvtPlu (
  AvtPlu_Plu char(5),
  AvtPlu_Hor char(4),
  AvtPlu_Fec datetime,
  AvtPlu_Pos char(2),
  AvtPlu_Cta char(6),
  AvtPlu_Not char(1),
  AvtPlu_Qty char(1),
  AvtPlu_Vod char(1),
  AvtPlu_Noc char(12),
  AvtPlu_Can decimal(18,4),
  AvtPlu_Imp decimal(18,4),
  AvtPlu_Des decimal(18,4),
  AvtPlu_Mea char(4),
  AvtPlu_Meo char(4),
  AvtPlu_Loc char(1),
  AvtPlu_Ger char(4),
  AvtPlu_Pro decimal(18,4),
  AvtPlu_Reg char(5),
  AvtPlu_Ptr char(5),
  AvtPlu_Nol char(24),
  AvtPlu_Cancel char(4))
GO
CREATE TABLE AvtPlus (
  AvtPlus_Plu char(5),
  AvtPlus_Hor char(4),
  AvtPlus_Fec datetime,
  AvtPlus_Pos char(2),
  AvtPlus_Cta char(6),
  AvtPlus_Not char(1),
  AvtPlus_Qty char(1),
  AvtPlus_Vod char(1),
  AvtPlus_Noc char(12),
  AvtPlus_Can decimal(18,4),
  AvtPlus_Imp decimal(18,4),
  AvtPlus_Des decimal(18,4),
  AvtPlus_Mea char(4),
  AvtPlus_Meo char(4),
  AvtPlus_Loc char(1),
  AvtPlus_Ger char(4),
  AvtPlus_Pro decimal(18,4),
  AvtPlus_Reg char(5),
  AvtPlus_Ptr char(5),
  AvtPlus_Nol char(24),
  AvtPlus_Cancel char(4))
GO
CREATE TABLE AvtVod (
  AvtVod_Plu char(5),
  AvtVod_Hor char(4),
  AvtVod_Fec datetime,
  AvtVod_Pos char(2),
  AvtVod_Cta char(6),
  AvtVod_Not char(1),
  AvtVod_Qty char(1),
  AvtVod_Vod char(1),
  AvtVod_Noc char(12),
  AvtVod_Can decimal(18,4),
  AvtVod_Imp decimal(18,4),
  AvtVod_Des decimal(18,4),
  AvtVod_Mea char(4),
  AvtVod_Meo char(4),
  AvtVod_Loc char(1),
  AvtVod_Ger char(4),
  AvtVod_Pro decimal(18,4),
  AvtVod_Rcd char(5),
  AvtVod_Ptr char(5),
  AvtVod_Nol char(24))
GO
CREATE TABLE AvtTrf (
  AvtTrf_Hor char(4),
  AvtTrf_Fec datetime,
  AvtTrf_Pos char(2),
  AvtTrf_Cta char(6),
  AvtTrf_Not int,
  AvtTrf_Per int,
  AvtTrf_Nma char(6),
  AvtTrf_Mea char(4),
  AvtTrf_Meo char(4),
  AvtTrf_Cla char(1),
  AvtTrf_Car decimal(18,4),
  AvtTrf_Iva decimal(18,4),
  AvtTrf_Cob decimal(18,4),
  AvtTrf_Cam decimal(18,4),
  AvtTrf_Cli char(8),
  AvtTrf_Pen char(6),
  AvtTrf_Caj char(4),
  AvtTrf_Fol char(6),
  AvtTrf_Loc char(1),
  AvtTrf_Hco char(4),
  AvtTrf_Reg char(5),
  AvtTrf_Ptr char(5),
  AvtTrf_Trf char(1),
  AvtTrf_Ct2 char(6),
  AvtTrf_Imp decimal(18,4))
GO
CREATE TABLE AvtCat (
  AvtCat_Plu char(5),
  AvtCat_Nol char(24),
  AvtCat_Noc char(12),
  AvtCat_Pr1 decimal(18,4),
  AvtCat_Pr2 decimal(18,4),
  AvtCat_Pr3 decimal(18,4),
  AvtCat_Url char(80))
GO
CREATE TABLE AvtCpc (
  AvtCpc_Plu char(5),
  AvtCpc_Nol char(24),
  AvtCpc_Noc char(12),
  AvtCpc_Pr1 decimal(18,4),
  AvtCpc_Pr2 decimal(18,2),
  AvtCpc_Pr3 decimal(18,2),
  AvtCpc_Url char(80))
GO
CREATE TABLE AvtEmp (
  AvtEmp_Cve char(4),
  AvtEmp_Nol char(40),
  AvtEmp_Noc char(12),
  AvtEmp_Aut char(4))
GO
CREATE TABLE AvtCli (
  AvtCli_Cve char(8),
  AvtCli_Nol char(40),
  AvtCli_Dom char(40),
  AvtCli_Col char(40),
  AvtCli_Ciu char(40))
GO
CREATE TABLE AvtTip (
  AvtTip_Cve char(4),
  AvtTip_Loc char(3),
  AvtTip_Cla char(1),
  AvtTip_Des char(40))
GO
CREATE TABLE AvtHro (
  AvtHro_Cve char(4),
  AvtHro_Loc char(3),
  AvtHro_Cla char(1),
  AvtHro_Des char(30),
  AvtHro_Hr1 char(4),
  AvtHro_Hr2 char(4))
GO
CREATE TABLE AvtTve (
  AvtTve_Cve char(4),
  AvtTve_Loc char(3),
  AvtTve_Cla char(1),
  AvtTve_Des char(40),
  AvtTve_Plu char(5),
  AvtTve_Cms decimal(18,4))
GO
CREATE TABLE AvtHor (
  AvtHor_Cve char(4),
  AvtHor_Des char(40))
GO
CREATE TABLE AvtCla (
  AvtCla_Cve char(4),
  AvtCla_Des char(40))
GO
CREATE TABLE AvtOrd (
  AvtOrd_Rcd char(5),
  AvtOrd_Hor char(4),
  AvtOrd_Meo char(4),
  AvtOrd_Ptr char(5),
  AvtOrd_Plu char(5),
  AvtOrd_Sta char(1),
  AvtOrd_Imp decimal(18,4),
  AvtOrd_Loc char(1))
GO
CREATE TABLE AvtEys (
  AvtEys_Cve char(4),
  AvtEys_Dia char(3),
  AvtEys_Pue char(4),
  AvtEys_Hen char(4),
  AvtEys_Hsa char(4),
  AvtEys_Htr char(4),
  AvtEys_Loc char(1))
GO
CREATE TABLE AvtPlt (
  AvtPlt_Hor char(4),
  AvtPlt_Cta char(6),
  AvtPlt_Ct2 char(6),
  AvtPlt_Men char(4),
  AvtPlt_Mre char(4),
  AvtPlt_Plu char(5),
  AvtPlt_Pos char(2),
  AvtPlt_Not char(1),
  AvtPlt_Can decimal(18,4),
  AvtPlt_Imp decimal(18,4),
  AvtPlt_Ptr char(5),
  AvtPlt_Rcd char(5),
  AvtPlt_Loc char(1))
GO
CREATE TABLE AvtAnt (
  AvtAnt_Cta char(6),
  AvtAnt_Hor char(4),
  AvtAnt_Plu char(5),
  AvtAnt_Nol char(24),
  AvtAnt_Imp decimal(18,2),
  AvtAnt_Mea char(4),
  AvtAnt_Meo char(4),
  AvtAnt_Ptr char(5),
  AvtAnt_Rcd char(5),
  AvtAnt_Loc char(1))
GO
CREATE TABLE AvtAn0 (
  AvtAn0_Cta char(6),
  AvtAn0_Hor char(4),
  AvtAn0_Plu char(5),
  AvtAn0_Noc char(12),
  AvtAn0_Imp decimal(18,2),
  AvtAn0_Mea char(4),
  AvtAn0_Meo char(4),
  AvtAn0_Ptr char(5),
  AvtAn0_Rcd char(5),
  AvtAn0_Loc char(1))
GO
CREATE TABLE AvtAn1 (
  AvtAn1_Ptr char(5),
  AvtAn1_Rcd char(5),
  AvtAn1_Des char(40),
  AvtAn1_Loc char(1))
GO
CREATE TABLE AvtAn9 (
  AvtAn9_Cta char(6),
  AvtAn9_Hor char(4),
  AvtAn9_Plu char(5),
  AvtAn9_Noc char(12),
  AvtAn9_Imp decimal(18,2),
  AvtAn9_Mea char(4),
  AvtAn9_Meo char(4),
  AvtAn9_Ptr char(5),
  AvtAn9_Rcd char(5),
  AvtAn9_Loc char(1))
GO
CREATE VIEW vwPagos AS SELECT AvtPlu_Plu AS aPlu, AvtPlu_Noc AS aNpl, AvtPlu_Noc AS aNoc, AvtPlu_Nol AS aNol, SUBSTRING(AvtPlu_Plu, 1, 1) AS aSup, SUBSTRING(AvtPlu_Plu, 1, 2) AS aCat, AvtPlu_Cta AS aCta, AvtPlu_Hor AS aHor, AvtPlu_Pos AS aPos, AvtPlu_Not AS aNot, '-' AS aPer, '-' AS aFol, AvtPlu_Mea AS aMea, '-' AS aNme, '-' AS aNma, '-' AS aNco, AvtPlu_Meo AS aCaj, AvtPlu_Meo AS aMeo, '-' AS aNca, AvtPlu_Ger AS aGte, AvtPlu_Ger AS aGer, AvtPlu_Vod AS aVod, AvtPlu_Can AS aCan, AvtPlu_Imp AS aImp, AvtPlu_Pro AS aPro, 0.0000 AS aTot, 0.0000 AS aCam, 0.0000 AS aPor, AvtPlu_Ptr AS aPtr, AvtPlu_Reg AS aRcd, AvtPlu_Loc AS aLoc FROM AvtPlu WHERE SUBSTRING(AvtPlu_Plu, 1, 1) = '9'
GO
CREATE VIEW vw91 AS SELECT * FROM vwPagos WHERE SUBSTRING(aPlu, 1, 2) = '91'
GO
CREATE VIEW vw92 AS SELECT * FROM vwPagos WHERE SUBSTRING(aPlu, 1, 2) = '92'
GO
CREATE VIEW vw93 AS SELECT * FROM vwPagos WHERE SUBSTRING(aPlu, 1, 2) = '93'
GO
CREATE VIEW vw94 AS SELECT * FROM vwPagos WHERE SUBSTRING(aPlu, 1, 2) = '94'
GO
CREATE VIEW vw95 AS SELECT * FROM vwPagos WHERE SUBSTRING(aPlu, 1, 2) = '95'
GO
CREATE VIEW vw96 AS SELECT * FROM vwPagos WHERE SUBSTRING(aPlu, 1, 2) = '96'
GO
CREATE VIEW vw97 AS SELECT * FROM vwPagos WHERE SUBSTRING(aPlu, 1, 2) = '97'
GO
CREATE VIEW vw98 AS SELECT * FROM vwPagos WHERE SUBSTRING(aPlu, 1, 2) = '98'
GO
CREATE VIEW vw99 AS SELECT * FROM vwPagos WHERE SUBSTRING(aPlu, 1, 2) = '99'
GO
CREATE VIEW vwCortDesc AS SELECT * FROM vwPagos WHERE SUBSTRING(aPlu, 1, 2) = '94'
GO
CREATE VIEW vwPlu94 AS SELECT * FROM vwPagos WHERE SUBSTRING(aPlu, 1, 2) = '94'
GO
CREATE VIEW vwCtaTem9 AS SELECT * FROM vwPagos
GO
CREATE VIEW vwPagEmp9 AS SELECT * FROM vwPagos
GO
CREATE VIEW vwPagEmp92 AS SELECT * FROM vwPagos WHERE SUBSTRING(aPlu, 1, 2) = '92'
GO
CREATE VIEW vwCtaTem AS SELECT SUBSTRING(AvtPlu_Plu, 1, 1) AS aCve, AvtPlu_Plu AS aPlu, SUBSTRING(AvtPlu_Plu, 1, 1) AS aSup, SUBSTRING(AvtPlu_Plu, 1, 2) AS aCat, SUBSTRING(AvtPlu_Plu, 1, 3) AS aSub, AvtPlu_Noc AS aNoc, AvtPlu_Nol AS aNol, AvtPlu_Noc AS aDes, AvtPlu_Hor AS aHor, AvtPlu_Pos AS aPos, AvtPlu_Cta AS aCta, AvtPlu_Can AS aCan, AvtPlu_Imp AS aImp, AvtPlu_Mea AS aMea, AvtPlu_Meo AS aMeo, AvtPlu_Pro AS aPro, '-' AS aSpl, AvtPlu_Ptr AS aPtr, AvtPlu_Reg AS aRcd, AvtPlu_Loc AS aLoc FROM AvtPlu WHERE SUBSTRING(AvtPlu_Plu, 1, 1) <> '9'
GO
CREATE VIEW vwPlus18 AS SELECT AvtPlus_Plu AS aPlu, SUBSTRING(AvtPlus_Plu, 1, 1) AS aSup, SUBSTRING(AvtPlus_Plu, 1, 2) AS aCat, SUBSTRING(AvtPlus_Plu, 1, 3) AS aSub, AvtPlus_Hor AS aHor, AvtPlus_Fec AS aFec, AvtPlus_Pos AS aPos, AvtPlus_Cta AS aCta, AvtPlus_Not AS aNot, AvtPlus_Qty AS aQty, AvtPlus_Vod AS aVod, AvtPlus_Noc AS aNoc, AvtPlus_Nol AS aNol, AvtPlus_Can AS aCan, AvtPlus_Imp AS aImp, AvtPlus_Des AS aDes, AvtPlus_Mea AS aMea, AvtPlus_Meo AS aMeo, AvtPlus_Loc AS aLoc, AvtPlus_Ger AS aGer, AvtPlus_Pro AS aPro, AvtPlus_Reg AS aRcd, AvtPlus_Ptr AS aPtr, 0.0000 AS aPor FROM AvtPlus WHERE SUBSTRING(AvtPlus_Plu, 1, 1) <> '9' AND (AvtPlus_Vod IS NULL OR AvtPlus_Vod <> 'V')
GO
CREATE VIEW vwPlusRangoHrs AS SELECT AvtPlus_Plu AS aPlu, AvtPlus_Nol AS aNol, AvtPlus_Noc AS aNoc, SUM(AvtPlus_Can) AS aCan, SUM(AvtPlus_Imp) AS aImp, 0.0000 AS aPor FROM AvtPlus WHERE SUBSTRING(AvtPlus_Plu, 1, 1) <> '9' AND (AvtPlus_Vod IS NULL OR AvtPlus_Vod <> 'V') GROUP BY AvtPlus_Plu, AvtPlus_Nol, AvtPlus_Noc
GO
CREATE VIEW vwConcVtaMea AS SELECT AvtPlus_Mea AS aCve, 0 AS aPos, '-' AS aNol, '-' AS aNoc, SUM(AvtPlus_Can) AS aCan, SUM(AvtPlus_Imp) AS aImp, 0.0000 AS aPor FROM AvtPlus WHERE SUBSTRING(AvtPlus_Plu, 1, 1) <> '9' AND (AvtPlus_Vod IS NULL OR AvtPlus_Vod <> 'V') GROUP BY AvtPlus_Mea
GO
CREATE VIEW vwConcVtaMeo AS SELECT AvtPlus_Meo AS aCve, 0 AS aPos, '-' AS aNol, '-' AS aNoc, SUM(AvtPlus_Can) AS aCan, SUM(AvtPlus_Imp) AS aImp, 0.0000 AS aPor FROM AvtPlus WHERE SUBSTRING(AvtPlus_Plu, 1, 1) <> '9' AND (AvtPlus_Vod IS NULL OR AvtPlus_Vod <> 'V') GROUP BY AvtPlus_Meo
GO
CREATE VIEW vwPropRes AS SELECT AvtPlu_Mea AS aMea, '-' AS aNma, '-' AS aNco, SUM(AvtPlu_Pro) AS aPro, 0.0000 AS aPor FROM AvtPlu WHERE SUBSTRING(AvtPlu_Plu, 1, 1) = '9' GROUP BY AvtPlu_Mea
GO
CREATE VIEW vwPropResLoc AS SELECT AvtPlu_Mea AS aMea, '-' AS aNma, '-' AS aNco, SUM(AvtPlu_Pro) AS aPro, 0.0000 AS aPor, AvtPlu_Loc AS aLoc FROM AvtPlu WHERE SUBSTRING(AvtPlu_Plu, 1, 1) = '9' GROUP BY AvtPlu_Mea, AvtPlu_Loc
GO
CREATE VIEW vwProp92Res AS SELECT AvtPlu_Mea AS aMea, '-' AS aNma, '-' AS aNco, SUM(AvtPlu_Pro) AS aPro, 0.0000 AS aPor FROM AvtPlu WHERE SUBSTRING(AvtPlu_Plu, 1, 2) = '92' GROUP BY AvtPlu_Mea
GO
CREATE VIEW vwProp92ResLoc AS SELECT AvtPlu_Mea AS aMea, '-' AS aNma, '-' AS aNco, SUM(AvtPlu_Pro) AS aPro, 0.0000 AS aPor, AvtPlu_Loc AS aLoc FROM AvtPlu WHERE SUBSTRING(AvtPlu_Plu, 1, 2) = '92' GROUP BY AvtPlu_Mea, AvtPlu_Loc
GO
CREATE VIEW vwVtaTotSupLoc AS SELECT SUBSTRING(AvtPlu_Plu, 1, 1) AS aCve, '-' AS aNom, SUM(AvtPlu_Can) AS aCan, SUM(AvtPlu_Imp) AS aImp, 0.0000 AS aAju, 0.0000 AS aTot, 0.0000 AS aPor, 0.0000 AS aPaj, '-' AS aNoc, 0 AS aOrd, AvtPlu_Loc AS aLoc FROM AvtPlu WHERE SUBSTRING(AvtPlu_Plu, 1, 1) <> '9' GROUP BY SUBSTRING(AvtPlu_Plu, 1, 1), AvtPlu_Loc
GO
CREATE VIEW vwVtaTotHor AS SELECT SUBSTRING(AvtPlu_Hor, 1, 2) AS aCve, '-' AS aNom, 0 AS aCta, 0 AS aPlu, SUM(AvtPlu_Can) AS aCan, SUM(AvtPlu_Imp) AS aImp, 0.0000 AS aAju, 0.0000 AS aTot, 0.0000 AS aPor, 0.0000 AS aPaj FROM AvtPlu WHERE SUBSTRING(AvtPlu_Plu, 1, 1) <> '9' GROUP BY SUBSTRING(AvtPlu_Hor, 1, 2)
GO
CREATE VIEW vwTipos AS SELECT AvtTip_Cve AS aCve, AvtTip_Loc AS aLoc, AvtTip_Cla AS aCla, AvtTip_Des AS aDes FROM AvtTip
GO
CREATE VIEW vwVtaCla AS SELECT AvtTip_Cla AS aCve, AvtTip_Des AS aDes, 0.0000 AS aCan, 0.0000 AS aImp, 0.0000 AS aPor, 0.0000 AS aAju, 0.0000 AS aPaj, 0.0000 AS aTot, AvtTip_Loc AS aLoc FROM AvtTip
GO
CREATE VIEW vwVtaHro AS SELECT AvtHro_Cla AS aCve, AvtHro_Des AS aDes, AvtHro_Hr1 AS aHr1, AvtHro_Hr2 AS aHr2, 0.0000 AS aCan, 0.0000 AS aImp, 0.0000 AS aPor, 0.0000 AS aAju, 0.0000 AS aPaj, 0.0000 AS aTot, AvtHro_Loc AS aLoc FROM AvtHro
GO
CREATE VIEW vwVtaTve AS SELECT AvtTve_Loc AS aLoc, AvtTve_Cla AS aCve, AvtTve_Des AS aDes, 0.0000 AS aCan, 0.0000 AS aImp, 0.0000 AS aAju, 0.0000 AS aTot, 0.0000 AS aPor, 0.0000 AS aPaj, AvtTve_Plu AS aPlu, 0 AS aCta, AvtTve_Cms AS aCms, 0.00 AS aImpCms FROM AvtTve
GO
CREATE VIEW vwCat AS SELECT AvtCat_Plu AS aPlu, AvtCat_Nol AS aNol, AvtCat_Noc AS aNoc, AvtCat_Pr1 AS aPr1, AvtCat_Pr2 AS aPr2, AvtCat_Pr3 AS aPr3, AvtCat_Url AS aUrl FROM AvtCat
GO
CREATE VIEW vwCpc AS SELECT AvtCpc_Plu AS aPlu, AvtCpc_Nol AS aNol, AvtCpc_Noc AS aNoc, AvtCpc_Pr1 AS aPr1, AvtCpc_Pr2 AS aPr2, AvtCpc_Pr3 AS aPr3, AvtCpc_Url AS aUrl FROM AvtCpc
GO
CREATE VIEW vwCli AS SELECT AvtCli_Cve AS aCve, AvtCli_Nol AS aNol, AvtCli_Dom AS aDom, AvtCli_Col AS aCol, AvtCli_Ciu AS aCiu FROM AvtCli
GO
CREATE VIEW vwEmp AS SELECT AvtEmp_Cve AS aCve, AvtEmp_Nol AS aNol, AvtEmp_Noc AS aNoc, AvtEmp_Aut AS aAut FROM AvtEmp
GO
CREATE VIEW vwTrf AS SELECT AvtTrf_Hor AS aHor, AvtTrf_Cta AS aCta, AvtTrf_Ct2 AS aCt2, AvtTrf_Mea AS aMea, '-' AS aNma, AvtTrf_Meo AS aMet, '-' AS aNre, '-' AS aGte, '-' AS aNge, AvtTrf_Pos AS aPos, AvtTrf_Not AS aNot, AvtTrf_Car AS aCar, AvtTrf_Imp AS aImp, AvtTrf_Imp AS aTot, 0.0000 AS aPro, AvtTrf_Trf AS aTrf, AvtTrf_Ptr AS aPtr, AvtTrf_Reg AS aRcd, AvtTrf_Loc AS aLoc FROM AvtTrf
GO
CREATE VIEW vwPlt AS SELECT AvtPlt_Hor AS aHor, AvtPlt_Cta AS aCta, AvtPlt_Ct2 AS aCt2, AvtPlt_Men AS aMen, '-' AS aNen, AvtPlt_Mre AS aMre, '-' AS aNre, AvtPlt_Plu AS aPlu, '-' AS aNol, '-' AS aNoc, AvtPlt_Pos AS aPos, AvtPlt_Not AS aNot, AvtPlt_Can AS aCan, AvtPlt_Imp AS aImp, 0.0000 AS aPro, AvtPlt_Ptr AS aPtr, AvtPlt_Rcd AS aRcd, AvtPlt_Loc AS aLoc FROM AvtPlt
GO
CREATE VIEW vwOrd AS SELECT AvtOrd_Rcd AS aRcd, AvtOrd_Hor AS aHor, AvtOrd_Meo AS aMeo, AvtOrd_Ptr AS aPtr, AvtOrd_Plu AS aPlu, AvtOrd_Sta AS aSta, AvtOrd_Imp AS aImp, AvtOrd_Loc AS aLoc FROM AvtOrd
GO
CREATE VIEW vwEys AS SELECT AvtEys_Cve AS aCve, '-' AS aNol, '-' AS aNoc, AvtEys_Pue AS aPue, '-' AS aNpu, AvtEys_Hen AS aHen, AvtEys_Hsa AS aHsa, AvtEys_Htr AS aHtr, 0.00 AS aHrs, AvtEys_Dia AS aDia, AvtEys_Loc AS aLoc FROM AvtEys
GO
CREATE VIEW vwAnticipos AS SELECT AvtAnt_Cta AS aCta, AvtAnt_Hor AS aHor, AvtAnt_Plu AS aPlu, AvtAnt_Nol AS aNoc, AvtAnt_Nol AS aNol, '-' AS aDe1, '-' AS aDe2, '-' AS aDe3, '-' AS aDe4, AvtAnt_Imp AS aImp, 0.00 AS a91, 0.00 AS a92, 0.00 AS aTot, AvtAnt_Mea AS aMea, AvtAnt_Meo AS aMeo, AvtAnt_Ptr AS aPtr, AvtAnt_Rcd AS aRcd, AvtAnt_Loc AS aLoc FROM AvtAnt
GO
CREATE VIEW vwAn1 AS SELECT AvtAn1_Ptr AS aPtr, AvtAn1_Rcd AS aRcd, AvtAn1_Des AS aDes, AvtAn1_Loc AS aLoc FROM AvtAn1
GO
INSERT INTO AvtVersion VALUES ('0000000000000000000000000000000000000')
GO
INSERT INTO AvtPrm VALUES ('0001', 'EMPRESA', '-', '-', '-', 'XAXX010101000', 1.0000, '0000000000000000000001000000000000000000000000000000000000000000000000000000000000000000000000000000', '1', 'LOCAL 1', '-', '00000000000000000000', 'EFECTIVO  TARJETA   CREDITO   CORTESIA  VALES     OTROS 96  OTROS 97  OTROS 98  OTROS 99  PROPINA   ', '20260101', 16.0000, '1', 16.0000, '1')
GO
INSERT INTO AvtLoc VALUES ('1', 'LOCAL 1', '-', 'EMPRESA', '-', '-', '-', 'XAXX010101000', 16.0000, '1', '00000000000000000000')
GO
INSERT INTO AvtTip VALUES ('0000', '000', '0', 'Alimentos')
GO
INSERT INTO AvtTip VALUES ('0001', '000', '1', 'Bebidas')
GO
INSERT INTO AvtTip VALUES ('0002', '000', '2', 'Cover')
GO
INSERT INTO AvtTip VALUES ('0003', '000', '3', 'Tienda')
GO
INSERT INTO AvtTip VALUES ('0004', '000', '4', 'Otros')
GO
