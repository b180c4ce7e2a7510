if exists (select * from sysobjects where name = 'proc19' and type = 'P')
    drop procedure proc19
go
create procedure proc19 as
    select version from sysinfo
go
