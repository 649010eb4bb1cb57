CREATE FUNCTION admi_Fecha(p_Texto VARCHAR(40)) RETURNS DATETIME DETERMINISTIC
BEGIN
  DECLARE t VARCHAR(40) DEFAULT TRIM(IFNULL(p_Texto, ''));
  DECLARE d VARCHAR(40);
  DECLARE a INT;
  DECLARE b INT;
  DECLARE y INT;
  IF t = '' THEN RETURN NULL; END IF;
  IF t REGEXP '^[0-9]{4}-' THEN RETURN CAST(LEFT(t, 10) AS DATE); END IF;
  SET d = REPLACE(REPLACE(SUBSTRING_INDEX(t, ' ', 1), '-', '/'), '.', '/');
  SET a = SUBSTRING_INDEX(d, '/', 1), b = SUBSTRING_INDEX(SUBSTRING_INDEX(d, '/', 2), '/', -1), y = SUBSTRING_INDEX(d, '/', -1);
  IF y < 100 THEN SET y = y + 2000; END IF;
  IF (b > 12 AND a <= 12) OR t REGEXP ' [AP]M$' THEN
    RETURN STR_TO_DATE(CONCAT(y, '-', a, '-', b), '%Y-%m-%d');
  END IF;
  RETURN STR_TO_DATE(CONCAT(y, '-', b, '-', a), '%Y-%m-%d');
END
GO
CREATE FUNCTION admi_XmlValor(p_Xml LONGTEXT, p_Ruta VARCHAR(255)) RETURNS TEXT DETERMINISTIC
RETURN REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(ExtractValue(p_Xml, p_Ruta), '&lt;', '<'), '&gt;', '>'), '&quot;', '"'), '&apos;', ''''), '&amp;', '&')
GO
-- ===== AlmeRio =====
