if exists (select * from sysobjects where name = 'proc25' and type = 'P')
    drop procedure proc25
go
create procedure proc25 as
    select version from sysinfo
go
