create or replace package pkg_dels as
    deleting boolean := false;
end pkg_dels;
/
