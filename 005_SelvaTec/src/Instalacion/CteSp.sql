-- ===== AlmeRio =====
-- Milk collection (AlmeRio / clsLeche). Named arguments of the calls are matched by parameter name,
-- so the names are the callers'; a call that leaves a parameter out passes NULL. The DTO procedures
-- take one XML argument (XmlSerializer text, read through the LiqLeche_fnX functions of CteFn.sql).
-- Failures raise SQLSTATE 45000 with the message for the user.
-- Periods: COPE_PERIODO yyyy-MM, COPE_NROQUINCENA 1 or 2, COPE_ESTADO 0 abierto, 1 cerrado.

-- ---------- Control de periodos ----------
CREATE PROCEDURE LiqLeche_Buscar_ControlPeriodo(IN Periodo VARCHAR(10), IN Quincena INT, IN FOLIO INT)
BEGIN
  SELECT c.COPE_ID, c.COPE_PERIODO, c.COPE_NROQUINCENA, c.COPE_FECHA, c.COPE_ESTADO
    FROM CONTROL_PERIODOS c
   WHERE IF(IFNULL(FOLIO, 0) <> 0, c.COPE_ID = FOLIO,
            c.COPE_PERIODO = LiqLeche_fnPeriodo(Periodo) AND c.COPE_NROQUINCENA = IFNULL(Quincena, 0));
END
GO
-- The active period: the latest open one.
CREATE PROCEDURE LiqLeche_Buscar_ControlPeriodo_Activo()
BEGIN
  SELECT c.COPE_ID, c.COPE_PERIODO, c.COPE_NROQUINCENA, c.COPE_FECHA, c.COPE_ESTADO
    FROM CONTROL_PERIODOS c WHERE c.COPE_ESTADO = 0
   ORDER BY c.COPE_PERIODO DESC, c.COPE_NROQUINCENA DESC LIMIT 1;
END
GO
CREATE PROCEDURE LiqLeche_Actualiza_ControlPeriodo(IN pXml LONGTEXT)
BEGIN
  DECLARE vId INT DEFAULT LiqLeche_fnXNum(pXml, '/dtoControlPeriodo', 0, 'COPE_ID');
  DECLARE vPer CHAR(7) DEFAULT LiqLeche_fnPeriodo(LiqLeche_fnXTxt(pXml, '/dtoControlPeriodo', 0, 'COPE_PERIODO'));
  DECLARE vQ INT DEFAULT LiqLeche_fnXNum(pXml, '/dtoControlPeriodo', 0, 'COPE_NROQUINCENA');
  DECLARE vFec DATETIME DEFAULT LiqLeche_fnFecha(LiqLeche_fnXTxt(pXml, '/dtoControlPeriodo', 0, 'COPE_FECHA'));
  DECLARE vEst INT DEFAULT LiqLeche_fnXNum(pXml, '/dtoControlPeriodo', 0, 'COPE_ESTADO');
  IF NOT (vPer REGEXP '^\\d{4}-\\d\\d$' AND SUBSTRING(vPer, 6, 2) BETWEEN '01' AND '12') THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'El período debe tener el formato yyyy-MM.';
  END IF;
  IF vQ NOT IN (1, 2) THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'La quincena debe ser 1 o 2.';
  END IF;
  IF vId = 0 THEN
    SET vId = IFNULL((SELECT c.COPE_ID FROM CONTROL_PERIODOS c WHERE c.COPE_PERIODO = vPer AND c.COPE_NROQUINCENA = vQ), 0);
  ELSEIF NOT EXISTS (SELECT 1 FROM CONTROL_PERIODOS c WHERE c.COPE_ID = vId) THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'El número de período no existe.';
  ELSEIF EXISTS (SELECT 1 FROM CONTROL_PERIODOS c WHERE c.COPE_PERIODO = vPer AND c.COPE_NROQUINCENA = vQ AND c.COPE_ID <> vId) THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'El período y quincena ya existen con otro número.';
  END IF;
  IF vId = 0 THEN
    INSERT INTO CONTROL_PERIODOS (COPE_PERIODO, COPE_NROQUINCENA, COPE_FECHA, COPE_ESTADO) VALUES (vPer, vQ, IFNULL(vFec, NOW()), vEst);
    SET vId = LAST_INSERT_ID();
  ELSE
    -- COPE_FECHA stays: a DTO filled by Buscar carries it as text in the client's culture.
    UPDATE CONTROL_PERIODOS c SET c.COPE_PERIODO = vPer, c.COPE_NROQUINCENA = vQ, c.COPE_ESTADO = vEst WHERE c.COPE_ID = vId;
  END IF;
  SELECT vId AS Folio;
END
GO
CREATE PROCEDURE LiqLeche_Elimina_ControlPeriodo(IN pXml LONGTEXT)
BEGIN
  DECLARE vId INT DEFAULT LiqLeche_fnXNum(pXml, '/dtoControlPeriodo', 0, 'COPE_ID');
  DECLARE vPer CHAR(7) DEFAULT LiqLeche_fnPeriodo(LiqLeche_fnXTxt(pXml, '/dtoControlPeriodo', 0, 'COPE_PERIODO'));
  DECLARE vQ INT DEFAULT LiqLeche_fnXNum(pXml, '/dtoControlPeriodo', 0, 'COPE_NROQUINCENA');
  IF vId = 0 THEN
    SET vId = IFNULL((SELECT c.COPE_ID FROM CONTROL_PERIODOS c WHERE c.COPE_PERIODO = vPer AND c.COPE_NROQUINCENA = vQ), 0);
  END IF;
  SET vPer = (SELECT c.COPE_PERIODO FROM CONTROL_PERIODOS c WHERE c.COPE_ID = vId),
      vQ = (SELECT c.COPE_NROQUINCENA FROM CONTROL_PERIODOS c WHERE c.COPE_ID = vId);
  IF vPer IS NULL THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'El período no existe.';
  END IF;
  IF EXISTS (SELECT 1 FROM PRODUCCION_LECHE pr WHERE pr.COPE_ID = vId)
     OR EXISTS (SELECT 1 FROM FACTURA_COOPERADO f WHERE f.COPE_ID = vId)
     OR EXISTS (SELECT 1 FROM LIQUIDACION l WHERE l.COPE_PERIODO = vPer AND l.COPE_NROQUINCENA = vQ) THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'No se puede eliminar el período: tiene producción, facturas o liquidaciones.';
  END IF;
  DELETE FROM CONTROL_PERIODOS WHERE COPE_ID = vId;
END
GO
CREATE PROCEDURE LiqLeche_Cerrar_ControlPeriodo(IN pXml LONGTEXT)
BEGIN
  DECLARE vId INT DEFAULT LiqLeche_fnXNum(pXml, '/dtoControlPeriodo', 0, 'COPE_ID');
  IF vId = 0 THEN
    SET vId = IFNULL((SELECT c.COPE_ID FROM CONTROL_PERIODOS c
                       WHERE c.COPE_PERIODO = LiqLeche_fnPeriodo(LiqLeche_fnXTxt(pXml, '/dtoControlPeriodo', 0, 'COPE_PERIODO'))
                         AND c.COPE_NROQUINCENA = LiqLeche_fnXNum(pXml, '/dtoControlPeriodo', 0, 'COPE_NROQUINCENA')), 0);
  END IF;
  IF NOT EXISTS (SELECT 1 FROM CONTROL_PERIODOS c WHERE c.COPE_ID = vId) THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'El período no existe.';
  END IF;
  UPDATE CONTROL_PERIODOS c SET c.COPE_ESTADO = 1 WHERE c.COPE_ID = vId;
  SELECT c.COPE_ID, c.COPE_PERIODO, c.COPE_NROQUINCENA, c.COPE_FECHA, c.COPE_ESTADO FROM CONTROL_PERIODOS c WHERE c.COPE_ID = vId;
END
GO
CREATE PROCEDURE LiqLeche_Buscar_UltimoPeriodo()
BEGIN
  SELECT c.COPE_ID, c.COPE_PERIODO, c.COPE_NROQUINCENA, c.COPE_FECHA, c.COPE_ESTADO
    FROM CONTROL_PERIODOS c ORDER BY c.COPE_PERIODO DESC, c.COPE_NROQUINCENA DESC LIMIT 1;
END
GO
-- Advances the period control: when no period is open, opens the fortnight after the latest one
-- (the current fortnight when there is none).
CREATE PROCEDURE ActualizaPeriodo()
BEGIN
  DECLARE vPer CHAR(7);
  DECLARE vQ INT;
  IF NOT EXISTS (SELECT 1 FROM CONTROL_PERIODOS c WHERE c.COPE_ESTADO = 0) THEN
    SELECT c.COPE_PERIODO, c.COPE_NROQUINCENA INTO vPer, vQ
      FROM CONTROL_PERIODOS c ORDER BY c.COPE_PERIODO DESC, c.COPE_NROQUINCENA DESC LIMIT 1;
    IF vPer IS NULL THEN
      SET vPer = DATE_FORMAT(CURDATE(), '%Y-%m'), vQ = IF(DAY(CURDATE()) <= 15, 1, 2);
    ELSEIF vQ = 1 THEN
      SET vQ = 2;
    ELSE
      SET vPer = DATE_FORMAT(STR_TO_DATE(CONCAT(vPer, '-01'), '%Y-%m-%d') + INTERVAL 1 MONTH, '%Y-%m'), vQ = 1;
    END IF;
    INSERT INTO CONTROL_PERIODOS (COPE_PERIODO, COPE_NROQUINCENA, COPE_FECHA, COPE_ESTADO) VALUES (vPer, vQ, NOW(), 0);
  END IF;
END
GO

-- ---------- Plantas ----------
CREATE PROCEDURE Courier_Buscar_Plantas(IN Codigo INT, IN Orden VARCHAR(10), IN Forma VARCHAR(10), IN Buscar VARCHAR(100), IN Vigencia VARCHAR(5))
BEGIN
  DECLARE vDesc INT DEFAULT UPPER(CONCAT(IFNULL(Orden, ''), IFNULL(Forma, ''))) LIKE '%D%';
  SELECT p.PLAT_ID, p.PLAT_CODIGO, p.PLAT_RUT, p.PLAT_DV, p.PLAT_NOMBRE, p.PLAT_ABREVIACION, p.PLAT_DIRECCIOM, p.PLAT_COMUNA,
         p.PLAT_CIUDAD, p.PLAT_IND_COMISION, p.PLAT_PORCENTAJE_COMISION, p.PLAT_VIGENCIA, p.PLAT_FECHA_INGRESO,
         p.USER_CUENTA_INGRESO, p.PLAT_FECHA_ULTMOD, p.USER_CUENTA_ULTMOD
    FROM PLANTAS p
   WHERE (IFNULL(Codigo, 0) = 0 OR p.PLAT_CODIGO = Codigo)
     AND (IFNULL(Buscar, '') = '' OR p.PLAT_NOMBRE LIKE CONCAT('%', Buscar, '%') OR p.PLAT_ABREVIACION LIKE CONCAT('%', Buscar, '%'))
     AND LiqLeche_fnVigencia(p.PLAT_VIGENCIA, Vigencia)
   ORDER BY IF(vDesc, LiqLeche_fnOrden(Orden, Forma, p.PLAT_CODIGO, p.PLAT_NOMBRE), NULL) DESC,
            LiqLeche_fnOrden(Orden, Forma, p.PLAT_CODIGO, p.PLAT_NOMBRE);
END
GO
CREATE PROCEDURE Courier_Actualiza_Plantas(IN pXml LONGTEXT)
BEGIN
  DECLARE vCod INT DEFAULT LiqLeche_fnXNum(pXml, '/dtoPlantas', 0, 'PLAT_CODIGO');
  DECLARE vUsrI VARCHAR(15) DEFAULT LEFT(LiqLeche_fnXTxt(pXml, '/dtoPlantas', 0, 'USER_CUENTA_INGRESO'), 15);
  DECLARE vUsrM VARCHAR(15) DEFAULT LEFT(LiqLeche_fnXTxt(pXml, '/dtoPlantas', 0, 'USER_CUENTA_ULTMOD'), 15);
  DECLARE vId INT;
  DECLARE i INT DEFAULT 1;
  DECLARE n INT DEFAULT LiqLeche_fnXCant(pXml, '/dtoPlantas/Contactos/reg');
  DECLARE EXIT HANDLER FOR SQLEXCEPTION BEGIN ROLLBACK; RESIGNAL; END;
  IF vCod < 1 OR vCod > 999 THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'El código de planta debe estar entre 001 y 999.';
  END IF;
  START TRANSACTION;
  SET vId = (SELECT p.PLAT_ID FROM PLANTAS p WHERE p.PLAT_CODIGO = vCod);
  IF vId IS NULL THEN
    INSERT INTO PLANTAS (PLAT_CODIGO, PLAT_RUT, PLAT_DV, PLAT_NOMBRE, PLAT_ABREVIACION, PLAT_DIRECCIOM, PLAT_COMUNA, PLAT_CIUDAD,
                         PLAT_IND_COMISION, PLAT_PORCENTAJE_COMISION, PLAT_VIGENCIA, PLAT_FECHA_INGRESO, USER_CUENTA_INGRESO,
                         PLAT_FECHA_ULTMOD, USER_CUENTA_ULTMOD)
    VALUES (vCod, LiqLeche_fnXNum(pXml, '/dtoPlantas', 0, 'PLAT_RUT'), LiqLeche_fnXTxt(pXml, '/dtoPlantas', 0, 'PLAT_DV'),
            LiqLeche_fnXTxt(pXml, '/dtoPlantas', 0, 'PLAT_NOMBRE'), LiqLeche_fnXTxt(pXml, '/dtoPlantas', 0, 'PLAT_ABREVIACION'),
            LiqLeche_fnXTxt(pXml, '/dtoPlantas', 0, 'PLAT_DIRECCIOM'), LiqLeche_fnXNum(pXml, '/dtoPlantas', 0, 'PLAT_COMUNA'),
            LiqLeche_fnXNum(pXml, '/dtoPlantas', 0, 'PLAT_CIUDAD'), LiqLeche_fnXNum(pXml, '/dtoPlantas', 0, 'PLAT_IND_COMISION'),
            LiqLeche_fnXNum(pXml, '/dtoPlantas', 0, 'PLAT_PORCENTAJE_COMISION'), LiqLeche_fnXNum(pXml, '/dtoPlantas', 0, 'PLAT_VIGENCIA'),
            NOW(), IFNULL(NULLIF(vUsrI, ''), vUsrM), NOW(), IFNULL(NULLIF(vUsrI, ''), vUsrM));
    SET vId = LAST_INSERT_ID();
  ELSE
    UPDATE PLANTAS p
       SET p.PLAT_RUT = LiqLeche_fnXNum(pXml, '/dtoPlantas', 0, 'PLAT_RUT'), p.PLAT_DV = LiqLeche_fnXTxt(pXml, '/dtoPlantas', 0, 'PLAT_DV'),
           p.PLAT_NOMBRE = LiqLeche_fnXTxt(pXml, '/dtoPlantas', 0, 'PLAT_NOMBRE'),
           p.PLAT_ABREVIACION = LiqLeche_fnXTxt(pXml, '/dtoPlantas', 0, 'PLAT_ABREVIACION'),
           p.PLAT_DIRECCIOM = LiqLeche_fnXTxt(pXml, '/dtoPlantas', 0, 'PLAT_DIRECCIOM'),
           p.PLAT_COMUNA = LiqLeche_fnXNum(pXml, '/dtoPlantas', 0, 'PLAT_COMUNA'), p.PLAT_CIUDAD = LiqLeche_fnXNum(pXml, '/dtoPlantas', 0, 'PLAT_CIUDAD'),
           p.PLAT_IND_COMISION = LiqLeche_fnXNum(pXml, '/dtoPlantas', 0, 'PLAT_IND_COMISION'),
           p.PLAT_PORCENTAJE_COMISION = LiqLeche_fnXNum(pXml, '/dtoPlantas', 0, 'PLAT_PORCENTAJE_COMISION'),
           p.PLAT_VIGENCIA = LiqLeche_fnXNum(pXml, '/dtoPlantas', 0, 'PLAT_VIGENCIA'),
           p.PLAT_FECHA_ULTMOD = NOW(), p.USER_CUENTA_ULTMOD = IFNULL(NULLIF(vUsrM, ''), vUsrI)
     WHERE p.PLAT_ID = vId;
  END IF;
  -- Contacts only when the DTO carries the array: then it is the whole list.
  IF LiqLeche_fnXCant(pXml, '/dtoPlantas/Contactos') > 0 THEN
    DELETE FROM CONTACTOS_PLANTA WHERE PLAT_ID = vId;
    WHILE i <= n DO
      INSERT INTO CONTACTOS_PLANTA (PLAT_ID, COPL_NOMBRE, COPL_CARGO, COPL_MAIL, COPL_TELEFONO)
      VALUES (vId, LiqLeche_fnXTxt(pXml, '/dtoPlantas/Contactos/reg', i, 'COPL_NOMBRE'),
              LiqLeche_fnXTxt(pXml, '/dtoPlantas/Contactos/reg', i, 'COPL_CARGO'),
              LiqLeche_fnXTxt(pXml, '/dtoPlantas/Contactos/reg', i, 'COPL_MAIL'),
              LiqLeche_fnXTxt(pXml, '/dtoPlantas/Contactos/reg', i, 'COPL_TELEFONO'));
      SET i = i + 1;
    END WHILE;
  END IF;
  COMMIT;
