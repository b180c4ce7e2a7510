if exists (select * from sysobjects where name = 'proc14' and type = 'P')
    drop procedure proc14
go
create procedure proc14 as
    select version from sysinfo
go
