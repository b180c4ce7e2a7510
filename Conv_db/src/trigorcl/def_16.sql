create or replace trigger ti_def_plannedgifts after insert on def_plannedgifts
declare
    v_rows number;
begin
    select count(*) into v_rows from def_plannedgifts;
    if v_rows > 1 then
        raise_application_error(-20001, 'def_plannedgifts holds one row');
    end if;
end;
