if exists (select * from sysobjects where name = 'proc24' and type = 'P')
    drop procedure proc24
go
create procedure proc24 as
    select version from sysinfo
go
