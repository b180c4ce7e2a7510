if exists (select * from sysobjects where name = 'proc12' and type = 'P')
    drop procedure proc12
go
create procedure proc12 as
    select version from sysinfo
go
