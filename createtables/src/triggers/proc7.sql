if exists (select * from sysobjects where name = 'proc7' and type = 'P')
    drop procedure proc7
go
create procedure proc7 as
    select version from sysinfo
go
