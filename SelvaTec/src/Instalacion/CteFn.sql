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
    RETURN DATE_ADD(STR_TO_DATE(CONCAT(y, '-', a, '-', b), '%Y-%m-%d'), INTERVAL 0 DAY);
  END IF;
  -- DATE_ADD gives NULL for a day the month has not (31/02), which STR_TO_DATE lets through.
  RETURN DATE_ADD(STR_TO_DATE(CONCAT(y, '-', b, '-', a), '%Y-%m-%d'), INTERVAL 0 DAY);
END
GO
-- A DateTime as .NET writes it in the client's culture (ToString, CStr): month first when joined by '/'
-- (invariant culture MM/dd/yyyy, en-US M/d/yyyy), otherwise as admi_Fecha reads it (es-CL dd-MM-yyyy).
CREATE FUNCTION admi_FechaCultura(p_Texto VARCHAR(40)) RETURNS DATETIME DETERMINISTIC
RETURN IF(TRIM(IFNULL(p_Texto, '')) REGEXP '^(0[1-9]|1[0-2]|[1-9])/[0-9]{1,2}/[0-9]{4}( |$)',
  STR_TO_DATE(SUBSTRING_INDEX(TRIM(p_Texto), ' ', 1), '%m/%d/%Y'), admi_Fecha(p_Texto))
GO
CREATE FUNCTION admi_XmlValor(p_Xml LONGTEXT, p_Ruta VARCHAR(255)) RETURNS TEXT DETERMINISTIC
RETURN REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(ExtractValue(p_Xml, p_Ruta), '&lt;', '<'), '&gt;', '>'), '&quot;', '"'), '&apos;', ''''), '&amp;', '&')
GO
-- ===== AlmeRio =====
-- Helpers of the AlmeRio procedures. The DTOs arrive as XmlSerializer text; the paths are built
-- here as base + CHAR(91) i CHAR(93) / field (item i, from 1; i = 0 means no index) so that the
-- scripts hold no square brackets. Text values come back with XML entities decoded.
CREATE FUNCTION LiqLeche_fnXRuta(pBase VARCHAR(200), pI INT, pCampo VARCHAR(60)) RETURNS VARCHAR(300)
  DETERMINISTIC
  RETURN CONCAT(pBase, IF(IFNULL(pI, 0) > 0, CONCAT(CHAR(91), pI, CHAR(93)), ''), '/', pCampo)
GO
CREATE FUNCTION LiqLeche_fnXTxt(pXml LONGTEXT, pBase VARCHAR(200), pI INT, pCampo VARCHAR(60)) RETURNS VARCHAR(4000)
  DETERMINISTIC
  RETURN REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(REPLACE(
           ExtractValue(pXml, LiqLeche_fnXRuta(pBase, pI, pCampo)),
           '&lt;', '<'), '&gt;', '>'), '&quot;', '"'), '&apos;', ''''), '&#xD;', CHAR(13)), '&#xA;', CHAR(10)), '&amp;', '&')
GO
CREATE FUNCTION LiqLeche_fnXNum(pXml LONGTEXT, pBase VARCHAR(200), pI INT, pCampo VARCHAR(60)) RETURNS DECIMAL(20,4)
  DETERMINISTIC
  RETURN CAST(IFNULL(NULLIF(TRIM(ExtractValue(pXml, LiqLeche_fnXRuta(pBase, pI, pCampo))), ''), '0') AS DECIMAL(20,4))
GO
-- Number of elements at a path (items of an array; 0 when the array was omitted).
CREATE FUNCTION LiqLeche_fnXCant(pXml LONGTEXT, pRuta VARCHAR(300)) RETURNS INT
  DETERMINISTIC
  RETURN CAST(ExtractValue(pXml, CONCAT('count(', pRuta, ')')) AS UNSIGNED)
GO
-- A date as the code sends it: dd/MM/yyyy (forms), yyyy-MM-dd, or a date converted to text by the
-- client's culture (d/M/yyyy or M/d/yyyy, time after a space). Empty or unreadable: NULL.
CREATE FUNCTION LiqLeche_fnFecha(pTexto VARCHAR(60)) RETURNS DATETIME
  DETERMINISTIC
