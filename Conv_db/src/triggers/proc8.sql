if exists (select * from sysobjects where name = 'proc8' and type = 'P')
    drop procedure proc8
go
create procedure proc8 as
    select version from sysinfo
go
