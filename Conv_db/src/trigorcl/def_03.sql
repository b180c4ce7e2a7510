create or replace trigger ti_def_attribute after insert on def_attribute
declare
    v_rows number;
begin
    select count(*) into v_rows from def_attribute;
    if v_rows > 1 then
        raise_application_error(-20001, 'def_attribute holds one row');
    end if;
end;