END
GO
CREATE PROCEDURE Courier_Elimina_Plantas(IN pXml LONGTEXT)
BEGIN
  DECLARE vId INT DEFAULT (SELECT p.PLAT_ID FROM PLANTAS p WHERE p.PLAT_CODIGO = LiqLeche_fnXNum(pXml, '/dtoPlantas', 0, 'PLAT_CODIGO'));
  IF vId IS NULL THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'La planta no existe.';
  END IF;
  IF EXISTS (SELECT 1 FROM PRODUCTORES_PLANTAS x WHERE x.PLAT_ID = vId) OR EXISTS (SELECT 1 FROM PRODUCCION_LECHE x WHERE x.PLAT_ID = vId)
     OR EXISTS (SELECT 1 FROM FACTURA_COOPERADO x WHERE x.PLAT_ID = vId) THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'No se puede eliminar la planta: tiene productores, producción o facturas asociadas.';
  END IF;
  DELETE FROM CONTACTOS_PLANTA WHERE PLAT_ID = vId;
  DELETE FROM PLANTAS WHERE PLAT_ID = vId;
END
GO

-- ---------- Tipos de cuenta bancaria ----------
CREATE PROCEDURE Courier_Buscar_TpoCtaBco(IN Codigo INT, IN Orden VARCHAR(10), IN Forma VARCHAR(10), IN Buscar VARCHAR(100), IN Vigencia VARCHAR(5))
BEGIN
  DECLARE vDesc INT DEFAULT UPPER(CONCAT(IFNULL(Orden, ''), IFNULL(Forma, ''))) LIKE '%D%';
  SELECT t.TPCB_ID, t.TPCB_COPDIGO, t.TPCB_DECRIPCION, t.TPCB_ABREVIACION, t.TPCB_VIGENCIA
    FROM TIPO_CUENTA_BANCO t
   WHERE (IFNULL(Codigo, 0) = 0 OR t.TPCB_COPDIGO = Codigo)
     AND (IFNULL(Buscar, '') = '' OR t.TPCB_DECRIPCION LIKE CONCAT('%', Buscar, '%') OR t.TPCB_ABREVIACION LIKE CONCAT('%', Buscar, '%'))
     AND LiqLeche_fnVigencia(t.TPCB_VIGENCIA, Vigencia)
   ORDER BY IF(vDesc, LiqLeche_fnOrden(Orden, Forma, t.TPCB_COPDIGO, t.TPCB_DECRIPCION), NULL) DESC,
            LiqLeche_fnOrden(Orden, Forma, t.TPCB_COPDIGO, t.TPCB_DECRIPCION);
END
GO
CREATE PROCEDURE Courier_Actualiza_TpoCtaBco(IN pXml LONGTEXT)
BEGIN
  DECLARE vCod INT DEFAULT LiqLeche_fnXNum(pXml, '/dtoMantTpoCtaBco', 0, 'TPCB_COPDIGO');
  IF vCod < 1 OR vCod > 999 THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'El código del tipo de cuenta debe estar entre 1 y 999.';
  END IF;
  INSERT INTO TIPO_CUENTA_BANCO (TPCB_COPDIGO, TPCB_DECRIPCION, TPCB_ABREVIACION, TPCB_VIGENCIA)
  VALUES (vCod, LiqLeche_fnXTxt(pXml, '/dtoMantTpoCtaBco', 0, 'TPCB_DECRIPCION'), LiqLeche_fnXTxt(pXml, '/dtoMantTpoCtaBco', 0, 'TPCB_ABREVIACION'),
          LiqLeche_fnXNum(pXml, '/dtoMantTpoCtaBco', 0, 'TPCB_VIGENCIA'))
  ON DUPLICATE KEY UPDATE TPCB_DECRIPCION = VALUES(TPCB_DECRIPCION), TPCB_ABREVIACION = VALUES(TPCB_ABREVIACION), TPCB_VIGENCIA = VALUES(TPCB_VIGENCIA);
END
GO
CREATE PROCEDURE Courier_Elimina_TpoCtaBco(IN pXml LONGTEXT)
BEGIN
  DECLARE vId INT DEFAULT (SELECT t.TPCB_ID FROM TIPO_CUENTA_BANCO t WHERE t.TPCB_COPDIGO = LiqLeche_fnXNum(pXml, '/dtoMantTpoCtaBco', 0, 'TPCB_COPDIGO'));
  IF vId IS NULL THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'El tipo de cuenta bancaria no existe.';
  END IF;
  IF EXISTS (SELECT 1 FROM CUENTAS_BANCARIAS c WHERE c.TPCB_ID = vId) THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'No se puede eliminar el tipo de cuenta: está en cuentas de productores.';
  END IF;
  DELETE FROM TIPO_CUENTA_BANCO WHERE TPCB_ID = vId;
END
GO

-- ---------- Bancos (same shapes as the tipos de cuenta; Codigo is the 3-digit text code) ----------
CREATE PROCEDURE Courier_Buscar_Bancos(IN Codigo VARCHAR(10), IN Orden VARCHAR(10), IN Forma VARCHAR(10), IN Buscar VARCHAR(100), IN Vigencia VARCHAR(5))
BEGIN
  DECLARE vDesc INT DEFAULT UPPER(CONCAT(IFNULL(Orden, ''), IFNULL(Forma, ''))) LIKE '%D%';
  DECLARE vCod VARCHAR(10) DEFAULT TRIM(IFNULL(Codigo, ''));
  IF vCod REGEXP '^\\d+$' THEN SET vCod = LPAD(CAST(vCod AS UNSIGNED), 3, '0'); END IF;
  SELECT b.BANC_ID, b.BANC_CODIGO, b.BANC_DESCRIPCION, b.BANC_ABREVIACION, b.BANC_VIGENCIA
    FROM BANCOS b
   WHERE (vCod IN ('', '000') OR b.BANC_CODIGO = vCod)
     AND (IFNULL(Buscar, '') = '' OR b.BANC_DESCRIPCION LIKE CONCAT('%', Buscar, '%') OR b.BANC_ABREVIACION LIKE CONCAT('%', Buscar, '%'))
     AND LiqLeche_fnVigencia(b.BANC_VIGENCIA, Vigencia)
   ORDER BY IF(vDesc, LiqLeche_fnOrden(Orden, Forma, b.BANC_CODIGO, b.BANC_DESCRIPCION), NULL) DESC,
            LiqLeche_fnOrden(Orden, Forma, b.BANC_CODIGO, b.BANC_DESCRIPCION);
END
GO
CREATE PROCEDURE Courier_Actualiza_Bancos(IN pXml LONGTEXT)
BEGIN
  DECLARE vCod VARCHAR(10) DEFAULT TRIM(LiqLeche_fnXTxt(pXml, '/dtoBancos', 0, 'BANC_CODIGO'));
  IF vCod REGEXP '^\\d+$' THEN SET vCod = LPAD(CAST(vCod AS UNSIGNED), 3, '0'); END IF;
  IF vCod IN ('', '000') OR LENGTH(vCod) > 3 THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'El código del banco debe tener tres dígitos (001 a 999).';
  END IF;
  INSERT INTO BANCOS (BANC_CODIGO, BANC_DESCRIPCION, BANC_ABREVIACION, BANC_VIGENCIA)
  VALUES (vCod, LiqLeche_fnXTxt(pXml, '/dtoBancos', 0, 'BANC_DESCRIPCION'), LiqLeche_fnXTxt(pXml, '/dtoBancos', 0, 'BANC_ABREVIACION'),
          LiqLeche_fnXNum(pXml, '/dtoBancos', 0, 'BANC_VIGENCIA'))
  ON DUPLICATE KEY UPDATE BANC_DESCRIPCION = VALUES(BANC_DESCRIPCION), BANC_ABREVIACION = VALUES(BANC_ABREVIACION), BANC_VIGENCIA = VALUES(BANC_VIGENCIA);
END
GO
CREATE PROCEDURE Courier_Elimina_Bancos(IN pXml LONGTEXT)
BEGIN
  DECLARE vCod VARCHAR(10) DEFAULT TRIM(LiqLeche_fnXTxt(pXml, '/dtoBancos', 0, 'BANC_CODIGO'));
  DECLARE vId INT;
  IF vCod REGEXP '^\\d+$' THEN SET vCod = LPAD(CAST(vCod AS UNSIGNED), 3, '0'); END IF;
  SET vId = (SELECT b.BANC_ID FROM BANCOS b WHERE b.BANC_CODIGO = vCod);
  IF vId IS NULL THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'El banco no existe.';
  END IF;
  IF EXISTS (SELECT 1 FROM CUENTAS_BANCARIAS c WHERE c.BANC_ID = vId) OR EXISTS (SELECT 1 FROM LIQUIDACION l WHERE l.BANC_ID = vId) THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'No se puede eliminar el banco: está en cuentas de productores o en cheques.';
  END IF;
  DELETE FROM BANCOS WHERE BANC_ID = vId;
END
GO

-- ---------- Cargos y abonos directos (CAD) ----------
CREATE PROCEDURE LiqLeche_Buscar_Cad(IN Codigo INT)
BEGIN
  SELECT m.MCAD_ID, m.MCAD_CODIGO, m.MCAD_DESCRIPCION, m.MCAD_ABREVIACION, m.MCAD_TIPO, m.MCAD_IND_TIPO_CALCULO, m.MCAD_VALOR,
         m.MCAD_PORCENTAJE, m.MCAD_FECHA_INGRESO, m.USER_CUENTA_INGRESO, m.MCAD_FECHA_ULTMOD, m.USER_CUENTA_ULTMOD,
         IF(m.MCAD_TIPO = 1, 'Cargo', 'Abono') AS TIPO, LiqLeche_fnCalculo(m.MCAD_IND_TIPO_CALCULO) AS Calculo
    FROM MAESTRO_CAD m
   WHERE IFNULL(Codigo, 0) = 0 OR m.MCAD_CODIGO = Codigo
   ORDER BY m.MCAD_CODIGO;
END
GO
CREATE PROCEDURE LiqLeche_Actualiza_Cad(IN pXml LONGTEXT)
BEGIN
  DECLARE vCod INT DEFAULT LiqLeche_fnXNum(pXml, '/dtoCad', 0, 'MCAD_CODIGO');
  DECLARE vTipo INT DEFAULT LiqLeche_fnXNum(pXml, '/dtoCad', 0, 'MCAD_TIPO');
  DECLARE vCalc INT DEFAULT LiqLeche_fnXNum(pXml, '/dtoCad', 0, 'MCAD_IND_TIPO_CALCULO');
  DECLARE vUsrI VARCHAR(15) DEFAULT LEFT(LiqLeche_fnXTxt(pXml, '/dtoCad', 0, 'USER_CUENTA_INGRESO'), 15);
  DECLARE vUsrM VARCHAR(15) DEFAULT LEFT(LiqLeche_fnXTxt(pXml, '/dtoCad', 0, 'USER_CUENTA_ULTMOD'), 15);
  IF vCod < 1 OR vCod > 999 THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'El código del CAD debe estar entre 1 y 999.';
  END IF;
  IF vTipo NOT IN (1, 2) THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'El tipo de CAD debe ser Cargo o Abono.';
  END IF;
  IF vCalc NOT BETWEEN 1 AND 5 THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'Debe indicar el indicador de calculo.';
  END IF;
  INSERT INTO MAESTRO_CAD (MCAD_CODIGO, MCAD_DESCRIPCION, MCAD_ABREVIACION, MCAD_TIPO, MCAD_IND_TIPO_CALCULO, MCAD_VALOR, MCAD_PORCENTAJE,
                           MCAD_FECHA_INGRESO, USER_CUENTA_INGRESO, MCAD_FECHA_ULTMOD, USER_CUENTA_ULTMOD)
  VALUES (vCod, LiqLeche_fnXTxt(pXml, '/dtoCad', 0, 'MCAD_DESCRIPCION'), LiqLeche_fnXTxt(pXml, '/dtoCad', 0, 'MCAD_ABREVIACION'), vTipo, vCalc,
          LiqLeche_fnXNum(pXml, '/dtoCad', 0, 'MCAD_VALOR'), LiqLeche_fnXNum(pXml, '/dtoCad', 0, 'MCAD_PORCENTAJE'),
          NOW(), IFNULL(NULLIF(vUsrI, ''), vUsrM), NOW(), IFNULL(NULLIF(vUsrI, ''), vUsrM))
  ON DUPLICATE KEY UPDATE MCAD_DESCRIPCION = VALUES(MCAD_DESCRIPCION), MCAD_ABREVIACION = VALUES(MCAD_ABREVIACION), MCAD_TIPO = VALUES(MCAD_TIPO),
     MCAD_IND_TIPO_CALCULO = VALUES(MCAD_IND_TIPO_CALCULO), MCAD_VALOR = VALUES(MCAD_VALOR), MCAD_PORCENTAJE = VALUES(MCAD_PORCENTAJE),
     MCAD_FECHA_ULTMOD = NOW(), USER_CUENTA_ULTMOD = IFNULL(NULLIF(vUsrM, ''), vUsrI);
END
GO
CREATE PROCEDURE LiqLeche_Elimina_Cad(IN pXml LONGTEXT)
BEGIN
  DECLARE vId INT DEFAULT (SELECT m.MCAD_ID FROM MAESTRO_CAD m WHERE m.MCAD_CODIGO = LiqLeche_fnXNum(pXml, '/dtoCad', 0, 'MCAD_CODIGO'));
  IF vId IS NULL THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'El CAD no existe.';
  END IF;
  IF EXISTS (SELECT 1 FROM LIQUIDACION_CAD x WHERE x.MCAD_ID = vId) THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'No se puede eliminar el CAD: está en liquidaciones.';
  END IF;
  DELETE FROM MAESTRO_CAD WHERE MCAD_ID = vId;
END
GO

