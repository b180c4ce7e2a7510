if exists (select * from sysobjects where name = 'proc21' and type = 'P')
    drop procedure proc21
go
create procedure proc21 as
    select version from sysinfo
go
