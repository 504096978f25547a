-- Stand-in for two Oracle built-ins that MariaDB lacks, as stored functions (sql_mode ORACLE).
DELIMITER //
CREATE FUNCTION INITCAP(s VARCHAR2) RETURN VARCHAR2 DETERMINISTIC
AS
  r VARCHAR2(4000) := '';
  prev VARCHAR2(1) := ' ';
  c VARCHAR2(1);
BEGIN
  IF s IS NULL THEN
    RETURN NULL;
  END IF;
  FOR i IN 1 .. CHAR_LENGTH(s) LOOP
    c := SUBSTR(s, i, 1);
    IF prev REGEXP '[[:alnum:]]' THEN
      r := r || LOWER(c);
    ELSE
      r := r || UPPER(c);
    END IF;
    prev := c;
  END LOOP;
  RETURN r;
END;
//
CREATE FUNCTION TO_NUMBER(s VARCHAR2) RETURN NUMBER(38,10) DETERMINISTIC
AS
BEGIN
  RETURN CAST(s AS DECIMAL(38,10));
END;
//
DELIMITER ;
