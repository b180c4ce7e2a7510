create or replace trigger ti_def_proposal after insert on def_proposal
declare
    v_rows number;
begin
    select count(*) into v_rows from def_proposal;
    if v_rows > 1 then
        raise_application_error(-20001, 'def_proposal holds one row');
    end if;
end;