BEGIN
  DECLARE vT VARCHAR(60) DEFAULT TRIM(IFNULL(pTexto, ''));
  DECLARE vD VARCHAR(60);
  IF vT = '' THEN RETURN NULL; END IF;
  SET vD = SUBSTRING_INDEX(SUBSTRING_INDEX(vT, ' ', 1), 'T', 1);
  IF vD REGEXP '^\\d{4}-\\d{1,2}-\\d{1,2}$' THEN RETURN STR_TO_DATE(vD, '%Y-%m-%d'); END IF;
  IF vD REGEXP '^\\d{1,2}(/|\\.|-)\\d{1,2}(/|\\.|-)\\d{4}$' THEN
    SET vD = REPLACE(REPLACE(vD, '.', '/'), '-', '/');
    IF CAST(SUBSTRING_INDEX(SUBSTRING_INDEX(vD, '/', 2), '/', -1) AS UNSIGNED) > 12 THEN
      RETURN STR_TO_DATE(vD, '%m/%d/%Y');
    END IF;
    RETURN STR_TO_DATE(vD, '%d/%m/%Y');
  END IF;
  RETURN NULL;
END
GO
-- A period as yyyy-MM, from yyyy-MM or yyyyMM (the forms send both).
CREATE FUNCTION LiqLeche_fnPeriodo(pPeriodo VARCHAR(20)) RETURNS CHAR(7)
  DETERMINISTIC
  RETURN IF(TRIM(IFNULL(pPeriodo, '')) REGEXP '^\\d{6}$',
            CONCAT(LEFT(TRIM(pPeriodo), 4), '-', SUBSTRING(TRIM(pPeriodo), 5, 2)),
            LEFT(TRIM(IFNULL(pPeriodo, '')), 7))
GO
-- Cut-off day of a fortnight: the 15th for the first, the month's last day for the second.
CREATE FUNCTION LiqLeche_fnCorte(pPeriodo CHAR(7), pQuincena INT) RETURNS DATE
  DETERMINISTIC
  RETURN IF(pQuincena = 1, STR_TO_DATE(CONCAT(pPeriodo, '-15'), '%Y-%m-%d'),
            LAST_DAY(STR_TO_DATE(CONCAT(pPeriodo, '-01'), '%Y-%m-%d')))
GO
-- RUT as 12.345.678-5.
CREATE FUNCTION LiqLeche_fnRut(pRut INT, pDv CHAR(1)) RETURNS VARCHAR(15)
  DETERMINISTIC
  RETURN CONCAT(REPLACE(FORMAT(IFNULL(pRut, 0), 0), ',', '.'), '-', IFNULL(pDv, ''))
GO
-- Search filter on a vigencia flag: '' all, 1/V/S vigentes, 0/N no vigentes.
CREATE FUNCTION LiqLeche_fnVigencia(pValor INT, pFiltro VARCHAR(5)) RETURNS INT
  DETERMINISTIC
  RETURN CASE WHEN UPPER(IFNULL(pFiltro, '')) IN ('1', 'V', 'S') THEN pValor = 1
              WHEN UPPER(IFNULL(pFiltro, '')) IN ('0', 'N') THEN pValor = 0
              ELSE 1 END
GO
-- Sort key of the list searches: by code when either option says C, else by name; descending
-- when either says D (the classes describe Orden and Forma both ways).
CREATE FUNCTION LiqLeche_fnOrden(pOrden VARCHAR(10), pForma VARCHAR(10), pCodigo VARCHAR(20), pNombre VARCHAR(100)) RETURNS VARCHAR(120)
  DETERMINISTIC
  RETURN IF(UPPER(CONCAT(IFNULL(pOrden, ''), IFNULL(pForma, ''))) LIKE '%C%', LPAD(pCodigo, 20, '0'), pNombre)
GO
-- Text of a CAD calculation type.
CREATE FUNCTION LiqLeche_fnCalculo(pTipo INT) RETURNS VARCHAR(40)
  DETERMINISTIC
  RETURN IFNULL(ELT(pTipo, 'Valor Fijo', '% según Litros de Producción', '% según Monto Neto Producción',
                    '% según Monto Total Producción', '% Otros Montos'), '')
GO
