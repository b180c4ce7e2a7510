create or replace package pkg_holder as
    holdkey number := 0;
end pkg_holder;
/
