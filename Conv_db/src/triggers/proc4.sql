if exists (select * from sysobjects where name = 'proc4' and type = 'P')
    drop procedure proc4
go
create procedure proc4 as
    select version from sysinfo
go
