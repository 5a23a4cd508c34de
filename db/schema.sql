-- The ERP tables and columns that Korteliuregistras and Materialinių vertybių likučiai use.
CREATE TABLE sandeliai (paid INT PRIMARY KEY, pavad VARCHAR(100), del_date DATE);
CREATE TABLE dar (darid INT PRIMARY KEY, d_pav VARCHAR(100), d_var VARCHAR(100), dask VARCHAR(50), del_date DATE);
-- The card reader's register: prefiksas '1' employee card, '2' tool.
CREATE TABLE tu_registr_reg (kodas VARCHAR(50), prefiksas VARCHAR(1));
CREATE TABLE goods_v (prid INT PRIMARY KEY, g_kodas VARCHAR(50), pr_id INT, tipas INT, gvnt VARCHAR(20), pgs_id INT);
CREATE TABLE pr_zodynas (pr_id INT PRIMARY KEY, pr_pavad VARCHAR(200));
CREATE TABLE pg_seima (pgs_id INT PRIMARY KEY, pg_id_v INT);
CREATE TABLE pg_zodynas (pg_id INT PRIMARY KEY, pavad VARCHAR(100));
CREATE TABLE scd_lipd (prid INT, barkod VARCHAR(50));
-- add: 0 sent to supplier, 1 repair, 2 written off, 3 in warehouse, 4 realised.
CREATE TABLE tu_registr (tu_id INT AUTO_INCREMENT PRIMARY KEY, darid INT, prid INT, date DATE, `add` INT, user INT, paid INT);
CREATE TABLE mat_likuciai (id INT AUTO_INCREMENT PRIMARY KEY, paid INT, prid INT, fixed_date DATE, amount INT, scanned_amount INT, post_num VARCHAR(50));

-- Fixes the balance of warehouse p_paid on p_date: one row per tool that is in that warehouse.
DELIMITER //
CREATE PROCEDURE dev_prc_rests(IN p_paid INT, IN p_date DATE, IN p_scanned INT)
BEGIN
  DELETE FROM mat_likuciai WHERE paid = p_paid AND fixed_date = p_date;
  INSERT INTO mat_likuciai (paid, prid, fixed_date, amount, scanned_amount)
    SELECT p_paid, prid, p_date, COUNT(*), p_scanned FROM tu_registr
    WHERE `add` = '3' AND paid = p_paid AND date <= p_date GROUP BY prid;
END//
DELIMITER ;
