-- Stand-in starting database (a "7.9" database in its plainest form) for the database server the
-- programs were written against, which cannot be had here: only the objects that conv2013's
-- version gate and first steps read. Loaded by start-db.sh into database "mill" as login sa.

create table sysinfo (
	sps_url varchar(255),
	version varchar(10),
	display_type char(1),
	report_path varchar(255)
);
insert into sysinfo (sps_url, version, display_type, report_path) values ('', '7.9', 'S', '\\IISPath\Formats\Bio');

create table userlist (
	user_name varchar(30) primary key,
	user_security varchar(30),
	"user_id#" varchar(10),
	user_defdisplay varchar(255),
	user_qvgrp varchar(30),
	user_sql_group varchar(30),
	user_qlikview char(1)
);
insert into userlist (user_name, user_security, "user_id#") values ('mill', 'YYYYYYYYYY', 'group');
insert into userlist (user_name, user_security, "user_id#", user_sql_group) values ('sa', 'YYYYYYYYYY', 'user', 'mill');

create table fieldlst (
	table_name varchar(30),
	column_name varchar(30),
	column_alias varchar(30),
	datatype varchar(30),
	prec integer,
	scale integer,
	length integer,
	nullable smallint,
	identcol smallint,
	reference varchar(30),
	displaytype varchar(10),
	colid integer,
	syscolind char(1)
);
insert into fieldlst (table_name, column_name, column_alias, datatype, length, nullable, identcol, colid, syscolind)
	values ('structure_node', 'table_code', 'table_code', 'varchar', 10, 0, 0, 1, 'Y'),
	       ('structure_node', 'table_val', 'table_val', 'varchar', 60, 1, 0, 2, 'Y');

create table viewlist (
	vlist_code varchar(6),
	vlist_tnum varchar(6),
	vlist_name varchar(60)
);

create table userview (
	user_name varchar(30),
	uviews4 varchar(500),
	uvinsert varchar(500)
);
insert into userview (user_name, uviews4, uvinsert)
	values ('sa', 'cor000rel000gif000' || repeat('(none)', 12), repeat('(none)', 50));

create table report_groups (
	table_code varchar(10),
	table_val varchar(60)
);
insert into report_groups (table_code, table_val) values ('pda', 'PDA Reports');

create table structure_node (
	table_code varchar(10),
	table_val varchar(60)
);

create table corebio (
	id_number integer primary key,
	corealtid varchar(20),
	corealtid2 varchar(20),
	corealtid5 varchar(20)
);
create index corebio09 on corebio (corealtid);
create index corebio22 on corebio (corealtid2);
create index corebio25 on corebio (corealtid5);

create table relation (
	relkey integer primary key,
	id_number integer,
	relid integer
);

create table jobs (
	jobkey integer primary key,
	id_number integer
);

create table gifts (
	giftkey integer primary key,
	id_number integer,
	gifttype char(1),
	giftcrdkey integer,
	giftjntkey integer,
	giftallkey integer,
	giftalloc numeric(14, 2),
	giftamtplg numeric(14, 2),
	giftorigpl numeric(14, 2)
);

create table dues (
	dueskey integer primary key,
	id_number integer,
	duestype char(1),
	duescrdkey integer,
	duesjntkey integer,
	duesallkey integer,
	duesalloc numeric(14, 2),
	duesamtplg numeric(14, 2),
	duesorigpl numeric(14, 2)
);

grant select, insert, update, delete on all tables in schema public to mill, millennium_admin;

-- The one Oracle dictionary view the version gate reads (checkforcolumn on the Oracle choice),
-- in Oracle's upper-case names; every other Oracle-only statement is left to fail and be reported.
create view all_col_comments as
	select upper(table_schema::text) as owner, upper(table_name::text) as table_name,
		upper(column_name::text) as column_name, null::text as comments
	from information_schema.columns;
grant select on all_col_comments to public;
