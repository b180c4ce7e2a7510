create or replace trigger ti_def_dues after insert on def_dues
declare
    v_rows number;
begin
    select count(*) into v_rows from def_dues;
    if v_rows > 1 then
        raise_application_error(-20001, 'def_dues holds one row');
    end if;
end;
