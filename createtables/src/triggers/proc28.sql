if exists (select * from sysobjects where name = 'proc28' and type = 'P')
    drop procedure proc28
go
create procedure proc28 as
    select version from sysinfo
go
