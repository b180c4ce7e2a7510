if exists (select * from sysobjects where name = 'ti_def_plannedgifts' and type = 'TR')
    drop trigger ti_def_plannedgifts
go
create trigger ti_def_plannedgifts on def_plannedgifts for insert as
if (select count(*) from def_plannedgifts) > 1
begin
    raiserror('def_plannedgifts holds one row', 16, 1)
    rollback transaction
end
go
