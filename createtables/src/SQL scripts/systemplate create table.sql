if not exists (select * from sysobjects where name = 'systemplate' and type = 'U')
create table systemplate(
syskey      numeric(13,0) identity(5001,1) not null,
sysworld   char(30)      null,
sysuser    varchar(30)   null,
sysdefault char(1)       null,
sysdispnm  varchar(30)   null,
systable   char(4)       null,
sysmode    varchar(30)   null,
systype    char(6)       null,
sysstring  varchar(4000) null
)
go
