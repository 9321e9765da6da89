-- Stand-in for ORCA's database: ORCA's table names with just the columns this program's SQL
-- uses. The department and ward masters (tbl_srykamst, tbl_btumst), the visit history that
-- gives the doctor (tbl_jyurrk) and the comment lines (tbl_srycmt) are plain tables.

CREATE TABLE tbl_ptnum (
  hospnum numeric(2) NOT NULL,
  ptid numeric(10) NOT NULL,
  ptnum varchar(20) NOT NULL,
  PRIMARY KEY (hospnum, ptid)
);

CREATE TABLE tbl_ptinf (
  hospnum numeric(2) NOT NULL,
  ptid numeric(10) NOT NULL,
  name varchar(50),
  kananame varchar(50),
  sex varchar(1),
  birthday varchar(8),
  PRIMARY KEY (hospnum, ptid)
);

-- Admission history: taiinymd and tenstuymd are '99999999' while the patient is in.
CREATE TABLE tbl_ptnyuinrrk (
  hospnum numeric(2) NOT NULL,
  ptid numeric(10) NOT NULL,
  rrknum numeric(3) NOT NULL,
  btunum varchar(2),
  brmnum varchar(8),
  nyuinymd varchar(8),
  taiinymd varchar(8) DEFAULT '99999999',
  tenstuymd varchar(8) DEFAULT '99999999',
  PRIMARY KEY (hospnum, ptid, rrknum)
);

-- One line of a 剤 (zainum): up to five codes with their quantities.
CREATE TABLE tbl_sryact (
  hospnum numeric(2) NOT NULL,
  ptid numeric(10) NOT NULL,
  nyugaikbn varchar(1) NOT NULL,
  sryym varchar(6) NOT NULL,
  zainum numeric(8) NOT NULL,
  rennum numeric(3) NOT NULL,
  sryka varchar(2),
  srykbn varchar(2),
  srycd1 varchar(9), srysuryo1 numeric(10,5) DEFAULT 0,
  srycd2 varchar(9), srysuryo2 numeric(10,5) DEFAULT 0,
  srycd3 varchar(9), srysuryo3 numeric(10,5) DEFAULT 0,
  srycd4 varchar(9), srysuryo4 numeric(10,5) DEFAULT 0,
  srycd5 varchar(9), srysuryo5 numeric(10,5) DEFAULT 0,
  termid varchar(16) DEFAULT '',
  PRIMARY KEY (hospnum, ptid, nyugaikbn, sryym, zainum, rennum)
);

-- One row a 剤 and month: day_N is how many times it was given on day N.
CREATE TABLE tbl_sryacct_main (
  hospnum numeric(2) NOT NULL,
  ptid numeric(10) NOT NULL,
  nyugaikbn varchar(1) NOT NULL,
  sryym varchar(6) NOT NULL,
  zainum numeric(8) NOT NULL,
  hkncombi varchar(4),
  drcd varchar(5),
  day_1 numeric(3) DEFAULT 0,
  day_2 numeric(3) DEFAULT 0,
  day_3 numeric(3) DEFAULT 0,
  day_4 numeric(3) DEFAULT 0,
  day_5 numeric(3) DEFAULT 0,
  day_6 numeric(3) DEFAULT 0,
  day_7 numeric(3) DEFAULT 0,
  day_8 numeric(3) DEFAULT 0,
  day_9 numeric(3) DEFAULT 0,
  day_10 numeric(3) DEFAULT 0,
  day_11 numeric(3) DEFAULT 0,
  day_12 numeric(3) DEFAULT 0,
  day_13 numeric(3) DEFAULT 0,
  day_14 numeric(3) DEFAULT 0,
  day_15 numeric(3) DEFAULT 0,
  day_16 numeric(3) DEFAULT 0,
  day_17 numeric(3) DEFAULT 0,
  day_18 numeric(3) DEFAULT 0,
  day_19 numeric(3) DEFAULT 0,
  day_20 numeric(3) DEFAULT 0,
  day_21 numeric(3) DEFAULT 0,
  day_22 numeric(3) DEFAULT 0,
  day_23 numeric(3) DEFAULT 0,
  day_24 numeric(3) DEFAULT 0,
  day_25 numeric(3) DEFAULT 0,
  day_26 numeric(3) DEFAULT 0,
  day_27 numeric(3) DEFAULT 0,
  day_28 numeric(3) DEFAULT 0,
  day_29 numeric(3) DEFAULT 0,
  day_30 numeric(3) DEFAULT 0,
  day_31 numeric(3) DEFAULT 0,
  PRIMARY KEY (hospnum, ptid, nyugaikbn, sryym, zainum)
);

CREATE TABLE tbl_tensu (
  srycd varchar(9) NOT NULL,
  yukostymd varchar(8) NOT NULL DEFAULT '00000000',
  yukoedymd varchar(8) NOT NULL DEFAULT '99999999',
  name varchar(200),
  taniname varchar(24),
  PRIMARY KEY (srycd, yukostymd)
);

CREATE TABLE tbl_srykamst (
  sryka varchar(2) PRIMARY KEY,
  srykaname varchar(40)
);

CREATE TABLE tbl_btumst (
  btunum varchar(2) PRIMARY KEY,
  btuname varchar(40)
);

CREATE TABLE tbl_jyurrk (
  hospnum numeric(2) NOT NULL,
  ptid numeric(10) NOT NULL,
  sryymd varchar(8) NOT NULL,
  sryka varchar(2) NOT NULL,
  nyugaikbn varchar(1) NOT NULL,
  drcd varchar(5),
  PRIMARY KEY (hospnum, ptid, sryymd, sryka, nyugaikbn)
);

CREATE TABLE tbl_srycmt (
  hospnum numeric(2) NOT NULL,
  ptid numeric(10) NOT NULL,
  zainum numeric(8) NOT NULL,
  rennum numeric(3) NOT NULL,
  srycd varchar(9) NOT NULL,
  cmtnaiyo varchar(200),
  PRIMARY KEY (hospnum, ptid, zainum, rennum, srycd)
);
