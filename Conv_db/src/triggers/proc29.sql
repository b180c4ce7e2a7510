if exists (select * from sysobjects where name = 'proc29' and type = 'P')
    drop procedure proc29
go
create procedure proc29 as
    select version from sysinfo
go
