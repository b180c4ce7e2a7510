create or replace trigger ti_def_rating after insert on def_rating
declare
    v_rows number;
begin
    select count(*) into v_rows from def_rating;
    if v_rows > 1 then
        raise_application_error(-20001, 'def_rating holds one row');
    end if;
end;
