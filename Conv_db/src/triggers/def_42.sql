if exists (select * from sysobjects where name = 'ti_def_proposal' and type = 'TR')
    drop trigger ti_def_proposal
go
create trigger ti_def_proposal on def_proposal for insert as
if (select count(*) from def_proposal) > 1
begin
    raiserror('def_proposal holds one row', 16, 1)
    rollback transaction
end
go
