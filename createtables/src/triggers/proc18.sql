if exists (select * from sysobjects where name = 'proc18' and type = 'P')
    drop procedure proc18
go
create procedure proc18 as
    select version from sysinfo
go
