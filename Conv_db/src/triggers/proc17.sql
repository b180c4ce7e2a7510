if exists (select * from sysobjects where name = 'proc17' and type = 'P')
    drop procedure proc17
go
create procedure proc17 as
    select version from sysinfo
go
