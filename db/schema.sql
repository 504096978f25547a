-- Tables read by the stock-in-hand report, with the columns its SQL names (Oracle types).
CREATE TABLE hospital (
  HOC_NAME  VARCHAR2(100),
  HOC_ADD1  VARCHAR2(100),
  HOC_ADD2  VARCHAR2(100),
  HOC_ADD3  VARCHAR2(100),
  hoc_phone VARCHAR2(50)
);

CREATE TABLE outlet (
  ou_code  VARCHAR2(10) PRIMARY KEY,
  ouc_desc VARCHAR2(100)
);

CREATE TABLE store (
  st_code  VARCHAR2(10) PRIMARY KEY,
  stc_desc VARCHAR2(100)
);

CREATE TABLE MEDDESC (
  IT_CODE    VARCHAR2(20) PRIMARY KEY,
  ITC_ALIAS  VARCHAR2(20),
  ITC_DESC   VARCHAR2(200),
  ITN_LPRATE NUMBER(12,2),
  ITN_MRP    NUMBER(12,2)
);

-- Outlet (pharmacy counter) batches: quantity in whole units plus loose units.
CREATE TABLE PHAMEDSTOCK (
  OU_CODE     VARCHAR2(10),
  IT_CODE     VARCHAR2(20),
  ITC_BATCHNO VARCHAR2(30),
  ITD_EXPDATE DATE,
  ITN_PRATE   NUMBER(12,2),
  ITN_MRP     NUMBER(12,2),
  ITN_QTY     NUMBER(12),
  ITN_LOOSE   NUMBER(12)
);

-- Store batches.
CREATE TABLE PSTMEDSTOCK (
  ST_CODE     VARCHAR2(10),
  IT_CODE     VARCHAR2(20),
  ITC_BATCHNO VARCHAR2(30),
  ITD_EXPDATE DATE,
  ITN_PRATE   NUMBER(12,2),
  ITN_MRP     NUMBER(12,2),
  ITN_QTY     NUMBER(12,2)
);

-- Quantity on hand per item and outlet.
CREATE TABLE PHAMEDDETL (
  OU_CODE VARCHAR2(10),
  IT_CODE VARCHAR2(20),
  ITN_QOH NUMBER(12,2)
);

-- Quantity on hand per item and store.
CREATE TABLE PSTMEDDETL (
  ST_CODE VARCHAR2(10),
  IT_CODE VARCHAR2(20),
  ITN_QOH NUMBER(12,2)
);