-- ---------- Productores ----------
-- By code when given, else by RUT, else by name (list). Tables 1 to 3 (plants, related clients,
-- bank accounts) belong to the first producer found.
CREATE PROCEDURE LiqLeche_Buscar_Productores(IN Codigo INT, IN RUT INT, IN Descripcion VARCHAR(100))
BEGIN
  DECLARE vId INT;
  SELECT p.PROD_ID, p.PROD_CODIGO, p.PROD_RUT, p.PROD_DV, p.PROD_RAZON_SOCIAL, p.PROD_DIRECCION, p.PROD_COMUNA, p.PROD_CIUDAD,
         p.PROD_TELEFONO, IFNULL(p.PROD_CORREO, '') AS PROD_CORREO, IFNULL(p.PROD_CORREO2, '') AS PROD_CORREO2,
         IFNULL(p.PROD_CORREO3, '') AS PROD_CORREO3, IFNULL(p.PROD_CORREO4, '') AS PROD_CORREO4, p.PROD_ENTREGA_DIRECTA,
         p.PROD_APL_COMISION, p.PROD_IND_LIQUIDACION, p.PROD_FECHA_INGRESO, p.USER_CUENTA_INGRESO, p.PROD_FECHA_ULTMOD,
         p.USER_CUENTA_ULTMOD, p.PROD_VIGENCIA, LiqLeche_fnRut(p.PROD_RUT, p.PROD_DV) AS RUT_FORMATO
    FROM PRODUCTORES p
   WHERE IF(IFNULL(Codigo, 0) <> 0, p.PROD_CODIGO = Codigo,
            IF(IFNULL(RUT, 0) <> 0, p.PROD_RUT = RUT,
               IFNULL(Descripcion, '') = '' OR p.PROD_RAZON_SOCIAL LIKE CONCAT('%', Descripcion, '%')))
   ORDER BY IF(IFNULL(Codigo, 0) = 0 AND IFNULL(RUT, 0) = 0, p.PROD_RAZON_SOCIAL, ''), p.PROD_CODIGO;
  SET vId = (SELECT p.PROD_ID FROM PRODUCTORES p
              WHERE IF(IFNULL(Codigo, 0) <> 0, p.PROD_CODIGO = Codigo,
                       IF(IFNULL(RUT, 0) <> 0, p.PROD_RUT = RUT,
                          IFNULL(Descripcion, '') = '' OR p.PROD_RAZON_SOCIAL LIKE CONCAT('%', Descripcion, '%')))
              ORDER BY IF(IFNULL(Codigo, 0) = 0 AND IFNULL(RUT, 0) = 0, p.PROD_RAZON_SOCIAL, ''), p.PROD_CODIGO LIMIT 1);
  SELECT x.PRPL_ID, x.PLAT_ID, pl.PLAT_CODIGO, pl.PLAT_NOMBRE
    FROM PRODUCTORES_PLANTAS x JOIN PLANTAS pl ON pl.PLAT_ID = x.PLAT_ID
   WHERE x.PROD_ID = vId ORDER BY pl.PLAT_CODIGO;
  -- Column order matters: the form adds rows to this table by position.
  SELECT r.PRPR_ID, p.PROD_CODIGO, LiqLeche_fnRut(p.PROD_RUT, p.PROD_DV) AS RUT_RELACIONADO, r.PROD_ID, p.PROD_RAZON_SOCIAL,
         r.PROD_ID_RELACIONADO
    FROM PRODUCTORES_RELACIONADOS r JOIN PRODUCTORES p ON p.PROD_ID = r.PROD_ID_RELACIONADO
   WHERE r.PROD_ID = vId ORDER BY p.PROD_CODIGO;
  SELECT c.CTBA_NRO_CUENTA, c.TPCB_ID, c.BANC_ID, c.CTBA_ID, c.PROD_ID
    FROM CUENTAS_BANCARIAS c WHERE c.PROD_ID = vId ORDER BY c.CTBA_ID;
END
GO
-- Producers with a RUT; the ones that may be associated (code 12, or 11 without settlement) first.
CREATE PROCEDURE LiqLeche_Buscar_Productores_Relacionados(IN RUT INT)
BEGIN
  SELECT p.PROD_ID, p.PROD_CODIGO, p.PROD_RUT, p.PROD_DV, p.PROD_RAZON_SOCIAL, p.PROD_IND_LIQUIDACION
    FROM PRODUCTORES p
   WHERE p.PROD_RUT = RUT
   ORDER BY (LEFT(p.PROD_CODIGO, 2) = '12' OR (LEFT(p.PROD_CODIGO, 2) = '11' AND p.PROD_IND_LIQUIDACION = 0)) DESC, p.PROD_CODIGO;
END
GO
-- Clients or debtors that may be associated to a producer, by name.
CREATE PROCEDURE LiqLeche_Buscar_ProductoresAsociado(IN Descripcion VARCHAR(100))
BEGIN
  SELECT p.PROD_CODIGO, LiqLeche_fnRut(p.PROD_RUT, p.PROD_DV) AS RUT, p.PROD_RAZON_SOCIAL, p.PROD_ID, p.PROD_RUT, p.PROD_DV
    FROM PRODUCTORES p
   WHERE (LEFT(p.PROD_CODIGO, 2) = '12' OR (LEFT(p.PROD_CODIGO, 2) = '11' AND p.PROD_IND_LIQUIDACION = 0))
     AND (IFNULL(Descripcion, '') = '' OR p.PROD_RAZON_SOCIAL LIKE CONCAT('%', Descripcion, '%'))
   ORDER BY p.PROD_RAZON_SOCIAL;
END
GO
-- Upsert by PROD_CODIGO. Each array the DTO carries is the producer's whole list: plants are
-- replaced, related producers and bank accounts kept by id, added (id 0) or dropped.
CREATE PROCEDURE LiqLeche_Actualiza_Productores(IN pXml LONGTEXT)
BEGIN
  DECLARE vId INT DEFAULT LiqLeche_fnXNum(pXml, '/dtoProductores', 0, 'PROD_ID');
  DECLARE vCod INT DEFAULT LiqLeche_fnXNum(pXml, '/dtoProductores', 0, 'PROD_CODIGO');
  DECLARE vUsrI VARCHAR(15) DEFAULT LEFT(LiqLeche_fnXTxt(pXml, '/dtoProductores', 0, 'USER_CUENTA_INGRESO'), 15);
  DECLARE vUsrM VARCHAR(15) DEFAULT LEFT(LiqLeche_fnXTxt(pXml, '/dtoProductores', 0, 'USER_CUENTA_ULTMOD'), 15);
  DECLARE i INT;
  DECLARE n INT;
  DECLARE vRel INT;
  DECLARE vCta INT;
  DECLARE vLista TEXT;
  DECLARE EXIT HANDLER FOR SQLEXCEPTION BEGIN ROLLBACK; RESIGNAL; END;
  IF vCod = 0 THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'Debe ingresar el código del productor.';
  END IF;
  IF vId = 0 THEN
    SET vId = IFNULL((SELECT p.PROD_ID FROM PRODUCTORES p WHERE p.PROD_CODIGO = vCod), 0);
  ELSEIF EXISTS (SELECT 1 FROM PRODUCTORES p WHERE p.PROD_CODIGO = vCod AND p.PROD_ID <> vId) THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'El código ya pertenece a otro productor.';
  END IF;
  START TRANSACTION;
  IF vId = 0 OR NOT EXISTS (SELECT 1 FROM PRODUCTORES p WHERE p.PROD_ID = vId) THEN
    INSERT INTO PRODUCTORES (PROD_CODIGO, PROD_RUT, PROD_DV, PROD_RAZON_SOCIAL, PROD_DIRECCION, PROD_COMUNA, PROD_CIUDAD, PROD_TELEFONO,
                             PROD_CORREO, PROD_CORREO2, PROD_CORREO3, PROD_CORREO4, PROD_ENTREGA_DIRECTA, PROD_IND_LIQUIDACION,
                             PROD_APL_COMISION, PROD_FECHA_INGRESO, USER_CUENTA_INGRESO, PROD_FECHA_ULTMOD, USER_CUENTA_ULTMOD, PROD_VIGENCIA)
    VALUES (vCod, LiqLeche_fnXNum(pXml, '/dtoProductores', 0, 'PROD_RUT'), LiqLeche_fnXTxt(pXml, '/dtoProductores', 0, 'PROD_DV'),
            LiqLeche_fnXTxt(pXml, '/dtoProductores', 0, 'PROD_RAZON_SOCIAL'), LiqLeche_fnXTxt(pXml, '/dtoProductores', 0, 'PROD_DIRECCION'),
            LiqLeche_fnXNum(pXml, '/dtoProductores', 0, 'PROD_COMUNA'), LiqLeche_fnXNum(pXml, '/dtoProductores', 0, 'PROD_CIUDAD'),
            LiqLeche_fnXTxt(pXml, '/dtoProductores', 0, 'PROD_TELEFONO'), LiqLeche_fnXTxt(pXml, '/dtoProductores', 0, 'PROD_CORREO'),
            LiqLeche_fnXTxt(pXml, '/dtoProductores', 0, 'PROD_CORREO2'), LiqLeche_fnXTxt(pXml, '/dtoProductores', 0, 'PROD_CORREO3'),
            LiqLeche_fnXTxt(pXml, '/dtoProductores', 0, 'PROD_CORREO4'), LiqLeche_fnXNum(pXml, '/dtoProductores', 0, 'PROD_ENTREGA_DIRECTA'),
            LiqLeche_fnXNum(pXml, '/dtoProductores', 0, 'PROD_IND_LIQUIDACION'), LiqLeche_fnXNum(pXml, '/dtoProductores', 0, 'PROD_APL_COMISION'),
            NOW(), IFNULL(NULLIF(vUsrI, ''), vUsrM), NOW(), IFNULL(NULLIF(vUsrI, ''), vUsrM),
            LiqLeche_fnXNum(pXml, '/dtoProductores', 0, 'PROD_VIGENCIA'));
    SET vId = LAST_INSERT_ID();
  ELSE
    UPDATE PRODUCTORES p
       SET p.PROD_CODIGO = vCod, p.PROD_RUT = LiqLeche_fnXNum(pXml, '/dtoProductores', 0, 'PROD_RUT'),
           p.PROD_DV = LiqLeche_fnXTxt(pXml, '/dtoProductores', 0, 'PROD_DV'),
           p.PROD_RAZON_SOCIAL = LiqLeche_fnXTxt(pXml, '/dtoProductores', 0, 'PROD_RAZON_SOCIAL'),
           p.PROD_DIRECCION = LiqLeche_fnXTxt(pXml, '/dtoProductores', 0, 'PROD_DIRECCION'),
           p.PROD_COMUNA = LiqLeche_fnXNum(pXml, '/dtoProductores', 0, 'PROD_COMUNA'),
           p.PROD_CIUDAD = LiqLeche_fnXNum(pXml, '/dtoProductores', 0, 'PROD_CIUDAD'),
           p.PROD_TELEFONO = LiqLeche_fnXTxt(pXml, '/dtoProductores', 0, 'PROD_TELEFONO'),
           p.PROD_CORREO = LiqLeche_fnXTxt(pXml, '/dtoProductores', 0, 'PROD_CORREO'),
           p.PROD_CORREO2 = LiqLeche_fnXTxt(pXml, '/dtoProductores', 0, 'PROD_CORREO2'),
           p.PROD_CORREO3 = LiqLeche_fnXTxt(pXml, '/dtoProductores', 0, 'PROD_CORREO3'),
           p.PROD_CORREO4 = LiqLeche_fnXTxt(pXml, '/dtoProductores', 0, 'PROD_CORREO4'),
           p.PROD_ENTREGA_DIRECTA = LiqLeche_fnXNum(pXml, '/dtoProductores', 0, 'PROD_ENTREGA_DIRECTA'),
           p.PROD_IND_LIQUIDACION = LiqLeche_fnXNum(pXml, '/dtoProductores', 0, 'PROD_IND_LIQUIDACION'),
           p.PROD_APL_COMISION = LiqLeche_fnXNum(pXml, '/dtoProductores', 0, 'PROD_APL_COMISION'),
           p.PROD_VIGENCIA = LiqLeche_fnXNum(pXml, '/dtoProductores', 0, 'PROD_VIGENCIA'),
           p.PROD_FECHA_ULTMOD = NOW(), p.USER_CUENTA_ULTMOD = IFNULL(NULLIF(vUsrM, ''), vUsrI)
     WHERE p.PROD_ID = vId;
  END IF;
  IF LiqLeche_fnXCant(pXml, '/dtoProductores/ProdductoresPlantas') > 0 THEN
    DELETE FROM PRODUCTORES_PLANTAS WHERE PROD_ID = vId;
    SET i = 1, n = LiqLeche_fnXCant(pXml, '/dtoProductores/ProdductoresPlantas/RegPP');
    WHILE i <= n DO
      INSERT IGNORE INTO PRODUCTORES_PLANTAS (PROD_ID, PLAT_ID)
      SELECT vId, pl.PLAT_ID FROM PLANTAS pl WHERE pl.PLAT_ID = LiqLeche_fnXNum(pXml, '/dtoProductores/ProdductoresPlantas/RegPP', i, 'PLAT_ID');
      SET i = i + 1;
    END WHILE;
  END IF;
  IF LiqLeche_fnXCant(pXml, '/dtoProductores/ProductoresRelacionados') > 0 THEN
    SET i = 1, vLista = '', n = LiqLeche_fnXCant(pXml, '/dtoProductores/ProductoresRelacionados/RegP');
    WHILE i <= n DO
      SET vRel = LiqLeche_fnXNum(pXml, '/dtoProductores/ProductoresRelacionados/RegP', i, 'PROD_ID_RELACIONADO');
      IF vRel <> vId AND EXISTS (SELECT 1 FROM PRODUCTORES p WHERE p.PROD_ID = vRel) THEN
        INSERT IGNORE INTO PRODUCTORES_RELACIONADOS (PROD_ID, PROD_ID_RELACIONADO) VALUES (vId, vRel);
        SET vLista = CONCAT(vLista, ',', vRel);
      END IF;
      SET i = i + 1;
    END WHILE;
    DELETE FROM PRODUCTORES_RELACIONADOS WHERE PROD_ID = vId AND NOT FIND_IN_SET(PROD_ID_RELACIONADO, vLista);
  END IF;
  IF LiqLeche_fnXCant(pXml, '/dtoProductores/CuentasBancarias') > 0 THEN
    SET i = 1, vLista = '', n = LiqLeche_fnXCant(pXml, '/dtoProductores/CuentasBancarias/RegC');
    WHILE i <= n DO
      IF LiqLeche_fnXTxt(pXml, '/dtoProductores/CuentasBancarias/RegC', i, 'CTBA_NRO_CUENTA') = '' THEN
        SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'Debe ingresar el número de cada cuenta bancaria.';
      END IF;
      SET vCta = LiqLeche_fnXNum(pXml, '/dtoProductores/CuentasBancarias/RegC', i, 'CTBA_ID');
      IF EXISTS (SELECT 1 FROM CUENTAS_BANCARIAS c WHERE c.CTBA_ID = vCta AND c.PROD_ID = vId) THEN
        UPDATE CUENTAS_BANCARIAS c
           SET c.BANC_ID = LiqLeche_fnXNum(pXml, '/dtoProductores/CuentasBancarias/RegC', i, 'BANC_ID'),
               c.TPCB_ID = LiqLeche_fnXNum(pXml, '/dtoProductores/CuentasBancarias/RegC', i, 'TPCB_ID'),
               c.CTBA_NRO_CUENTA = LiqLeche_fnXTxt(pXml, '/dtoProductores/CuentasBancarias/RegC', i, 'CTBA_NRO_CUENTA')
         WHERE c.CTBA_ID = vCta;
      ELSE
        INSERT INTO CUENTAS_BANCARIAS (PROD_ID, BANC_ID, TPCB_ID, CTBA_NRO_CUENTA)
        VALUES (vId, LiqLeche_fnXNum(pXml, '/dtoProductores/CuentasBancarias/RegC', i, 'BANC_ID'),
                LiqLeche_fnXNum(pXml, '/dtoProductores/CuentasBancarias/RegC', i, 'TPCB_ID'),
                LiqLeche_fnXTxt(pXml, '/dtoProductores/CuentasBancarias/RegC', i, 'CTBA_NRO_CUENTA'));
        SET vCta = LAST_INSERT_ID();
      END IF;
      SET vLista = CONCAT(vLista, ',', vCta), i = i + 1;
    END WHILE;
    DELETE FROM CUENTAS_BANCARIAS WHERE PROD_ID = vId AND NOT FIND_IN_SET(CTBA_ID, vLista);
  END IF;
  COMMIT;
END
GO
CREATE PROCEDURE LiqLeche_Elimina_Productores(IN pXml LONGTEXT)
BEGIN
  DECLARE vId INT DEFAULT (SELECT p.PROD_ID FROM PRODUCTORES p WHERE p.PROD_CODIGO = LiqLeche_fnXNum(pXml, '/dtoProductores', 0, 'PROD_CODIGO'));
  DECLARE EXIT HANDLER FOR SQLEXCEPTION BEGIN ROLLBACK; RESIGNAL; END;
  IF vId IS NULL THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'El productor no existe.';
  END IF;
  IF EXISTS (SELECT 1 FROM PRODUCCION_LECHE x WHERE x.PROD_ID = vId) OR EXISTS (SELECT 1 FROM LIQUIDACION x WHERE x.PROD_ID = vId)
     OR EXISTS (SELECT 1 FROM SALDO_DOCUMENTOS x WHERE x.PROD_ID = vId) OR EXISTS (SELECT 1 FROM FACTURA_COOPERADO x WHERE x.PROD_ID = vId) THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'No se puede eliminar el productor: tiene producción, documentos, facturas o liquidaciones.';
  END IF;
  START TRANSACTION;
  DELETE FROM PRODUCTORES_PLANTAS WHERE PROD_ID = vId;
  DELETE FROM CUENTAS_BANCARIAS WHERE PROD_ID = vId;
  DELETE FROM PRODUCTORES_RELACIONADOS WHERE PROD_ID = vId OR PROD_ID_RELACIONADO = vId;
  DELETE FROM PRODUCTORES WHERE PROD_ID = vId;
  COMMIT;
