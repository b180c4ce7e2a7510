create or replace trigger ti_def_school after insert on def_school
declare
    v_rows number;
begin
    select count(*) into v_rows from def_school;
    if v_rows > 1 then
        raise_application_error(-20001, 'def_school holds one row');
    end if;
end;
