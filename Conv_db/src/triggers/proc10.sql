if exists (select * from sysobjects where name = 'proc10' and type = 'P')
    drop procedure proc10
go
create procedure proc10 as
    select version from sysinfo
go