END
GO
-- Rows when the producer (code) delivers to the plant (code).
CREATE PROCEDURE Courier_ValidaPlantaCoope(IN CodPL INT, IN CodPro INT)
BEGIN
  SELECT x.PRPL_ID, x.PLAT_ID, x.PROD_ID
    FROM PRODUCTORES_PLANTAS x
    JOIN PLANTAS pl ON pl.PLAT_ID = x.PLAT_ID
    JOIN PRODUCTORES p ON p.PROD_ID = x.PROD_ID
   WHERE pl.PLAT_CODIGO = CodPL AND p.PROD_CODIGO = CodPro;
END
GO

-- ---------- Producción ----------
-- Period by number (Folio) or by period and fortnight; then the loaded rows and the manual rows.
CREATE PROCEDURE LiqLeche_Buscar_ProduccionLeche(IN Periodo VARCHAR(10), IN Quincena INT, IN Folio INT)
BEGIN
  DECLARE vId INT;
  IF IFNULL(Folio, 0) <> 0 THEN
    SET vId = (SELECT c.COPE_ID FROM CONTROL_PERIODOS c WHERE c.COPE_ID = Folio);
  ELSE
    SET vId = (SELECT c.COPE_ID FROM CONTROL_PERIODOS c WHERE c.COPE_PERIODO = LiqLeche_fnPeriodo(Periodo) AND c.COPE_NROQUINCENA = IFNULL(Quincena, 0));
  END IF;
  SELECT c.COPE_ID, c.COPE_PERIODO, c.COPE_NROQUINCENA, c.COPE_FECHA, c.COPE_ESTADO FROM CONTROL_PERIODOS c WHERE c.COPE_ID = vId;
  SELECT pl.PLAT_CODIGO AS Planta, p.PROD_CODIGO AS Coperado, p.PROD_RAZON_SOCIAL AS Nombre, CONCAT(p.PROD_RUT, '-', p.PROD_DV) AS Rut,
         x.PRO_PRECIO AS Precio, x.PRO_LITROS AS Lts, x.PRO_NETO AS Neto, x.PRO_IVA AS IVA, x.PRO_TOTAL AS Total,
         x.PRO_ANTICIPO AS Anticipo, x.PRO_APAGAR AS APagar, x.PRO_ID AS ID
    FROM PRODUCCION_LECHE x JOIN PLANTAS pl ON pl.PLAT_ID = x.PLAT_ID JOIN PRODUCTORES p ON p.PROD_ID = x.PROD_ID
   WHERE x.COPE_ID = vId AND x.PRO_INGRESO <> 1
   ORDER BY pl.PLAT_CODIGO, p.PROD_CODIGO, x.PRO_ID;
  -- Same columns, in the order the manual-entry dialog adds its rows.
  SELECT pl.PLAT_CODIGO AS Planta, p.PROD_CODIGO AS Coperado, p.PROD_RAZON_SOCIAL AS Nombre, CONCAT(p.PROD_RUT, '-', p.PROD_DV) AS Rut,
         x.PRO_PRECIO AS Precio, x.PRO_LITROS AS Lts, x.PRO_NETO AS Neto, x.PRO_IVA AS IVA, x.PRO_TOTAL AS Total,
         x.PRO_ANTICIPO AS Anticipo, x.PRO_APAGAR AS APagar, x.PRO_ID AS ManID
    FROM PRODUCCION_LECHE x JOIN PLANTAS pl ON pl.PLAT_ID = x.PLAT_ID JOIN PRODUCTORES p ON p.PROD_ID = x.PROD_ID
   WHERE x.COPE_ID = vId AND x.PRO_INGRESO = 1
   ORDER BY pl.PLAT_CODIGO, p.PROD_CODIGO, x.PRO_ID;
END
GO
-- The rows sent are the period's whole production: kept by PRO_ID, added (PRO_ID 0), the rest
-- dropped. Plants and producers come by code.
CREATE PROCEDURE LiqLeche_Actualiza_ProduccionLeche(IN pXml LONGTEXT)
BEGIN
  DECLARE vCope INT DEFAULT LiqLeche_fnXNum(pXml, '/dtoProduccionLeche', 0, 'COPE_ID');
  DECLARE n INT DEFAULT LiqLeche_fnXCant(pXml, '/dtoProduccionLeche/reg');
  DECLARE i INT DEFAULT 1;
  DECLARE vPro INT;
  DECLARE vPlat INT;
  DECLARE vProd INT;
  DECLARE vLista TEXT DEFAULT '';
  DECLARE vMsg VARCHAR(255);
  DECLARE vR TEXT;
  DECLARE EXIT HANDLER FOR SQLEXCEPTION BEGIN ROLLBACK; RESIGNAL; END;
  IF NOT EXISTS (SELECT 1 FROM CONTROL_PERIODOS c WHERE c.COPE_ID = vCope) THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'Periodo solicitado no existe, ingresar un periodo valido.';
  END IF;
  IF EXISTS (SELECT 1 FROM CONTROL_PERIODOS c WHERE c.COPE_ID = vCope AND c.COPE_ESTADO = 1) THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'El período está cerrado: no se puede modificar su producción.';
  END IF;
  START TRANSACTION;
  WHILE i <= n DO
    -- Item i cut out as text first: reading each field from the whole document is slow on long lists.
    SET vR = CONCAT('<r>', SUBSTRING_INDEX(SUBSTRING_INDEX(pXml, '</reg>', i), '<reg>', -1), '</r>');
    SET vPro = LiqLeche_fnXNum(vR, '/r', 0, 'PRO_ID'),
        vPlat = NULLIF(LiqLeche_fnXNum(vR, '/r', 0, 'PLAT_ID'), 0),
        vProd = NULLIF(LiqLeche_fnXNum(vR, '/r', 0, 'PROD_ID'), 0);
    IF vPlat IS NULL THEN
      SET vPlat = (SELECT pl.PLAT_ID FROM PLANTAS pl WHERE pl.PLAT_CODIGO = LiqLeche_fnXNum(vR, '/r', 0, 'PLAT_COD'));
    END IF;
    IF vProd IS NULL THEN
      SET vProd = (SELECT p.PROD_ID FROM PRODUCTORES p WHERE p.PROD_CODIGO = LiqLeche_fnXNum(vR, '/r', 0, 'PROD_COD'));
    END IF;
    IF vPlat IS NULL THEN
      SET vMsg = CONCAT('La planta ', LiqLeche_fnXTxt(vR, '/r', 0, 'PLAT_COD'), ' no existe.');
      SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = vMsg;
    END IF;
    IF vProd IS NULL THEN
      SET vMsg = CONCAT('El cooperado ', LiqLeche_fnXTxt(vR, '/r', 0, 'PROD_COD'), ' no existe.');
      SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = vMsg;
    END IF;
    IF vPro <> 0 AND EXISTS (SELECT 1 FROM PRODUCCION_LECHE x WHERE x.PRO_ID = vPro AND x.COPE_ID = vCope) THEN
      UPDATE PRODUCCION_LECHE x
         SET x.PLAT_ID = vPlat, x.PROD_ID = vProd,
             x.PRO_PRECIO = LiqLeche_fnXNum(vR, '/r', 0, 'PRO_PRECIO'),
             x.PRO_LITROS = LiqLeche_fnXNum(vR, '/r', 0, 'PRO_LITROS'),
             x.PRO_NETO = LiqLeche_fnXNum(vR, '/r', 0, 'PRO_NETO'),
             x.PRO_IVA = LiqLeche_fnXNum(vR, '/r', 0, 'PRO_IVA'),
             x.PRO_TOTAL = LiqLeche_fnXNum(vR, '/r', 0, 'PRO_TOTAL'),
             x.PRO_ANTICIPO = LiqLeche_fnXNum(vR, '/r', 0, 'PRO_ANTICIPO'),
             x.PRO_APAGAR = LiqLeche_fnXNum(vR, '/r', 0, 'PRO_APAGAR'),
             x.PRO_INGRESO = LiqLeche_fnXNum(vR, '/r', 0, 'PRO_INGRESO')
       WHERE x.PRO_ID = vPro;
    ELSE
      INSERT INTO PRODUCCION_LECHE (COPE_ID, PLAT_ID, PROD_ID, PRO_PRECIO, PRO_LITROS, PRO_NETO, PRO_IVA, PRO_TOTAL, PRO_ANTICIPO, PRO_APAGAR, PRO_INGRESO)
      VALUES (vCope, vPlat, vProd, LiqLeche_fnXNum(vR, '/r', 0, 'PRO_PRECIO'),
              LiqLeche_fnXNum(vR, '/r', 0, 'PRO_LITROS'), LiqLeche_fnXNum(vR, '/r', 0, 'PRO_NETO'),
              LiqLeche_fnXNum(vR, '/r', 0, 'PRO_IVA'), LiqLeche_fnXNum(vR, '/r', 0, 'PRO_TOTAL'),
              LiqLeche_fnXNum(vR, '/r', 0, 'PRO_ANTICIPO'), LiqLeche_fnXNum(vR, '/r', 0, 'PRO_APAGAR'),
              LiqLeche_fnXNum(vR, '/r', 0, 'PRO_INGRESO'));
      SET vPro = LAST_INSERT_ID();
    END IF;
    SET vLista = CONCAT(vLista, ',', vPro), i = i + 1;
  END WHILE;
  DELETE FROM PRODUCCION_LECHE WHERE COPE_ID = vCope AND NOT FIND_IN_SET(PRO_ID, vLista);
  COMMIT;
END
GO
-- Deletes the period's production (the form sends every row it shows).
CREATE PROCEDURE LiqLeche_Elimina_ProduccionLeche(IN pXml LONGTEXT)
BEGIN
  DECLARE vCope INT DEFAULT LiqLeche_fnXNum(pXml, '/dtoProduccionLeche', 0, 'COPE_ID');
  IF EXISTS (SELECT 1 FROM CONTROL_PERIODOS c WHERE c.COPE_ID = vCope AND c.COPE_ESTADO = 1) THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'El período está cerrado: no se puede modificar su producción.';
  END IF;
  DELETE FROM PRODUCCION_LECHE WHERE COPE_ID = vCope;
END
GO

-- ---------- Liquidación ----------
-- Tables: 0 header (LIQ_ID 0 = not stored yet), 1 production, 2 pending documents, 3 cargos,
-- 4 abonos. Documents: those emitted by the fortnight's cut-off with a balance left (amount less
-- what earlier settlements paid), not extended past the cut-off, plus those this settlement holds.
-- Grid check boxes need TINYINT(1) columns, hence the temporary tables.
CREATE PROCEDURE LiqLeche_Buscar_Liquidacion(IN PERIODO VARCHAR(10), IN QUINCENA INT, IN CODCOP VARCHAR(20))
BEGIN
  DECLARE vPer CHAR(7) DEFAULT LiqLeche_fnPeriodo(PERIODO);
  DECLARE vCorte DATE DEFAULT LiqLeche_fnCorte(LiqLeche_fnPeriodo(PERIODO), QUINCENA);
  DECLARE vProd INT;
  DECLARE vCope INT;
  DECLARE vLiq INT;
  SET vProd = (SELECT p.PROD_ID FROM PRODUCTORES p WHERE p.PROD_CODIGO = CAST(IFNULL(NULLIF(TRIM(CODCOP), ''), '0') AS UNSIGNED));
  SET vCope = (SELECT c.COPE_ID FROM CONTROL_PERIODOS c WHERE c.COPE_PERIODO = vPer AND c.COPE_NROQUINCENA = QUINCENA);
  IF vCope IS NULL THEN SET vProd = NULL; END IF;
  SET vLiq = IFNULL((SELECT l.LIQ_ID FROM LIQUIDACION l WHERE l.COPE_PERIODO = vPer AND l.COPE_NROQUINCENA = QUINCENA AND l.PROD_ID = vProd), 0);
  SELECT vLiq AS LIQ_ID, p.PROD_ID, p.PROD_CODIGO, p.PROD_RAZON_SOCIAL FROM PRODUCTORES p WHERE p.PROD_ID = vProd;
  SELECT pl.PLAT_NOMBRE AS DescPlanta, x.PRO_PRECIO AS Precio, x.PRO_LITROS AS Lts, x.PRO_TOTAL AS Total, x.PRO_ANTICIPO AS Anticipo,
         x.PRO_APAGAR AS APagar, x.PRO_ID AS ID
    FROM PRODUCCION_LECHE x JOIN PLANTAS pl ON pl.PLAT_ID = x.PLAT_ID
   WHERE x.COPE_ID = vCope AND x.PROD_ID = vProd ORDER BY pl.PLAT_CODIGO, x.PRO_ID;
  DROP TEMPORARY TABLE IF EXISTS tmpLiqDoc;
  CREATE TEMPORARY TABLE tmpLiqDoc (SALD_DESCRIPCION_DOCUMENTO VARCHAR(60), SALD_NUMERO_DOCTO DECIMAL(12,0), SALD_FECHA_EMISION DATETIME,
    SALD_FECHA_VENCIMIENTO DATETIME NULL, SALD_FECHA_PRORROGA VARCHAR(10) NULL, SALD_MONTO DECIMAL(18,2), SALD_MONTO_PAGO DECIMAL(18,2),
    SALD_LIQUIDA TINYINT(1), SALD_ID INT, PROD_ID INT, SALD_PRORROGA INT, SALD_TIPO_DOCUMENTO VARCHAR(10));
  INSERT INTO tmpLiqDoc
  SELECT s.SALD_DESCRIPCION_DOCUMENTO, s.SALD_NUMERO_DOCTO, s.SALD_FECHA_EMISION, s.SALD_FECHA_VENCIMIENTO,
         DATE_FORMAT(s.SALD_FECHA_PRORROGA, '%d/%m/%Y'), s.SALD_MONTO - b.Pagado, IFNULL(g.PAGE_MONTO_PAGO, s.SALD_MONTO - b.Pagado),
         IFNULL(g.PAGE_LIQUIDA, 0), s.SALD_ID, s.PROD_ID, s.SALD_PRORROGA, s.SALD_TIPO_DOCUMENTO
    FROM SALDO_DOCUMENTOS s
    JOIN (SELECT s2.SALD_ID, IFNULL(SUM(o.PAGE_MONTO_PAGO), 0) AS Pagado
            FROM SALDO_DOCUMENTOS s2
            LEFT JOIN PAGO_DOCUMENTOS o ON o.SALD_ID = s2.SALD_ID AND o.PAGE_LIQUIDA = 1 AND NOT (o.PAGE_PERIODO = vPer AND o.PAGE_QUINCENA = QUINCENA)
           WHERE s2.PROD_ID = vProd GROUP BY s2.SALD_ID) b ON b.SALD_ID = s.SALD_ID
    LEFT JOIN PAGO_DOCUMENTOS g ON g.SALD_ID = s.SALD_ID AND g.PAGE_PERIODO = vPer AND g.PAGE_QUINCENA = QUINCENA
   WHERE s.SALD_FECHA_EMISION < vCorte + INTERVAL 1 DAY
     AND (g.PAGE_ID IS NOT NULL OR (s.SALD_MONTO - b.Pagado > 0 AND (s.SALD_FECHA_PRORROGA IS NULL OR s.SALD_FECHA_PRORROGA < vCorte + INTERVAL 1 DAY)));
  SELECT t.SALD_DESCRIPCION_DOCUMENTO, t.SALD_NUMERO_DOCTO, t.SALD_FECHA_EMISION, t.SALD_FECHA_VENCIMIENTO, t.SALD_FECHA_PRORROGA, t.SALD_MONTO,
         t.SALD_MONTO_PAGO, t.SALD_LIQUIDA, t.SALD_ID, t.PROD_ID, t.SALD_PRORROGA, t.SALD_TIPO_DOCUMENTO
    FROM tmpLiqDoc t ORDER BY t.SALD_FECHA_EMISION, t.SALD_ID;
  -- Every CAD of the master, with what this settlement stored for it (type 2 totals are
  -- recomputed by the form from the litres, so they come as 0).
  DROP TEMPORARY TABLE IF EXISTS tmpLiqCad;
  CREATE TEMPORARY TABLE tmpLiqCad (MCAD_DESCRIPCION VARCHAR(50), Calculo VARCHAR(40), MCAD_VALOR DECIMAL(14,0), MCAD_PORCENTAJE DECIMAL(5,2),
    LICA_TOTAL DECIMAL(18,2), LICA_NRO_DOCTO INT, LICA_LIQUIDA TINYINT(1), MCAD_IND_TIPO_CALCULO TINYINT, MCAD_ID INT, LICAD_ID INT, LIQ_ID INT,
    MCAD_TIPO TINYINT, MCAD_CODIGO INT);
  INSERT INTO tmpLiqCad
  SELECT m.MCAD_DESCRIPCION, LiqLeche_fnCalculo(IFNULL(x.MCAD_IND_TIPO_CALCULO, m.MCAD_IND_TIPO_CALCULO)), IFNULL(x.LICA_VALOR, m.MCAD_VALOR),
         IFNULL(x.LICA_PORCENTAJE, m.MCAD_PORCENTAJE), IF(IFNULL(x.MCAD_IND_TIPO_CALCULO, m.MCAD_IND_TIPO_CALCULO) = 2, 0, IFNULL(x.LICA_TOTAL, 0)),
         IFNULL(x.LICA_NRO_DOCTO, 0), IFNULL(x.LICA_LIQUIDA, 0), IFNULL(x.MCAD_IND_TIPO_CALCULO, m.MCAD_IND_TIPO_CALCULO), m.MCAD_ID,
         IFNULL(x.LICAD_ID, 0), vLiq, m.MCAD_TIPO, m.MCAD_CODIGO
    FROM MAESTRO_CAD m LEFT JOIN LIQUIDACION_CAD x ON x.MCAD_ID = m.MCAD_ID AND x.LIQ_ID = vLiq
   WHERE vProd IS NOT NULL;
  SELECT t.MCAD_DESCRIPCION, t.Calculo, t.MCAD_VALOR, t.MCAD_PORCENTAJE, t.LICA_TOTAL, t.LICA_NRO_DOCTO, t.LICA_LIQUIDA,
         t.MCAD_IND_TIPO_CALCULO, t.MCAD_ID, t.LICAD_ID, t.LIQ_ID
    FROM tmpLiqCad t WHERE t.MCAD_TIPO = 1 ORDER BY t.MCAD_CODIGO;
  SELECT t.MCAD_DESCRIPCION, t.Calculo, t.MCAD_VALOR, t.MCAD_PORCENTAJE, t.LICA_TOTAL, t.LICA_NRO_DOCTO, t.LICA_LIQUIDA,
         t.MCAD_IND_TIPO_CALCULO, t.MCAD_ID, t.LICAD_ID, t.LIQ_ID
    FROM tmpLiqCad t WHERE t.MCAD_TIPO = 2 ORDER BY t.MCAD_CODIGO;
  DROP TEMPORARY TABLE tmpLiqDoc, tmpLiqCad;
