if exists (select * from sysobjects where name = 'proc15' and type = 'P')
    drop procedure proc15
go
create procedure proc15 as
    select version from sysinfo
go
