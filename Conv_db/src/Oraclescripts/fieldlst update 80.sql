/* 2013 (8.0) fieldlst update: every column shows under its own name until it is given an alias */
update fieldlst set column_alias = column_name where column_alias is null