END
GO
-- Creates (LIQ_ID 0) or updates the settlement of a producer and fortnight, its CAD lines (by
-- MCAD_ID) and what it does with each document (amount paid, settled, extension date).
CREATE PROCEDURE LiqLeche_Actualiza_Liquidacion(IN pXml LONGTEXT)
BEGIN
  DECLARE vLiq INT DEFAULT LiqLeche_fnXNum(pXml, '/dtoLiquidacion', 0, 'LIQ_ID');
  DECLARE vPer CHAR(7) DEFAULT LiqLeche_fnPeriodo(LiqLeche_fnXTxt(pXml, '/dtoLiquidacion', 0, 'COPE_PERIODO'));
  DECLARE vQ INT DEFAULT LiqLeche_fnXNum(pXml, '/dtoLiquidacion', 0, 'COPE_NROQUINCENA');
  DECLARE vProd INT DEFAULT LiqLeche_fnXNum(pXml, '/dtoLiquidacion', 0, 'PROD_ID');
  DECLARE vTot DECIMAL(18,2) DEFAULT LiqLeche_fnXNum(pXml, '/dtoLiquidacion', 0, 'LIQ_TOTAL');
  DECLARE i INT;
  DECLARE n INT;
  DECLARE vId INT;
  DECLARE vFec DATETIME;
  DECLARE vLista TEXT;
  DECLARE vMsg VARCHAR(255);
  DECLARE EXIT HANDLER FOR SQLEXCEPTION BEGIN ROLLBACK; RESIGNAL; END;
  IF NOT EXISTS (SELECT 1 FROM PRODUCTORES p WHERE p.PROD_ID = vProd) THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'El productor de la liquidación no existe.';
  END IF;
  IF NOT EXISTS (SELECT 1 FROM CONTROL_PERIODOS c WHERE c.COPE_PERIODO = vPer AND c.COPE_NROQUINCENA = vQ) THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'El período de la liquidación no existe.';
  END IF;
  IF EXISTS (SELECT 1 FROM CONTROL_PERIODOS c WHERE c.COPE_PERIODO = vPer AND c.COPE_NROQUINCENA = vQ AND c.COPE_ESTADO = 1) THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'El período está cerrado: no se puede modificar la liquidación.';
  END IF;
  START TRANSACTION;
  IF vLiq = 0 THEN
    SET vLiq = IFNULL((SELECT l.LIQ_ID FROM LIQUIDACION l WHERE l.COPE_PERIODO = vPer AND l.COPE_NROQUINCENA = vQ AND l.PROD_ID = vProd), 0);
  END IF;
  IF vLiq = 0 THEN
    INSERT INTO LIQUIDACION (COPE_PERIODO, COPE_NROQUINCENA, PROD_ID, LIQ_FECHA, LIQ_TOTAL) VALUES (vPer, vQ, vProd, NOW(), vTot);
    SET vLiq = LAST_INSERT_ID();
  ELSE
    UPDATE LIQUIDACION l SET l.LIQ_TOTAL = vTot, l.LIQ_FECHA = NOW() WHERE l.LIQ_ID = vLiq;
  END IF;
  IF LiqLeche_fnXCant(pXml, '/dtoLiquidacion/CADLIQUIDACION') > 0 THEN
    SET i = 1, vLista = '', n = LiqLeche_fnXCant(pXml, '/dtoLiquidacion/CADLIQUIDACION/RegCad');
    WHILE i <= n DO
      SET vId = LiqLeche_fnXNum(pXml, '/dtoLiquidacion/CADLIQUIDACION/RegCad', i, 'MCAD_ID');
      INSERT INTO LIQUIDACION_CAD (LIQ_ID, COPE_PERIODO, COPE_NROQUINCENA, MCAD_ID, MCAD_IND_TIPO_CALCULO, LICA_VALOR, LICA_PORCENTAJE,
                                   LICA_TOTAL, LICA_LIQUIDA, LICA_NRO_DOCTO)
      VALUES (vLiq, vPer, vQ, vId, LiqLeche_fnXNum(pXml, '/dtoLiquidacion/CADLIQUIDACION/RegCad', i, 'MCAD_IND_TIPO_CALCULO'),
              LiqLeche_fnXNum(pXml, '/dtoLiquidacion/CADLIQUIDACION/RegCad', i, 'LICA_VALOR'),
              LiqLeche_fnXNum(pXml, '/dtoLiquidacion/CADLIQUIDACION/RegCad', i, 'LICA_PORCENTAJE'),
              LiqLeche_fnXNum(pXml, '/dtoLiquidacion/CADLIQUIDACION/RegCad', i, 'LICA_TOTAL'),
              LiqLeche_fnXNum(pXml, '/dtoLiquidacion/CADLIQUIDACION/RegCad', i, 'LICA_LIQUIDA') <> 0,
              LiqLeche_fnXNum(pXml, '/dtoLiquidacion/CADLIQUIDACION/RegCad', i, 'LICA_NRO_DOCTO'))
      ON DUPLICATE KEY UPDATE MCAD_IND_TIPO_CALCULO = VALUES(MCAD_IND_TIPO_CALCULO), LICA_VALOR = VALUES(LICA_VALOR),
         LICA_PORCENTAJE = VALUES(LICA_PORCENTAJE), LICA_TOTAL = VALUES(LICA_TOTAL), LICA_LIQUIDA = VALUES(LICA_LIQUIDA),
         LICA_NRO_DOCTO = VALUES(LICA_NRO_DOCTO);
      SET vLista = CONCAT(vLista, ',', vId), i = i + 1;
    END WHILE;
    DELETE FROM LIQUIDACION_CAD WHERE LIQ_ID = vLiq AND NOT FIND_IN_SET(MCAD_ID, vLista);
  END IF;
  IF LiqLeche_fnXCant(pXml, '/dtoLiquidacion/SaldoDocumentos') > 0 THEN
    SET i = 1, vLista = '', n = LiqLeche_fnXCant(pXml, '/dtoLiquidacion/SaldoDocumentos/Reg');
    WHILE i <= n DO
      SET vId = LiqLeche_fnXNum(pXml, '/dtoLiquidacion/SaldoDocumentos/Reg', i, 'SALD_ID');
      IF NOT EXISTS (SELECT 1 FROM SALDO_DOCUMENTOS s WHERE s.SALD_ID = vId) THEN
        SET vMsg = CONCAT('El documento ', LiqLeche_fnXTxt(pXml, '/dtoLiquidacion/SaldoDocumentos/Reg', i, 'SALD_NUMERO_DOCTO'), ' no existe.');
        SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = vMsg;
      END IF;
      INSERT INTO PAGO_DOCUMENTOS (SALD_ID, LIQ_ID, PAGE_PERIODO, PAGE_QUINCENA, PAGE_MONTO_PAGO, PAGE_LIQUIDA)
      VALUES (vId, vLiq, vPer, vQ, LiqLeche_fnXNum(pXml, '/dtoLiquidacion/SaldoDocumentos/Reg', i, 'SALD_MONTO_PAGO'),
              LiqLeche_fnXNum(pXml, '/dtoLiquidacion/SaldoDocumentos/Reg', i, 'SALD_LIQUIDA') <> 0)
      ON DUPLICATE KEY UPDATE LIQ_ID = VALUES(LIQ_ID), PAGE_MONTO_PAGO = VALUES(PAGE_MONTO_PAGO), PAGE_LIQUIDA = VALUES(PAGE_LIQUIDA);
      SET vFec = LiqLeche_fnFecha(LiqLeche_fnXTxt(pXml, '/dtoLiquidacion/SaldoDocumentos/Reg', i, 'SALD_FECHA_PRORROGA'));
      IF vFec IS NOT NULL THEN
        UPDATE SALDO_DOCUMENTOS s SET s.SALD_PRORROGA = s.SALD_PRORROGA + IF(s.SALD_FECHA_PRORROGA <=> vFec, 0, 1), s.SALD_FECHA_PRORROGA = vFec
         WHERE s.SALD_ID = vId;
      END IF;
      SET vLista = CONCAT(vLista, ',', vId), i = i + 1;
    END WHILE;
    DELETE FROM PAGO_DOCUMENTOS WHERE LIQ_ID = vLiq AND NOT FIND_IN_SET(SALD_ID, vLista);
  END IF;
  COMMIT;
END
GO
-- Instalment plan of a document: 0 header, 1 IVA, 2 neto, 3 total instalments.
CREATE PROCEDURE LiqLeche_Buscar_cuota(IN IDDOC INT)
BEGIN
  SELECT c.CUTA_ID, c.SALD_ID, c.CUTA_FECHA, c.CUTE_TOTAL, c.CUTE_NETO, c.CUTE_IVA FROM CUOTAS c WHERE c.SALD_ID = IDDOC;
  SELECT d.CUTE_NRO, d.CUTE_FECHA_VEN, d.CUTE_MONTO, d.CUTE_SALDO, d.CUTE_ESTADO, d.CUDE_ID, d.CUTE_IGUALES, d.CUTE_MODO, d.CUTE_TIPO, d.CUTA_ID
    FROM CUOTAS_DETALLE d JOIN CUOTAS c ON c.CUTA_ID = d.CUTA_ID WHERE c.SALD_ID = IDDOC AND d.CUTE_TIPO = 0 ORDER BY d.CUTE_NRO;
  SELECT d.CUTE_NRO, d.CUTE_FECHA_VEN, d.CUTE_MONTO, d.CUTE_SALDO, d.CUTE_ESTADO, d.CUDE_ID, d.CUTE_IGUALES, d.CUTE_MODO, d.CUTE_TIPO, d.CUTA_ID
    FROM CUOTAS_DETALLE d JOIN CUOTAS c ON c.CUTA_ID = d.CUTA_ID WHERE c.SALD_ID = IDDOC AND d.CUTE_TIPO = 1 ORDER BY d.CUTE_NRO;
  SELECT d.CUTE_NRO, d.CUTE_FECHA_VEN, d.CUTE_MONTO, d.CUTE_SALDO, d.CUTE_ESTADO, d.CUDE_ID, d.CUTE_IGUALES, d.CUTE_MODO, d.CUTE_TIPO, d.CUTA_ID
    FROM CUOTAS_DETALLE d JOIN CUOTAS c ON c.CUTA_ID = d.CUTA_ID WHERE c.SALD_ID = IDDOC AND d.CUTE_TIPO = 2 ORDER BY d.CUTE_NRO;
END
GO
-- Replaces the document's whole plan with the instalments sent (none: no plan).
CREATE PROCEDURE LiqLeche_Actualiza_Cuotas(IN pXml LONGTEXT)
BEGIN
  DECLARE vSald INT DEFAULT LiqLeche_fnXNum(pXml, '/dtoCuotas', 0, 'SALD_ID');
  DECLARE n INT DEFAULT LiqLeche_fnXCant(pXml, '/dtoCuotas/Detalle/reg');
  DECLARE i INT DEFAULT 1;
  DECLARE vCuta INT;
  DECLARE vFec DATETIME;
  DECLARE EXIT HANDLER FOR SQLEXCEPTION BEGIN ROLLBACK; RESIGNAL; END;
  IF NOT EXISTS (SELECT 1 FROM SALDO_DOCUMENTOS s WHERE s.SALD_ID = vSald) THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'El documento de las cuotas no existe.';
  END IF;
  START TRANSACTION;
  SET vCuta = (SELECT c.CUTA_ID FROM CUOTAS c WHERE c.SALD_ID = vSald);
  DELETE FROM CUOTAS_DETALLE WHERE CUTA_ID = vCuta;
  IF n = 0 THEN
    DELETE FROM CUOTAS WHERE CUTA_ID = vCuta;
  ELSE
    IF vCuta IS NULL THEN
      INSERT INTO CUOTAS (SALD_ID, CUTA_FECHA, CUTE_TOTAL, CUTE_NETO, CUTE_IVA)
      VALUES (vSald, NOW(), LiqLeche_fnXNum(pXml, '/dtoCuotas', 0, 'CUTE_TOTAL'), LiqLeche_fnXNum(pXml, '/dtoCuotas', 0, 'CUTE_NETO'),
              LiqLeche_fnXNum(pXml, '/dtoCuotas', 0, 'CUTE_IVA'));
      SET vCuta = LAST_INSERT_ID();
    ELSE
      UPDATE CUOTAS c SET c.CUTA_FECHA = NOW(), c.CUTE_TOTAL = LiqLeche_fnXNum(pXml, '/dtoCuotas', 0, 'CUTE_TOTAL'),
             c.CUTE_NETO = LiqLeche_fnXNum(pXml, '/dtoCuotas', 0, 'CUTE_NETO'), c.CUTE_IVA = LiqLeche_fnXNum(pXml, '/dtoCuotas', 0, 'CUTE_IVA')
       WHERE c.CUTA_ID = vCuta;
    END IF;
    WHILE i <= n DO
      SET vFec = LiqLeche_fnFecha(LiqLeche_fnXTxt(pXml, '/dtoCuotas/Detalle/reg', i, 'CUTE_FECHA_VEN'));
      IF vFec IS NULL THEN
        SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'El Valor ingresado debe ser una fecha valida. (dd/MM/yyyy)';
      END IF;
      INSERT INTO CUOTAS_DETALLE (CUTA_ID, CUTE_TIPO, CUTE_IGUALES, CUTE_MODO, CUTE_NRO, CUTE_FECHA_VEN, CUTE_MONTO, CUTE_SALDO, CUTE_ESTADO)
      VALUES (vCuta, LiqLeche_fnXNum(pXml, '/dtoCuotas/Detalle/reg', i, 'CUTE_TIPO'), LiqLeche_fnXNum(pXml, '/dtoCuotas/Detalle/reg', i, 'CUTE_IGUALES'),
              LiqLeche_fnXNum(pXml, '/dtoCuotas/Detalle/reg', i, 'CUTE_MODO'), LiqLeche_fnXNum(pXml, '/dtoCuotas/Detalle/reg', i, 'CUTE_NRO'), vFec,
              LiqLeche_fnXNum(pXml, '/dtoCuotas/Detalle/reg', i, 'CUTE_MONTO'), LiqLeche_fnXNum(pXml, '/dtoCuotas/Detalle/reg', i, 'CUTE_SALDO'),
              LiqLeche_fnXNum(pXml, '/dtoCuotas/Detalle/reg', i, 'CUTE_ESTADO'));
      SET i = i + 1;
    END WHILE;
  END IF;
  COMMIT;
