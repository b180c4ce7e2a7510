if exists (select * from sysobjects where name = 'proc2' and type = 'P')
    drop procedure proc2
go
create procedure proc2 as
    select version from sysinfo
go
