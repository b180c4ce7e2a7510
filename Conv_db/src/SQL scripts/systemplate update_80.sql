update systemplate set sysdefault = 'N' where sysdefault is null
go
