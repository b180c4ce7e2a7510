if exists (select * from sysobjects where name = 'ti_def_school' and type = 'TR')
    drop trigger ti_def_school
go
create trigger ti_def_school on def_school for insert as
if (select count(*) from def_school) > 1
begin
    raiserror('def_school holds one row', 16, 1)
    rollback transaction
end
go
