if exists (select * from sysobjects where name = 'proc13' and type = 'P')
    drop procedure proc13
go
create procedure proc13 as
    select version from sysinfo
go
