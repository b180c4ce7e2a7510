if exists (select * from sysobjects where name = 'proc26' and type = 'P')
    drop procedure proc26
go
create procedure proc26 as
    select version from sysinfo
go
