-- CustomForm database: the tables, procedures and function the screens call, and the seed rows the jobs need.
-- Loads into an empty database in one go (mariadb customform < db/schema.sql); loading it again starts afresh.

CREATE OR REPLACE TABLE ame_mt_cla (var_id VARCHAR(100) PRIMARY KEY, var_name VARCHAR(1000), var_desc TEXT, tin_inactive TINYINT);
CREATE OR REPLACE TABLE ame_mt_loc (var_id VARCHAR(100) PRIMARY KEY, var_name VARCHAR(1000), tin_inactive TINYINT);
CREATE OR REPLACE TABLE ame_mt_cla_loc (var_claid VARCHAR(100), var_locid VARCHAR(100), var_desc VARCHAR(1000), PRIMARY KEY (var_claid, var_locid));
CREATE OR REPLACE TABLE ame_ar_so (var_id VARCHAR(100) PRIMARY KEY, var_locid VARCHAR(100), dat_date DATETIME, var_status VARCHAR(50), var_desc TEXT);
CREATE OR REPLACE TABLE ame_ar_so_det (var_id VARCHAR(100), int_line INT, var_assid VARCHAR(100), dou_qty DOUBLE, var_desc TEXT, PRIMARY KEY (var_id, int_line));
-- var_type: IA food (assembly), IP and NIP purchased items.
CREATE OR REPLACE TABLE ame_mt_ite (var_id VARCHAR(100) PRIMARY KEY, var_name VARCHAR(1000), var_type VARCHAR(10), var_uomid VARCHAR(50), var_venid VARCHAR(100), tin_inactive TINYINT);
-- Recipes: dou_qty of the item per table of the food.
CREATE OR REPLACE TABLE ame_mt_ite_ass (var_assid VARCHAR(100), var_itemid VARCHAR(100), dou_qty DOUBLE, PRIMARY KEY (var_assid, var_itemid));
CREATE OR REPLACE TABLE ame_mt_ite_uom (var_itemid VARCHAR(100), var_uomid VARCHAR(50), PRIMARY KEY (var_itemid, var_uomid));
CREATE OR REPLACE TABLE ame_mt_ven (var_id VARCHAR(100) PRIMARY KEY, var_name VARCHAR(1000));
CREATE OR REPLACE TABLE ame_ar_so_1 (var_id VARCHAR(100) PRIMARY KEY, var_claid VARCHAR(100), var_status VARCHAR(50), var_desc TEXT, dat_date DATETIME,
    var_create VARCHAR(100), dat_create DATETIME, var_modify VARCHAR(100), dat_modify DATETIME);
CREATE OR REPLACE TABLE ame_ar_so_2 (var_id VARCHAR(100), int_line INT, var_venid VARCHAR(100), var_locid VARCHAR(100), var_assid VARCHAR(100), var_itemid VARCHAR(100),
    var_uomid VARCHAR(50), dou_qty DOUBLE, dou_qty_ass DOUBLE, dou_qty_total DOUBLE, var_poid VARCHAR(100), int_poline INT, PRIMARY KEY (var_id, int_line));
-- Reports per client: var_id is the report file.
CREATE OR REPLACE TABLE ame_mt_rep (var_id VARCHAR(200), var_name VARCHAR(1000), var_client VARCHAR(100), PRIMARY KEY (var_id, var_client));
CREATE OR REPLACE TABLE ame_mt_dec (var_id VARCHAR(50) PRIMARY KEY, int_qty INT);
CREATE OR REPLACE TABLE ame_mt_prefix (var_id VARCHAR(50) PRIMARY KEY, var_prefix VARCHAR(20), int_next INT);
CREATE OR REPLACE TABLE ame_sys_right (var_userid VARCHAR(100), var_form VARCHAR(100), var_right VARCHAR(50), PRIMARY KEY (var_userid, var_form, var_right));
CREATE OR REPLACE TABLE ame_sys_log (int_id INT AUTO_INCREMENT PRIMARY KEY, var_module VARCHAR(50), var_action VARCHAR(50), var_docid VARCHAR(100), var_userid VARCHAR(100), dat_date DATETIME);

