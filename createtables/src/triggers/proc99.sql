if exists (select * from sysobjects where name = 'proc99' and type = 'P')
    drop procedure proc99
go
create procedure proc99 as
    select version from sysinfo
go