END
GO
-- Settlement statement of a fortnight for a producer code (empty code: every producer settled).
-- 0: one row per plant with the header and totals; 1 documents paid; 2 other charges (CAD
-- cargos); 3 credits (CAD abonos). Tables 1 to 3 end with a total row per producer.
CREATE PROCEDURE LiqLeche_Liquidacion(IN Periodo VARCHAR(10), IN Quincena INT, IN coperado VARCHAR(20))
BEGIN
  DECLARE vPer CHAR(7) DEFAULT LiqLeche_fnPeriodo(Periodo);
  DECLARE vCod INT DEFAULT CAST(IFNULL(NULLIF(TRIM(coperado), ''), '0') AS UNSIGNED);
  SELECT p.PROD_CODIGO, p.PROD_RAZON_SOCIAL, LiqLeche_fnRut(p.PROD_RUT, p.PROD_DV) AS PROD_RUT, p.PROD_DIRECCION,
         IFNULL((SELECT c.CIUD_DESCRIPCION FROM CIUDADES c WHERE c.CIUD_ID = p.PROD_CIUDAD LIMIT 1), '') AS CIUD_DESCRIPCION,
         IFNULL(t.PLAT_NOMBRE, '') AS PLAT_NOMBRE, IFNULL(t.TotProd, 0) AS TotProd, k.TotDoc, k.TotCar, k.TotAbo,
         k.TotAbo - k.TotCar - k.TotDoc AS TotCAD, l.LIQ_TOTAL, l.LIQ_ID, l.PROD_ID
    FROM LIQUIDACION l
    JOIN PRODUCTORES p ON p.PROD_ID = l.PROD_ID
    JOIN (SELECT l2.LIQ_ID,
                 IFNULL((SELECT SUM(g.PAGE_MONTO_PAGO) FROM PAGO_DOCUMENTOS g WHERE g.LIQ_ID = l2.LIQ_ID AND g.PAGE_LIQUIDA = 1), 0) AS TotDoc,
                 IFNULL((SELECT SUM(x.LICA_TOTAL) FROM LIQUIDACION_CAD x JOIN MAESTRO_CAD m ON m.MCAD_ID = x.MCAD_ID
                          WHERE x.LIQ_ID = l2.LIQ_ID AND x.LICA_LIQUIDA = 1 AND m.MCAD_TIPO = 1), 0) AS TotCar,
                 IFNULL((SELECT SUM(x.LICA_TOTAL) FROM LIQUIDACION_CAD x JOIN MAESTRO_CAD m ON m.MCAD_ID = x.MCAD_ID
                          WHERE x.LIQ_ID = l2.LIQ_ID AND x.LICA_LIQUIDA = 1 AND m.MCAD_TIPO = 2), 0) AS TotAbo
            FROM LIQUIDACION l2 WHERE l2.COPE_PERIODO = vPer AND l2.COPE_NROQUINCENA = Quincena) k ON k.LIQ_ID = l.LIQ_ID
    LEFT JOIN (SELECT x.PROD_ID, pl.PLAT_CODIGO, pl.PLAT_NOMBRE, SUM(x.PRO_APAGAR) AS TotProd
                 FROM PRODUCCION_LECHE x JOIN CONTROL_PERIODOS c ON c.COPE_ID = x.COPE_ID JOIN PLANTAS pl ON pl.PLAT_ID = x.PLAT_ID
                WHERE c.COPE_PERIODO = vPer AND c.COPE_NROQUINCENA = Quincena
                GROUP BY x.PROD_ID, pl.PLAT_CODIGO, pl.PLAT_NOMBRE) t ON t.PROD_ID = l.PROD_ID
   WHERE vCod = 0 OR p.PROD_CODIGO = vCod
   ORDER BY p.PROD_CODIGO, t.PLAT_CODIGO;
  SELECT d.SALD_DESCRIPCION_DOCUMENTO, d.SALD_NUMERO_DOCTO, d.SALD_FECHA_VENCIMIENTO, d.sald_MONTO_PAGO
    FROM (SELECT s.SALD_DESCRIPCION_DOCUMENTO, s.SALD_NUMERO_DOCTO, s.SALD_FECHA_VENCIMIENTO, g.PAGE_MONTO_PAGO AS sald_MONTO_PAGO,
                 p.PROD_CODIGO AS k1, 0 AS k2, s.SALD_FECHA_EMISION AS k3, s.SALD_ID AS k4
            FROM PAGO_DOCUMENTOS g JOIN SALDO_DOCUMENTOS s ON s.SALD_ID = g.SALD_ID
            JOIN LIQUIDACION l ON l.LIQ_ID = g.LIQ_ID JOIN PRODUCTORES p ON p.PROD_ID = l.PROD_ID
           WHERE g.PAGE_LIQUIDA = 1 AND l.COPE_PERIODO = vPer AND l.COPE_NROQUINCENA = Quincena AND (vCod = 0 OR p.PROD_CODIGO = vCod)
          UNION ALL
          SELECT 'Total Cargos del Periodo', NULL, NULL, SUM(g.PAGE_MONTO_PAGO), p.PROD_CODIGO, 1, NULL, NULL
            FROM PAGO_DOCUMENTOS g JOIN LIQUIDACION l ON l.LIQ_ID = g.LIQ_ID JOIN PRODUCTORES p ON p.PROD_ID = l.PROD_ID
           WHERE g.PAGE_LIQUIDA = 1 AND l.COPE_PERIODO = vPer AND l.COPE_NROQUINCENA = Quincena AND (vCod = 0 OR p.PROD_CODIGO = vCod)
           GROUP BY p.PROD_CODIGO) d
   ORDER BY d.k1, d.k2, d.k3, d.k4;
  SELECT d.SALD_DESCRIPCION_DOCUMENTO, d.SALD_NUMERO_DOCTO, d.SALD_FECHA_VENCIMIENTO, d.sald_MONTO_PAGO
    FROM (SELECT m.MCAD_DESCRIPCION AS SALD_DESCRIPCION_DOCUMENTO, NULLIF(x.LICA_NRO_DOCTO, 0) AS SALD_NUMERO_DOCTO,
                 CAST(NULL AS DATETIME) AS SALD_FECHA_VENCIMIENTO, x.LICA_TOTAL AS sald_MONTO_PAGO, p.PROD_CODIGO AS k1, 0 AS k2, m.MCAD_CODIGO AS k3
            FROM LIQUIDACION_CAD x JOIN MAESTRO_CAD m ON m.MCAD_ID = x.MCAD_ID
            JOIN LIQUIDACION l ON l.LIQ_ID = x.LIQ_ID JOIN PRODUCTORES p ON p.PROD_ID = l.PROD_ID
           WHERE x.LICA_LIQUIDA = 1 AND m.MCAD_TIPO = 1 AND l.COPE_PERIODO = vPer AND l.COPE_NROQUINCENA = Quincena AND (vCod = 0 OR p.PROD_CODIGO = vCod)
          UNION ALL
          SELECT 'Total Otros Cargos', NULL, NULL, SUM(x.LICA_TOTAL), p.PROD_CODIGO, 1, NULL
            FROM LIQUIDACION_CAD x JOIN MAESTRO_CAD m ON m.MCAD_ID = x.MCAD_ID
            JOIN LIQUIDACION l ON l.LIQ_ID = x.LIQ_ID JOIN PRODUCTORES p ON p.PROD_ID = l.PROD_ID
           WHERE x.LICA_LIQUIDA = 1 AND m.MCAD_TIPO = 1 AND l.COPE_PERIODO = vPer AND l.COPE_NROQUINCENA = Quincena AND (vCod = 0 OR p.PROD_CODIGO = vCod)
           GROUP BY p.PROD_CODIGO) d
   ORDER BY d.k1, d.k2, d.k3;
  SELECT d.SALD_DESCRIPCION_DOCUMENTO, d.SALD_NUMERO_DOCTO, d.SALD_FECHA_VENCIMIENTO, d.sald_MONTO_PAGO
    FROM (SELECT m.MCAD_DESCRIPCION AS SALD_DESCRIPCION_DOCUMENTO, NULLIF(x.LICA_NRO_DOCTO, 0) AS SALD_NUMERO_DOCTO,
                 CAST(NULL AS DATETIME) AS SALD_FECHA_VENCIMIENTO, x.LICA_TOTAL AS sald_MONTO_PAGO, p.PROD_CODIGO AS k1, 0 AS k2, m.MCAD_CODIGO AS k3
            FROM LIQUIDACION_CAD x JOIN MAESTRO_CAD m ON m.MCAD_ID = x.MCAD_ID
            JOIN LIQUIDACION l ON l.LIQ_ID = x.LIQ_ID JOIN PRODUCTORES p ON p.PROD_ID = l.PROD_ID
           WHERE x.LICA_LIQUIDA = 1 AND m.MCAD_TIPO = 2 AND l.COPE_PERIODO = vPer AND l.COPE_NROQUINCENA = Quincena AND (vCod = 0 OR p.PROD_CODIGO = vCod)
          UNION ALL
          SELECT 'Total Abonos', NULL, NULL, SUM(x.LICA_TOTAL), p.PROD_CODIGO, 1, NULL
            FROM LIQUIDACION_CAD x JOIN MAESTRO_CAD m ON m.MCAD_ID = x.MCAD_ID
            JOIN LIQUIDACION l ON l.LIQ_ID = x.LIQ_ID JOIN PRODUCTORES p ON p.PROD_ID = l.PROD_ID
           WHERE x.LICA_LIQUIDA = 1 AND m.MCAD_TIPO = 2 AND l.COPE_PERIODO = vPer AND l.COPE_NROQUINCENA = Quincena AND (vCod = 0 OR p.PROD_CODIGO = vCod)
           GROUP BY p.PROD_CODIGO) d
   ORDER BY d.k1, d.k2, d.k3;
END
GO
-- The documents still open in the producers' current accounts (balance after what the
-- settlements paid).
CREATE PROCEDURE LiqLeche_Buscar_Preliquidacion()
BEGIN
  SELECT p.PROD_CODIGO, p.PROD_RAZON_SOCIAL, LiqLeche_fnRut(p.PROD_RUT, p.PROD_DV) AS RUT, s.SALD_ID, s.SALD_TIPO_DOCUMENTO,
         s.SALD_DESCRIPCION_DOCUMENTO, s.SALD_NUMERO_DOCTO, s.SALD_FECHA_EMISION, s.SALD_FECHA_VENCIMIENTO, s.SALD_MONTO,
         s.SALD_MONTO - b.Pagado AS sald_MONTO_PAGO
    FROM SALDO_DOCUMENTOS s
    JOIN PRODUCTORES p ON p.PROD_ID = s.PROD_ID
    JOIN (SELECT s2.SALD_ID, IFNULL(SUM(o.PAGE_MONTO_PAGO), 0) AS Pagado
            FROM SALDO_DOCUMENTOS s2 LEFT JOIN PAGO_DOCUMENTOS o ON o.SALD_ID = s2.SALD_ID AND o.PAGE_LIQUIDA = 1
           GROUP BY s2.SALD_ID) b ON b.SALD_ID = s.SALD_ID
   WHERE s.SALD_MONTO - b.Pagado > 0
   ORDER BY p.PROD_CODIGO, s.SALD_FECHA_VENCIMIENTO, s.SALD_ID;
END
GO
-- Records the cheque of a settlement (by LIQ_ID, else by period, fortnight and producer).
CREATE PROCEDURE LiqLeche_Actualiza_LiquidacionCheque(IN pXml LONGTEXT)
BEGIN
  DECLARE vLiq INT DEFAULT LiqLeche_fnXNum(pXml, '/dtoLiquidacion', 0, 'LIQ_ID');
  IF vLiq = 0 THEN
    SET vLiq = IFNULL((SELECT l.LIQ_ID FROM LIQUIDACION l
                        WHERE l.COPE_PERIODO = LiqLeche_fnPeriodo(LiqLeche_fnXTxt(pXml, '/dtoLiquidacion', 0, 'COPE_PERIODO'))
                          AND l.COPE_NROQUINCENA = LiqLeche_fnXNum(pXml, '/dtoLiquidacion', 0, 'COPE_NROQUINCENA')
                          AND l.PROD_ID = LiqLeche_fnXNum(pXml, '/dtoLiquidacion', 0, 'PROD_ID')), 0);
  END IF;
  IF NOT EXISTS (SELECT 1 FROM LIQUIDACION l WHERE l.LIQ_ID = vLiq) THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'La liquidación no existe.';
  END IF;
  UPDATE LIQUIDACION l
     SET l.LIQ_NRO_CHEQUE = LiqLeche_fnXNum(pXml, '/dtoLiquidacion', 0, 'LIQ_NRO_CHEQUE'),
         l.BANC_ID = LiqLeche_fnXNum(pXml, '/dtoLiquidacion', 0, 'BANC_ID'),
         l.LIQ_FECHA_CHEQUE = IFNULL(LiqLeche_fnFecha(LiqLeche_fnXTxt(pXml, '/dtoLiquidacion', 0, 'LIQ_FECHA_CHEQUE')), l.LIQ_FECHA_CHEQUE),
         l.LIQ_MONTO_CHEQUE = LiqLeche_fnXNum(pXml, '/dtoLiquidacion', 0, 'LIQ_MONTO_CHEQUE')
   WHERE l.LIQ_ID = vLiq;
END
GO

-- ---------- Envío a cooperados ----------
CREATE PROCEDURE LiqLeche_Buscar_Coperados()
BEGIN
  SELECT p.PROD_ID, p.PROD_CODIGO, p.PROD_RAZON_SOCIAL, IFNULL(p.PROD_CORREO, '') AS PROD_CORREO
    FROM PRODUCTORES p
   WHERE LEFT(p.PROD_CODIGO, 2) = '11' AND p.PROD_VIGENCIA = 1 AND p.PROD_IND_LIQUIDACION = 1
   ORDER BY p.PROD_CODIGO;
END
GO
-- What a cooperado (PROD_ID) has to invoice for a fortnight: 0 its production lines, 1 the totals.
CREATE PROCEDURE LiqLeche_Buscar_EnvioCoperado(IN Periodo VARCHAR(10), IN Quincena INT, IN Coperado INT)
BEGIN
  SELECT x.PRO_LITROS AS Lts, x.PRO_PRECIO AS Precio, x.PRO_NETO AS Neto, x.PRO_IVA AS IVA, x.PRO_TOTAL AS Total, pl.PLAT_NOMBRE,
         p.PROD_CODIGO, p.PROD_RAZON_SOCIAL, IFNULL(p.PROD_CORREO, '') AS PROD_CORREO
    FROM PRODUCCION_LECHE x
    JOIN CONTROL_PERIODOS c ON c.COPE_ID = x.COPE_ID
    JOIN PLANTAS pl ON pl.PLAT_ID = x.PLAT_ID
    JOIN PRODUCTORES p ON p.PROD_ID = x.PROD_ID
   WHERE c.COPE_PERIODO = LiqLeche_fnPeriodo(Periodo) AND c.COPE_NROQUINCENA = Quincena AND x.PROD_ID = Coperado
   ORDER BY pl.PLAT_CODIGO, x.PRO_ID;
  SELECT IFNULL(SUM(x.PRO_NETO), 0) AS Neto, IFNULL(SUM(x.PRO_IVA), 0) AS IVA, IFNULL(SUM(x.PRO_TOTAL), 0) AS Total,
         IFNULL(SUM(x.PRO_LITROS), 0) AS Lts
    FROM PRODUCCION_LECHE x JOIN CONTROL_PERIODOS c ON c.COPE_ID = x.COPE_ID
   WHERE c.COPE_PERIODO = LiqLeche_fnPeriodo(Periodo) AND c.COPE_NROQUINCENA = Quincena AND x.PROD_ID = Coperado;
