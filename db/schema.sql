-- Tables that the Item Price Structure screen reads, with the columns its SQL names.
-- The year tables carry the session's year tag (sYearTag); these are for the year 2026.
create table adbranches (
    brancode integer primary key,
    brandesc varchar(60),
    brancurrency varchar(10)
);
create table icitembrands (
    brandcode varchar(20) primary key,
    branddesc varchar(60)
);
create table icitems (
    itemcode varchar(20) primary key,
    itemdesc varchar(100),
    pkngunit varchar(20),
    brandcode varchar(20),
    iscancel integer
);
create table icitemrate (
    itemcode varchar(20),
    brancode integer,
    prprice numeric(14,2),
    whprice numeric(14,2),
    primary key (itemcode, brancode)
);
create table icitems2026 (
    itemcode varchar(20) primary key,
    itemdesc varchar(100),
    pkngunit varchar(20),
    brandcode varchar(20)
);
create table ictran2026 (
    itemcode varchar(20),
    brancode integer,
    qty numeric(14,3),
    drcrsign integer,
    costamnt numeric(14,2),
    stcktran integer,
    iscancel integer
);
