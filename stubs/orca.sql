-- Stand-in for the ORCA server's database: only the four tables and the columns that the search
-- reads, typed as ORCA keeps them (dates as 8-character yyyymmdd text, kinds as 1-character text,
-- amounts as numbers). No row data ships.
CREATE TABLE tbl_ptnum (
    hospnum numeric(2) NOT NULL,
    ptid numeric(10) NOT NULL,
    ptnum char(20) NOT NULL,
    PRIMARY KEY (hospnum, ptid)
);

CREATE TABLE tbl_ptinf (
    hospnum numeric(2) NOT NULL,
    ptid numeric(10) NOT NULL,
    kananame varchar(100),
    name varchar(100),
    sex char(1),
    birthday char(8),
    PRIMARY KEY (hospnum, ptid)
);

CREATE TABLE tbl_syunou_main (
    hospnum numeric(2) NOT NULL,
    ptid numeric(10) NOT NULL,
    nyugaikbn char(1) NOT NULL,
    denpnum numeric(7) NOT NULL,
    skystymd char(8),
    skyedymd char(8),
    sryka char(2),
    denpjtikbn char(1),
    createkbn char(1),
    hkntekmoney numeric(10),
    skymoney numeric(10),
    PRIMARY KEY (hospnum, ptid, nyugaikbn, denpnum)
);

CREATE TABLE tbl_syumei (
    hospnum numeric(2) NOT NULL,
    ptid numeric(10) NOT NULL,
    nyugaikbn char(1) NOT NULL,
    denpnum numeric(7) NOT NULL,
    nyuhen_kbn char(1),
    joutaikbn char(1),
    nyuhen_ymd char(8),
    nyukin_hoho char(2),
    nyuhen_money numeric(10)
);
