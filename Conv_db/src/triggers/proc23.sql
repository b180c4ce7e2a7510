if exists (select * from sysobjects where name = 'proc23' and type = 'P')
    drop procedure proc23
go
create procedure proc23 as
    select version from sysinfo
go