END
GO

-- ---------- Facturas de cooperados ----------
-- 0 the invoices of the fortnight (plant and producer by id, 0 = all); 1 the production to be
-- invoiced per plant and producer, with what is already invoiced.
CREATE PROCEDURE LiqLeche_Buscar_FacturaCop(IN PlantaID INT, IN Coperado INT, IN QUINCENA INT, IN Periodo VARCHAR(10))
BEGIN
  DECLARE vCope INT DEFAULT (SELECT c.COPE_ID FROM CONTROL_PERIODOS c WHERE c.COPE_PERIODO = LiqLeche_fnPeriodo(Periodo) AND c.COPE_NROQUINCENA = QUINCENA);
  SELECT f.FACO_ID, f.COPE_ID, f.PLAT_ID, pl.PLAT_CODIGO, pl.PLAT_NOMBRE, f.PROD_ID, p.PROD_CODIGO, p.PROD_RAZON_SOCIAL,
         f.FACO_NROFACTURA, f.FACO_NETO, f.FACO_IVA, f.FACO_TOTAL, f.FACO_FECHA, f.FACO_TIPO_DOC, IFNULL(t.doc_descri, '') AS doc_descri
    FROM FACTURA_COOPERADO f
    JOIN PLANTAS pl ON pl.PLAT_ID = f.PLAT_ID
    JOIN PRODUCTORES p ON p.PROD_ID = f.PROD_ID
    LEFT JOIN TIPO_DOCTO t ON t.doc_codigo = f.FACO_TIPO_DOC
   WHERE f.COPE_ID = vCope AND (IFNULL(PlantaID, 0) = 0 OR f.PLAT_ID = PlantaID) AND (IFNULL(Coperado, 0) = 0 OR f.PROD_ID = Coperado)
   ORDER BY p.PROD_CODIGO, pl.PLAT_CODIGO, f.FACO_NROFACTURA;
  SELECT x.COPE_ID, x.PLAT_ID, pl.PLAT_CODIGO, pl.PLAT_NOMBRE, x.PROD_ID, p.PROD_CODIGO, p.PROD_RAZON_SOCIAL, SUM(x.PRO_LITROS) AS Lts,
         SUM(x.PRO_NETO) AS Neto, SUM(x.PRO_IVA) AS IVA, SUM(x.PRO_TOTAL) AS Total,
         IFNULL((SELECT SUM(f.FACO_TOTAL) FROM FACTURA_COOPERADO f WHERE f.COPE_ID = x.COPE_ID AND f.PLAT_ID = x.PLAT_ID AND f.PROD_ID = x.PROD_ID), 0) AS Facturado
    FROM PRODUCCION_LECHE x
    JOIN PLANTAS pl ON pl.PLAT_ID = x.PLAT_ID
    JOIN PRODUCTORES p ON p.PROD_ID = x.PROD_ID
   WHERE x.COPE_ID = vCope AND (IFNULL(PlantaID, 0) = 0 OR x.PLAT_ID = PlantaID) AND (IFNULL(Coperado, 0) = 0 OR x.PROD_ID = Coperado)
   GROUP BY x.COPE_ID, x.PLAT_ID, pl.PLAT_CODIGO, pl.PLAT_NOMBRE, x.PROD_ID, p.PROD_CODIGO, p.PROD_RAZON_SOCIAL
   ORDER BY p.PROD_CODIGO, pl.PLAT_CODIGO;
END
GO
CREATE PROCEDURE LiqLeche_Actualiza_FacturaCop(IN pXml LONGTEXT)
BEGIN
  DECLARE vId INT DEFAULT LiqLeche_fnXNum(pXml, '/dtoFacturaCop', 0, 'FACO_ID');
  DECLARE vCope INT DEFAULT LiqLeche_fnXNum(pXml, '/dtoFacturaCop', 0, 'COPE_ID');
  DECLARE vPlat INT DEFAULT LiqLeche_fnXNum(pXml, '/dtoFacturaCop', 0, 'PLAT_ID');
  DECLARE vProd INT DEFAULT LiqLeche_fnXNum(pXml, '/dtoFacturaCop', 0, 'PROD_ID');
  DECLARE vNro DECIMAL(12,0) DEFAULT LiqLeche_fnXNum(pXml, '/dtoFacturaCop', 0, 'FACO_NROFACTURA');
  DECLARE vTipo VARCHAR(3) DEFAULT LEFT(LiqLeche_fnXTxt(pXml, '/dtoFacturaCop', 0, 'FACO_TIPO_DOC'), 3);
  DECLARE vFec DATETIME DEFAULT LiqLeche_fnFecha(LiqLeche_fnXTxt(pXml, '/dtoFacturaCop', 0, 'FACO_FECHA'));
  IF NOT EXISTS (SELECT 1 FROM CONTROL_PERIODOS c WHERE c.COPE_ID = vCope) THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'El período de la factura no existe.';
  END IF;
  IF NOT EXISTS (SELECT 1 FROM PLANTAS pl WHERE pl.PLAT_ID = vPlat) THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'La planta de la factura no existe.';
  END IF;
  IF NOT EXISTS (SELECT 1 FROM PRODUCTORES p WHERE p.PROD_ID = vProd) THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'El cooperado de la factura no existe.';
  END IF;
  IF vNro = 0 THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'Debe ingresar el número de la factura.';
  END IF;
  IF EXISTS (SELECT 1 FROM FACTURA_COOPERADO f WHERE f.PROD_ID = vProd AND f.FACO_TIPO_DOC = vTipo AND f.FACO_NROFACTURA = vNro AND f.FACO_ID <> vId) THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'La factura ya está registrada para el cooperado.';
  END IF;
  IF vId <> 0 AND EXISTS (SELECT 1 FROM FACTURA_COOPERADO f WHERE f.FACO_ID = vId) THEN
    UPDATE FACTURA_COOPERADO f
       SET f.COPE_ID = vCope, f.PLAT_ID = vPlat, f.PROD_ID = vProd, f.FACO_NROFACTURA = vNro,
           f.FACO_NETO = LiqLeche_fnXNum(pXml, '/dtoFacturaCop', 0, 'FACO_NETO'), f.FACO_IVA = LiqLeche_fnXNum(pXml, '/dtoFacturaCop', 0, 'FACO_IVA'),
           f.FACO_TOTAL = LiqLeche_fnXNum(pXml, '/dtoFacturaCop', 0, 'FACO_TOTAL'), f.FACO_FECHA = IFNULL(vFec, f.FACO_FECHA), f.FACO_TIPO_DOC = vTipo
     WHERE f.FACO_ID = vId;
  ELSE
    INSERT INTO FACTURA_COOPERADO (COPE_ID, PLAT_ID, PROD_ID, FACO_NROFACTURA, FACO_NETO, FACO_IVA, FACO_TOTAL, FACO_FECHA, FACO_TIPO_DOC)
    VALUES (vCope, vPlat, vProd, vNro, LiqLeche_fnXNum(pXml, '/dtoFacturaCop', 0, 'FACO_NETO'), LiqLeche_fnXNum(pXml, '/dtoFacturaCop', 0, 'FACO_IVA'),
            LiqLeche_fnXNum(pXml, '/dtoFacturaCop', 0, 'FACO_TOTAL'), IFNULL(vFec, NOW()), vTipo);
  END IF;
END
GO
CREATE PROCEDURE LiqLeche_Elimina_FacturaCop(IN pXml LONGTEXT)
BEGIN
  DECLARE vId INT DEFAULT LiqLeche_fnXNum(pXml, '/dtoFacturaCop', 0, 'FACO_ID');
  IF NOT EXISTS (SELECT 1 FROM FACTURA_COOPERADO f WHERE f.FACO_ID = vId) THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'La factura no existe.';
  END IF;
  DELETE FROM FACTURA_COOPERADO WHERE FACO_ID = vId;
END
GO
CREATE PROCEDURE Courier_Buscar_TipoDocto()
BEGIN
  SELECT t.doc_codigo, t.doc_descri FROM TIPO_DOCTO t ORDER BY t.doc_descri;
END
GO