INSERT INTO ame_mt_dec VALUES ('DEC_FUN', 2);
INSERT INTO ame_mt_prefix VALUES ('CT-VEN-PO', 'PV', 1);
INSERT INTO ame_sys_right VALUES ('ADMIN', 'CT_VEN_PO', 'New'), ('ADMIN', 'CT_VEN_PO', 'Add'), ('ADMIN', 'CT_VEN_PO', 'Edit'),
    ('ADMIN', 'CT_VEN_PO', 'Delete'), ('ADMIN', 'CT_VEN_PO', 'Print'), ('ADMIN', 'AR_SO', 'Ability');

DELIMITER $$
-- CT-CLA-LOC-*: locations not assigned to class P1, those assigned, the class. AR-SO-*: the sale orders of
-- P1's locations, client P3's reports, the class.
CREATE OR REPLACE PROCEDURE AME_PRO_LOAD_CT_TTM_CLA_LOC(IN P1 VARCHAR(100), IN P2 VARCHAR(50), IN P3 VARCHAR(100))
BEGIN
    IF P2 LIKE 'CT-CLA-LOC-%' THEN
        SELECT 0 AS `SELECT`, T1.var_id AS `Location ID`, COALESCE(T1.var_name, '') AS `Description` FROM ame_mt_loc T1
        WHERE COALESCE(T1.tin_inactive, 0) = 0 AND T1.var_id NOT IN (SELECT var_locid FROM ame_mt_cla_loc WHERE var_claid = P1) ORDER BY T1.var_id;
        SELECT 0 AS `SELECT`, var_locid AS `Location ID`, COALESCE(var_desc, '') AS `Description` FROM ame_mt_cla_loc WHERE var_claid = P1 ORDER BY var_locid;
        SELECT var_id, COALESCE(var_name, '') FROM ame_mt_cla WHERE var_id = P1;
    ELSE
        SELECT 0 AS `SELECT`, T1.var_id AS `Sale Order`, T1.var_locid AS `Location ID`, T2.var_name AS `Location Name`, T1.dat_date AS `Date`,
            T1.var_status AS `Status`, T1.var_desc AS `Remark`
        FROM ame_ar_so T1 JOIN ame_mt_cla_loc T3 ON T3.var_locid = T1.var_locid AND T3.var_claid = P1
        LEFT JOIN ame_mt_loc T2 ON T2.var_id = T1.var_locid ORDER BY T1.var_id;
        SELECT var_id, var_name FROM ame_mt_rep WHERE var_client = P3 ORDER BY var_name;
        SELECT var_id, COALESCE(var_name, ''), COALESCE(var_desc, '') FROM ame_mt_cla WHERE var_id = P1;
    END IF;
END$$

-- Classes matching P1; P2 'TRUE' keeps active ones only.
CREATE OR REPLACE PROCEDURE AME_PRO_DIALOG_MT_CLA(IN P1 VARCHAR(100), IN P2 VARCHAR(10))
BEGIN
    SELECT var_id AS `Class ID`, var_name AS `Class Name`, var_desc AS `Remark` FROM ame_mt_cla
    WHERE CONCAT(var_id, ' ', COALESCE(var_name, '')) LIKE CONCAT('%', COALESCE(P1, ''), '%') AND (P2 <> 'TRUE' OR COALESCE(tin_inactive, 0) = 0) ORDER BY var_id;
END$$

CREATE OR REPLACE PROCEDURE AME_PRO_LOAD_CUR_RATE_DEC(IN P1 VARCHAR(50), IN P2 VARCHAR(50))
BEGIN
    SELECT int_qty FROM ame_mt_dec WHERE var_id = P1;
END$$

