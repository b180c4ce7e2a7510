if exists (select * from sysobjects where name = 'ti_def_dues' and type = 'TR')
    drop trigger ti_def_dues
go
create trigger ti_def_dues on def_dues for insert as
if (select count(*) from def_dues) > 1
begin
    raiserror('def_dues holds one row', 16, 1)
    rollback transaction
end
go
