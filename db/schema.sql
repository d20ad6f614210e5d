create table gltran (brancode int, vochdate date, vochtype varchar(10), vochno varchar(20), dramount numeric(18,2), cramount numeric(18,2), iscancel int);
create table gltranlink (brancode int, vochdate date, vochtype varchar(10), vochno varchar(20), dramount numeric(18,2), cramount numeric(18,2), iscancel int);
