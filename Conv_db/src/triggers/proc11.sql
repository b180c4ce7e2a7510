if exists (select * from sysobjects where name = 'proc11' and type = 'P')
    drop procedure proc11
go
create procedure proc11 as
    select version from sysinfo
go