-- CT-VEN-PO: each recipe item of each line of the sale orders listed in P3 ('A','B'); CT-VEN-PO-PAGINATION:
-- the saved lines of PO by vendor P3.
CREATE OR REPLACE PROCEDURE AME_PRO_LOAD_DETAIL(IN P1 VARCHAR(50), IN P2 VARCHAR(100), IN P3 TEXT)
BEGIN
    IF P1 = 'CT-VEN-PO' THEN
        SELECT COALESCE(I.var_venid, '') AS var_venid, COALESCE(V.var_name, '') AS var_ven_name, A.var_name AS var_ass_name, I.var_name, I.var_uomid,
            D.dou_qty, R.dou_qty AS dou_qty_ass, D.dou_qty * R.dou_qty AS dou_qty_total, D.var_desc, S.var_locid, D.var_assid, R.var_itemid,
            S.var_id AS var_poid, D.int_line AS int_poline
        FROM ame_ar_so S JOIN ame_ar_so_det D ON D.var_id = S.var_id JOIN ame_mt_ite_ass R ON R.var_assid = D.var_assid
        JOIN ame_mt_ite I ON I.var_id = R.var_itemid LEFT JOIN ame_mt_ite A ON A.var_id = D.var_assid LEFT JOIN ame_mt_ven V ON V.var_id = I.var_venid
        WHERE FIND_IN_SET(S.var_id, REPLACE(P3, '''', '')) > 0 ORDER BY 1, S.var_id, D.int_line, R.var_itemid;
    ELSE
        SELECT T.var_venid, COALESCE(V.var_name, '') AS var_ven_name, A.var_name AS var_ass_name, I.var_name, T.var_uomid, T.dou_qty, T.dou_qty_ass,
            T.dou_qty_total, '' AS var_desc, T.var_locid, T.var_assid, T.var_itemid, T.var_poid, T.int_poline
        FROM ame_ar_so_2 T LEFT JOIN ame_mt_ite I ON I.var_id = T.var_itemid LEFT JOIN ame_mt_ite A ON A.var_id = T.var_assid
        LEFT JOIN ame_mt_ven V ON V.var_id = T.var_venid WHERE T.var_id = P3 ORDER BY T.int_line;
    END IF;
END$$

CREATE OR REPLACE PROCEDURE AME_PRO_DIALOG_CT_VEN_PO(IN P1 VARCHAR(100))
BEGIN
    SELECT var_id AS `PO No`, var_claid AS `Class ID`, var_status AS `Status`, dat_date AS `Date`, var_desc AS `Remark` FROM ame_ar_so_1
    WHERE var_id LIKE CONCAT('%', COALESCE(P1, ''), '%') ORDER BY var_id;
END$$

-- Items matching P1; P2 'TRUE' keeps active ones; the types are those after ';' in P3, split by '_'.
CREATE OR REPLACE PROCEDURE AME_PRO_DIALOG_MT_ITE(IN P1 VARCHAR(1000), IN P2 VARCHAR(10), IN P3 VARCHAR(50))
BEGIN
    SELECT var_id AS `Item Id`, var_name AS `Item Name`, var_uomid AS `Uom Id` FROM ame_mt_ite
    WHERE CONCAT(var_id, ' ', COALESCE(var_name, '')) LIKE CONCAT('%', COALESCE(P1, ''), '%') AND (P2 <> 'TRUE' OR COALESCE(tin_inactive, 0) = 0)
    AND FIND_IN_SET(var_type, REPLACE(SUBSTRING_INDEX(P3, ';', -1), '_', ',')) > 0 ORDER BY var_id;
END$$

CREATE OR REPLACE PROCEDURE AME_PRO_DIALOG_MT_ITE_UOM(IN P1 VARCHAR(50), IN P2 VARCHAR(100))
BEGIN
    SELECT var_uomid AS `Uom ID` FROM ame_mt_ite_uom WHERE var_itemid = P2 AND var_uomid LIKE CONCAT('%', COALESCE(P1, ''), '%') ORDER BY var_uomid;
END$$

-- The next document number of P1; P2 = 1 also takes it.
CREATE OR REPLACE FUNCTION AME_FUN_PREFIX(P1 VARCHAR(50), P2 INT) RETURNS VARCHAR(100) MODIFIES SQL DATA
BEGIN
    DECLARE L_ID VARCHAR(100);
    SELECT CONCAT(var_prefix, LPAD(int_next, 5, '0')) INTO L_ID FROM ame_mt_prefix WHERE var_id = P1;
    IF P2 = 1 THEN
        UPDATE ame_mt_prefix SET int_next = int_next + 1 WHERE var_id = P1;
    END IF;
    RETURN L_ID;
END$$
DELIMITER ;