-- ---------- Centralización contable (vouchers simulated from the fortnight's movements) ----------
-- Lines shaped as the voucher detail (DVOCH_*); the accounts come from Cuentas.xml, so
-- DVOCH_CUENTA is left empty and DVOCH_GLOSA names the concept.
CREATE PROCEDURE LiqLeche_Buscar_INFBaucher_COMPRAS(IN Quincena INT, IN PERIODO VARCHAR(10))
BEGIN
  WITH f AS (SELECT x.FACO_ID, x.FACO_NROFACTURA, x.FACO_NETO, x.FACO_IVA, x.FACO_TOTAL, x.FACO_FECHA, x.FACO_TIPO_DOC, p.PROD_RAZON_SOCIAL,
                    CONCAT(p.PROD_RUT, '-', p.PROD_DV) AS Rut
               FROM FACTURA_COOPERADO x JOIN CONTROL_PERIODOS c ON c.COPE_ID = x.COPE_ID JOIN PRODUCTORES p ON p.PROD_ID = x.PROD_ID
              WHERE c.COPE_PERIODO = LiqLeche_fnPeriodo(PERIODO) AND c.COPE_NROQUINCENA = Quincena)
  SELECT 0 AS DVOCH_ID, ROW_NUMBER() OVER (ORDER BY v.FACO_ID, v.Orden) AS DVOCH_LINEA, '' AS DVOCH_CUENTA, v.DVOCH_TIPO, v.DVOCH_MONTO,
         v.DVOCH_GLOSA, v.Rut AS DVOCH_CODAUX, v.FACO_NROFACTURA AS DVOCH_NRO_DOCTO, v.FACO_TIPO_DOC AS DVOCH_TIPO_DOCTO,
         v.FACO_FECHA AS DVOCH_VENCIMIENTO, '' AS DVOCH_SUBCUENTA
    FROM (SELECT f.*, 1 AS Orden, 'D' AS DVOCH_TIPO, f.FACO_NETO AS DVOCH_MONTO, CONCAT('Compra de leche ', f.PROD_RAZON_SOCIAL) AS DVOCH_GLOSA FROM f
          UNION ALL SELECT f.*, 2, 'D', f.FACO_IVA, 'IVA crédito fiscal' FROM f
          UNION ALL SELECT f.*, 3, 'H', f.FACO_TOTAL, CONCAT('Proveedor ', f.PROD_RAZON_SOCIAL) FROM f) v
   ORDER BY DVOCH_LINEA;
END
GO
CREATE PROCEDURE LiqLeche_Buscar_INFBaucher_CAD(IN Quincena INT, IN PERIODO VARCHAR(10))
BEGIN
  WITH a AS (SELECT x.LICAD_ID, m.MCAD_TIPO, m.MCAD_DESCRIPCION, x.LICA_TOTAL, x.LICA_NRO_DOCTO, p.PROD_RAZON_SOCIAL,
                    CONCAT(p.PROD_RUT, '-', p.PROD_DV) AS Rut
               FROM LIQUIDACION_CAD x JOIN MAESTRO_CAD m ON m.MCAD_ID = x.MCAD_ID
               JOIN LIQUIDACION l ON l.LIQ_ID = x.LIQ_ID JOIN PRODUCTORES p ON p.PROD_ID = l.PROD_ID
              WHERE x.LICA_LIQUIDA = 1 AND x.LICA_TOTAL <> 0 AND l.COPE_PERIODO = LiqLeche_fnPeriodo(PERIODO) AND l.COPE_NROQUINCENA = Quincena)
  SELECT 0 AS DVOCH_ID, ROW_NUMBER() OVER (ORDER BY v.LICAD_ID, v.Orden) AS DVOCH_LINEA, '' AS DVOCH_CUENTA, v.DVOCH_TIPO,
         v.LICA_TOTAL AS DVOCH_MONTO, v.DVOCH_GLOSA, v.Rut AS DVOCH_CODAUX, v.LICA_NRO_DOCTO AS DVOCH_NRO_DOCTO, 'CAD' AS DVOCH_TIPO_DOCTO,
         NULL AS DVOCH_VENCIMIENTO, '' AS DVOCH_SUBCUENTA
    FROM (SELECT a.*, 1 AS Orden, IF(a.MCAD_TIPO = 1, 'D', 'H') AS DVOCH_TIPO, CONCAT('Cooperado ', a.PROD_RAZON_SOCIAL) AS DVOCH_GLOSA FROM a
          UNION ALL SELECT a.*, 2, IF(a.MCAD_TIPO = 1, 'H', 'D'), a.MCAD_DESCRIPCION FROM a) v
   ORDER BY DVOCH_LINEA;
END
GO
CREATE PROCEDURE LiqLeche_Buscar_INFBaucher_CUOTAS(IN Quincena INT, IN PERIODO VARCHAR(10))
BEGIN
  WITH q AS (SELECT d.CUDE_ID, d.CUTE_NRO, d.CUTE_MONTO, d.CUTE_FECHA_VEN, s.SALD_NUMERO_DOCTO, s.SALD_TIPO_DOCUMENTO, s.SALD_DESCRIPCION_DOCUMENTO,
                    p.PROD_RAZON_SOCIAL, CONCAT(p.PROD_RUT, '-', p.PROD_DV) AS Rut
               FROM PAGO_DOCUMENTOS g JOIN CUOTAS c ON c.SALD_ID = g.SALD_ID JOIN CUOTAS_DETALLE d ON d.CUTA_ID = c.CUTA_ID
               JOIN SALDO_DOCUMENTOS s ON s.SALD_ID = g.SALD_ID JOIN PRODUCTORES p ON p.PROD_ID = s.PROD_ID
              WHERE g.PAGE_LIQUIDA = 1 AND d.CUTE_ESTADO = 1 AND g.PAGE_PERIODO = LiqLeche_fnPeriodo(PERIODO) AND g.PAGE_QUINCENA = Quincena)
  SELECT 0 AS DVOCH_ID, ROW_NUMBER() OVER (ORDER BY v.CUDE_ID, v.Orden) AS DVOCH_LINEA, '' AS DVOCH_CUENTA, v.DVOCH_TIPO,
         v.CUTE_MONTO AS DVOCH_MONTO, v.DVOCH_GLOSA, v.Rut AS DVOCH_CODAUX, v.SALD_NUMERO_DOCTO AS DVOCH_NRO_DOCTO,
         v.SALD_TIPO_DOCUMENTO AS DVOCH_TIPO_DOCTO, v.CUTE_FECHA_VEN AS DVOCH_VENCIMIENTO, '' AS DVOCH_SUBCUENTA
    FROM (SELECT q.*, 1 AS Orden, 'D' AS DVOCH_TIPO, CONCAT('Cooperado ', q.PROD_RAZON_SOCIAL) AS DVOCH_GLOSA FROM q
          UNION ALL SELECT q.*, 2, 'H', CONCAT('Cuota ', q.CUTE_NRO, ' ', q.SALD_DESCRIPCION_DOCUMENTO) FROM q) v
   ORDER BY DVOCH_LINEA;
END
GO
CREATE PROCEDURE LiqLeche_Buscar_INFBaucher_LIQUIDACION(IN Quincena INT, IN PERIODO VARCHAR(10))
BEGIN
  WITH l AS (SELECT x.LIQ_ID, x.LIQ_TOTAL, x.LIQ_NRO_CHEQUE, x.LIQ_FECHA_CHEQUE, IFNULL(b.BANC_DESCRIPCION, '') AS Banco, p.PROD_RAZON_SOCIAL,
                    CONCAT(p.PROD_RUT, '-', p.PROD_DV) AS Rut
               FROM LIQUIDACION x JOIN PRODUCTORES p ON p.PROD_ID = x.PROD_ID LEFT JOIN BANCOS b ON b.BANC_ID = x.BANC_ID
              WHERE x.LIQ_TOTAL > 0 AND x.COPE_PERIODO = LiqLeche_fnPeriodo(PERIODO) AND x.COPE_NROQUINCENA = Quincena)
  SELECT 0 AS DVOCH_ID, ROW_NUMBER() OVER (ORDER BY v.LIQ_ID, v.Orden) AS DVOCH_LINEA, '' AS DVOCH_CUENTA, v.DVOCH_TIPO,
         v.LIQ_TOTAL AS DVOCH_MONTO, v.DVOCH_GLOSA, v.Rut AS DVOCH_CODAUX, v.LIQ_NRO_CHEQUE AS DVOCH_NRO_DOCTO, 'CH' AS DVOCH_TIPO_DOCTO,
         v.LIQ_FECHA_CHEQUE AS DVOCH_VENCIMIENTO, '' AS DVOCH_SUBCUENTA
    FROM (SELECT l.*, 1 AS Orden, 'D' AS DVOCH_TIPO, CONCAT('Liquidación leche ', l.PROD_RAZON_SOCIAL) AS DVOCH_GLOSA FROM l
          UNION ALL SELECT l.*, 2, 'H', CONCAT('Banco ', l.Banco) FROM l) v
   ORDER BY DVOCH_LINEA;
END
GO
-- Saves a voucher (VOCH_ID 0: new; VOCH_NROVOU 0: next number of its type) and its lines.
CREATE PROCEDURE LiqLeche_Actualiza_Voucher(IN pXml LONGTEXT)
BEGIN
  DECLARE vId INT DEFAULT LiqLeche_fnXNum(pXml, '/dtoVoucherLiq', 0, 'VOCH_ID');
  DECLARE vTipo INT DEFAULT LiqLeche_fnXNum(pXml, '/dtoVoucherLiq', 0, 'VOCH_TIPO');
  DECLARE vNro INT DEFAULT LiqLeche_fnXNum(pXml, '/dtoVoucherLiq', 0, 'VOCH_NROVOU');
  DECLARE vFec DATETIME DEFAULT IFNULL(LiqLeche_fnFecha(LiqLeche_fnXTxt(pXml, '/dtoVoucherLiq', 0, 'VOCH_FECHA')), NOW());
  DECLARE n INT DEFAULT LiqLeche_fnXCant(pXml, '/dtoVoucherLiq/voucharDetalle/Reg');
  DECLARE i INT DEFAULT 1;
  DECLARE vR TEXT;
  DECLARE EXIT HANDLER FOR SQLEXCEPTION BEGIN ROLLBACK; RESIGNAL; END;
  IF vTipo NOT BETWEEN 1 AND 4 THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'El tipo de voucher debe ser 1 (compras), 2 (CAD), 3 (cuotas) o 4 (liquidación).';
  END IF;
  START TRANSACTION;
  IF vNro = 0 THEN
    SET vNro = IFNULL((SELECT MAX(v.VOCH_NROVOU) FROM VOUCHER v WHERE v.VOCH_TIPO = vTipo AND v.VOCH_ID <> vId), 0) + 1;
  END IF;
  IF vId <> 0 AND EXISTS (SELECT 1 FROM VOUCHER v WHERE v.VOCH_ID = vId) THEN
    UPDATE VOUCHER v
       SET v.COPE_PERIODO = LiqLeche_fnPeriodo(LiqLeche_fnXTxt(pXml, '/dtoVoucherLiq', 0, 'COPE_PERIODO')),
           v.COPE_NROQUINCENA = LiqLeche_fnXNum(pXml, '/dtoVoucherLiq', 0, 'COPE_NROQUINCENA'), v.VOCH_FECHA = vFec, v.VOCH_TIPO = vTipo,
           v.VOCH_NROVOU = vNro
     WHERE v.VOCH_ID = vId;
    DELETE FROM VOUCHER_DETALLE WHERE VOCH_ID = vId;
  ELSE
    INSERT INTO VOUCHER (COPE_PERIODO, COPE_NROQUINCENA, VOCH_FECHA, VOCH_TIPO, VOCH_NROVOU)
    VALUES (LiqLeche_fnPeriodo(LiqLeche_fnXTxt(pXml, '/dtoVoucherLiq', 0, 'COPE_PERIODO')),
            LiqLeche_fnXNum(pXml, '/dtoVoucherLiq', 0, 'COPE_NROQUINCENA'), vFec, vTipo, vNro);
    SET vId = LAST_INSERT_ID();
  END IF;
  WHILE i <= n DO
    SET vR = CONCAT('<r>', SUBSTRING_INDEX(SUBSTRING_INDEX(pXml, '</Reg>', i), '<Reg>', -1), '</r>');
    INSERT INTO VOUCHER_DETALLE (VOCH_ID, DVOCH_LINEA, DVOCH_CUENTA, DVOCH_TIPO, DVOCH_MONTO, DVOCH_GLOSA, DVOCH_CODAUX, DVOCH_NRO_DOCTO,
                                 DVOCH_TIPO_DOCTO, DVOCH_VENCIMIENTO, DVOCH_SUBCUENTA)
    VALUES (vId, IFNULL(NULLIF(LiqLeche_fnXNum(vR, '/r', 0, 'DVOCH_LINEA'), 0), i),
            LiqLeche_fnXTxt(vR, '/r', 0, 'DVOCH_CUENTA'),
            LiqLeche_fnXTxt(vR, '/r', 0, 'DVOCH_TIPO'),
            LiqLeche_fnXNum(vR, '/r', 0, 'DVOCH_MONTO'),
            LiqLeche_fnXTxt(vR, '/r', 0, 'DVOCH_GLOSA'),
            LiqLeche_fnXTxt(vR, '/r', 0, 'DVOCH_CODAUX'),
            LiqLeche_fnXNum(vR, '/r', 0, 'DVOCH_NRO_DOCTO'),
            LiqLeche_fnXTxt(vR, '/r', 0, 'DVOCH_TIPO_DOCTO'),
            LiqLeche_fnFecha(LiqLeche_fnXTxt(vR, '/r', 0, 'DVOCH_VENCIMIENTO')),
            LiqLeche_fnXTxt(vR, '/r', 0, 'DVOCH_SUBCUENTA'));
    SET i = i + 1;
  END WHILE;
  COMMIT;
  SELECT vId AS VOCH_ID, vNro AS VOCH_NROVOU;
END
GO

-- ---------- Informes ----------
-- Production between two periods (yyyy-MM or yyyyMM; empty = open end), plant and producer by code
-- (0 = all); Resumen 0 one row per production line, else totals per plant and producer.
CREATE PROCEDURE LiqLeche_Inf_Estadistica(IN PeriodoD VARCHAR(10), IN PeriodoH VARCHAR(10), IN Planta INT, IN Coopeado INT, IN Resumen INT)
BEGIN
  DECLARE vD CHAR(7) DEFAULT IFNULL(NULLIF(LiqLeche_fnPeriodo(PeriodoD), ''), '0000-00');
  DECLARE vH CHAR(7) DEFAULT IFNULL(NULLIF(LiqLeche_fnPeriodo(PeriodoH), ''), '9999-99');
  IF IFNULL(Resumen, 0) = 0 THEN
    SELECT c.COPE_PERIODO, c.COPE_NROQUINCENA, pl.PLAT_CODIGO, pl.PLAT_NOMBRE, p.PROD_CODIGO, p.PROD_RAZON_SOCIAL, x.PRO_LITROS AS Lts,
           x.PRO_PRECIO AS Precio, x.PRO_NETO AS Neto, x.PRO_IVA AS IVA, x.PRO_TOTAL AS Total, x.PRO_ANTICIPO AS Anticipo, x.PRO_APAGAR AS APagar
      FROM PRODUCCION_LECHE x JOIN CONTROL_PERIODOS c ON c.COPE_ID = x.COPE_ID
      JOIN PLANTAS pl ON pl.PLAT_ID = x.PLAT_ID JOIN PRODUCTORES p ON p.PROD_ID = x.PROD_ID
     WHERE c.COPE_PERIODO BETWEEN vD AND vH AND (IFNULL(Planta, 0) = 0 OR pl.PLAT_CODIGO = Planta)
       AND (IFNULL(Coopeado, 0) = 0 OR p.PROD_CODIGO = Coopeado)
     ORDER BY c.COPE_PERIODO, c.COPE_NROQUINCENA, pl.PLAT_CODIGO, p.PROD_CODIGO;
  ELSE
    SELECT pl.PLAT_CODIGO, pl.PLAT_NOMBRE, p.PROD_CODIGO, p.PROD_RAZON_SOCIAL, COUNT(DISTINCT c.COPE_ID) AS Quincenas,
           SUM(x.PRO_LITROS) AS Lts, ROUND(SUM(x.PRO_NETO) / NULLIF(SUM(x.PRO_LITROS), 0), 4) AS Precio, SUM(x.PRO_NETO) AS Neto,
           SUM(x.PRO_IVA) AS IVA, SUM(x.PRO_TOTAL) AS Total, SUM(x.PRO_ANTICIPO) AS Anticipo, SUM(x.PRO_APAGAR) AS APagar
      FROM PRODUCCION_LECHE x JOIN CONTROL_PERIODOS c ON c.COPE_ID = x.COPE_ID
      JOIN PLANTAS pl ON pl.PLAT_ID = x.PLAT_ID JOIN PRODUCTORES p ON p.PROD_ID = x.PROD_ID
     WHERE c.COPE_PERIODO BETWEEN vD AND vH AND (IFNULL(Planta, 0) = 0 OR pl.PLAT_CODIGO = Planta)
       AND (IFNULL(Coopeado, 0) = 0 OR p.PROD_CODIGO = Coopeado)
     GROUP BY pl.PLAT_CODIGO, pl.PLAT_NOMBRE, p.PROD_CODIGO, p.PROD_RAZON_SOCIAL
     ORDER BY pl.PLAT_CODIGO, p.PROD_CODIGO;
  END IF;
END
GO
-- Cheques issued for settlements (period empty, fortnight 0, bank 0 = all; bank by BANC_ID).
CREATE PROCEDURE LiqLeche_INF_CHEQUES(IN PERIODO VARCHAR(10), IN QUINCENA INT, IN BANCO INT)
BEGIN
  SELECT l.LIQ_ID, l.COPE_PERIODO, l.COPE_NROQUINCENA, p.PROD_CODIGO, p.PROD_RAZON_SOCIAL, LiqLeche_fnRut(p.PROD_RUT, p.PROD_DV) AS RUT,
         l.LIQ_NRO_CHEQUE, l.LIQ_FECHA_CHEQUE, l.LIQ_MONTO_CHEQUE, l.LIQ_TOTAL, l.BANC_ID, IFNULL(b.BANC_CODIGO, '') AS BANC_CODIGO,
         IFNULL(b.BANC_DESCRIPCION, '') AS BANC_DESCRIPCION
    FROM LIQUIDACION l JOIN PRODUCTORES p ON p.PROD_ID = l.PROD_ID LEFT JOIN BANCOS b ON b.BANC_ID = l.BANC_ID
   WHERE l.LIQ_NRO_CHEQUE <> 0 AND (IFNULL(PERIODO, '') = '' OR l.COPE_PERIODO = LiqLeche_fnPeriodo(PERIODO))
     AND (IFNULL(QUINCENA, 0) = 0 OR l.COPE_NROQUINCENA = QUINCENA) AND (IFNULL(BANCO, 0) = 0 OR l.BANC_ID = BANCO)
   ORDER BY b.BANC_CODIGO, l.LIQ_NRO_CHEQUE;
END
GO

-- ---------- Extracción desde Informix ----------
-- For the cooperado codes des_Cooper..has_Cooper (empty = open end), from the Informix stand-in
-- tables: the milk reception of the open periods replaces the loaded production (PRO_INGRESO 0)
-- of the same fortnight, producer and plant; current-account documents are added to SALDO_DOCUMENTOS or
-- refreshed (same producer, type and number). Rows of unknown producers or plants are skipped.
CREATE PROCEDURE LiqLeche_Extrae_Informix(IN des_Cooper VARCHAR(20), IN has_Cooper VARCHAR(20))
BEGIN
  DECLARE vDesde INT DEFAULT CAST(IFNULL(NULLIF(TRIM(des_Cooper), ''), '0') AS UNSIGNED);
  DECLARE vHasta INT DEFAULT CAST(IFNULL(NULLIF(TRIM(has_Cooper), ''), '999999999') AS UNSIGNED);
  DECLARE EXIT HANDLER FOR SQLEXCEPTION BEGIN ROLLBACK; RESIGNAL; END;
  IF vHasta < vDesde THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'El rango de cooperados no es válido: desde es mayor que hasta.';
  END IF;
  START TRANSACTION;
  DELETE x FROM PRODUCCION_LECHE x
    JOIN PRODUCTORES p ON p.PROD_ID = x.PROD_ID
    JOIN PLANTAS pl ON pl.PLAT_ID = x.PLAT_ID
    JOIN CONTROL_PERIODOS c ON c.COPE_ID = x.COPE_ID
   WHERE x.PRO_INGRESO = 0 AND c.COPE_ESTADO = 0 AND p.PROD_CODIGO BETWEEN vDesde AND vHasta
     AND EXISTS (SELECT 1 FROM INFORMIX_PRODUCCION i
                  WHERE i.INFP_PERIODO = c.COPE_PERIODO AND i.INFP_QUINCENA = c.COPE_NROQUINCENA AND i.INFP_COOPERADO = p.PROD_CODIGO
                    AND i.INFP_PLANTA = pl.PLAT_CODIGO);
  INSERT INTO PRODUCCION_LECHE (COPE_ID, PLAT_ID, PROD_ID, PRO_PRECIO, PRO_LITROS, PRO_NETO, PRO_IVA, PRO_TOTAL, PRO_ANTICIPO, PRO_APAGAR, PRO_INGRESO)
  SELECT c.COPE_ID, pl.PLAT_ID, p.PROD_ID, i.INFP_PRECIO, i.INFP_LITROS, i.INFP_NETO, i.INFP_IVA, i.INFP_TOTAL, i.INFP_ANTICIPO, i.INFP_APAGAR, 0
    FROM INFORMIX_PRODUCCION i
    JOIN CONTROL_PERIODOS c ON c.COPE_PERIODO = i.INFP_PERIODO AND c.COPE_NROQUINCENA = i.INFP_QUINCENA AND c.COPE_ESTADO = 0
    JOIN PLANTAS pl ON pl.PLAT_CODIGO = i.INFP_PLANTA
    JOIN PRODUCTORES p ON p.PROD_CODIGO = i.INFP_COOPERADO
   WHERE i.INFP_COOPERADO BETWEEN vDesde AND vHasta
   ORDER BY i.INFP_ID;
  UPDATE SALDO_DOCUMENTOS s
    JOIN PRODUCTORES p ON p.PROD_ID = s.PROD_ID
    JOIN INFORMIX_DOCUMENTOS i ON i.INFD_COOPERADO = p.PROD_CODIGO AND i.INFD_TIPO_DOCUMENTO = s.SALD_TIPO_DOCUMENTO AND i.INFD_NUMERO = s.SALD_NUMERO_DOCTO
     SET s.SALD_CUENTA = i.INFD_CUENTA, s.SALD_DESCRIPCION_DOCUMENTO = i.INFD_DESCRIPCION, s.SALD_FECHA_EMISION = i.INFD_FECHA_EMISION,
         s.SALD_FECHA_VENCIMIENTO = i.INFD_FECHA_VENCIMIENTO, s.SALD_MONTO = i.INFD_MONTO
   WHERE p.PROD_CODIGO BETWEEN vDesde AND vHasta;
  INSERT INTO SALDO_DOCUMENTOS (PROD_ID, SALD_CUENTA, SALD_TIPO_DOCUMENTO, SALD_DESCRIPCION_DOCUMENTO, SALD_NUMERO_DOCTO, SALD_FECHA_EMISION,
                                SALD_FECHA_VENCIMIENTO, SALD_MONTO)
  SELECT p.PROD_ID, i.INFD_CUENTA, i.INFD_TIPO_DOCUMENTO, i.INFD_DESCRIPCION, i.INFD_NUMERO, i.INFD_FECHA_EMISION, i.INFD_FECHA_VENCIMIENTO, i.INFD_MONTO
    FROM INFORMIX_DOCUMENTOS i JOIN PRODUCTORES p ON p.PROD_CODIGO = i.INFD_COOPERADO
   WHERE i.INFD_COOPERADO BETWEEN vDesde AND vHasta
     AND NOT EXISTS (SELECT 1 FROM SALDO_DOCUMENTOS s
                      WHERE s.PROD_ID = p.PROD_ID AND s.SALD_TIPO_DOCUMENTO = i.INFD_TIPO_DOCUMENTO AND s.SALD_NUMERO_DOCTO = i.INFD_NUMERO)
   ORDER BY i.INFD_ID;
  COMMIT;
END
GO
