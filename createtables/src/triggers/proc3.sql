if exists (select * from sysobjects where name = 'proc3' and type = 'P')
    drop procedure proc3
go
create procedure proc3 as
    select version from sysinfo
go
