' Builds and runs the CREATE TABLE statement for one reporting export table, chosen by a numeric
' file code. export_tables_create first passes the caller's table name to droptables, then picks a
' fixed column layout with Select Case and assembles it into the shared cmd variable one fragment
' at a time. Each layout ends with ')' followed by the shared str_tablespreports text, and some
' column types come from the shared str_varchar and str_numeric variables. The finished text goes
' to the database through ODBC32.SQLExecDirect on the shared handle ghstmt, and an error return is
' handed to DescribeError.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
''' <summary>
''' None of the variables this module reads or writes (cmd, str_varchar, str_numeric,
''' str_tablespreports, ghstmt, ghdbc) is declared here. They are shared state owned elsewhere, and
''' their values at call time decide both the SQL text that is produced and the statement handle it
''' runs on.
''' </summary>
Module Reporting
	''' <summary>
	''' The work is done as a side effect, a table creation. filenum picks the layout and also fixes
	''' the table name written into the SQL, so 105 always creates BIOGRAPHIC. tablename is used
	''' only as the first argument to droptables and never appears in the CREATE text, so changing
	''' tablename alone does not change which table is created.
	''' </summary>
	Function export_tables_create(ByRef tablename As String, ByRef filenum As Short) As Short
		
		' This call runs before cmd is built, so whatever droptables does with tablename and the
		' "Y" argument happens before any CREATE is attempted. Moving it after the execute step
		' would send the CREATE first. It is called for every filenum, including values that match
		' no Case below.
		Call droptables(tablename, "Y")
		
		' Select Case on a Short matches each Case by exact equality, so the order of the branches
		' (121 first, then 103 to 116) has no effect. The handled codes are 103 to 114, 116 and
		' 121; 115 and 117 to 120 are not among them. There is no Case Else: for any other
		' filenum, cmd is not reassigned and keeps the text it held before this call, and that
		' text is what the execute step below sends.
		Select Case filenum
			
			' Code 121 builds FAVORITES, which differs from the other layouts. Its identifier
			' column is nameid rather than id_number, it has no total columns and no
			' column_decrypt, and nameid, coreconst and namekey are NOT NULL, so an insert must
			' supply all three. Its fragments have no space after each comma, which SQL still
			' accepts as a separator.
			Case 121
				
                ' Every branch opens with plain assignment rather than &, which discards whatever
                ' statement cmd held from an earlier call; only the second and later fragments
                ' append with &. Changing this first line to & would glue the new CREATE onto the
                ' previous text.
                cmd = "create table FAVORITES ("
                cmd = cmd & "nameid       char(10) NOT NULL,"
                cmd = cmd & "nameformn    " & str_varchar & "(110) NULL,"
                cmd = cmd & "namesmashd   char(30) NULL,"
                cmd = cmd & "namedflag    char(1) NULL,"
                ' str_numeric supplies the type name, and the (13, 0) precision and scale that
                ' follow it give a whole number of up to 13 digits with none after the decimal
                ' point. The largest storable value is 9,999,999,999,999.
                cmd = cmd & "akey         " & str_numeric & "(13, 0) NULL,"
                cmd = cmd & "coreconst    char(6) NOT NULL,"
                cmd = cmd & "coreprefyr   char(4) NULL,"
                ' This is the last column of the list, so its fragment carries no trailing comma;
                ' the closing parenthesis is added on the next line. Adding a column after namekey
                ' means adding a comma to this fragment, otherwise the two definitions run
                ' together and the CREATE is rejected as a syntax error.
                cmd = cmd & "namekey      " & str_numeric & "(13, 0) NOT NULL"
				cmd = cmd & ")"
				' str_tablespreports is appended after the closing parenthesis in every branch, so
				' whatever it holds becomes text that follows the column list. It is joined
				' directly to ')', with no space added here, so any separating space has to be
				' part of the variable's own text.
				cmd = cmd & str_tablespreports

			' Code 103 builds GENERIC. It holds an id, a two-character keyfileno, a timekey and
			' fifteen NOT NULL totals, followed by name, sort and address columns. Unlike the BIO*
			' layouts and the later ones, every numeric and varchar type here comes from
			' str_numeric or str_varchar, so this table follows those shared settings throughout.
			Case 103
				
                cmd = "create table GENERIC ("
                cmd = cmd & "id_number  char (10) NULL ,"
                ' char(2) is fixed width, so a one-character value such as '7' is stored padded to
                ' two characters. NOT NULL means every row needs a keyfileno even though id_number
                ' above may be null.
                cmd = cmd & "keyfileno  char (2) NOT NULL ,"
                cmd = cmd & "timekey    " & str_numeric & "(13,0) NULL ,"
                ' (19,2) allows 19 digits, 2 of them after the decimal point, so values reach
                ' 99,999,999,999,999,999.99 with 17 digits before the point. A value with a third
                ' decimal, such as 10.005, cannot be held exactly. All fifteen totals are NOT
                ' NULL, so a row must give each of them a value even when only a few are in use.
                cmd = cmd & "total1     " & str_numeric & "(19,2) NOT NULL ,"
                cmd = cmd & "total2     " & str_numeric & "(19,2) NOT NULL ,"
                cmd = cmd & "total3     " & str_numeric & "(19,2) NOT NULL ,"
                cmd = cmd & "total4     " & str_numeric & "(19,2) NOT NULL ,"
                cmd = cmd & "total5     " & str_numeric & "(19,2) NOT NULL ,"
                cmd = cmd & "total6     " & str_numeric & "(19,2) NOT NULL ,"
                cmd = cmd & "total7     " & str_numeric & "(19,2) NOT NULL ,"
                cmd = cmd & "total8     " & str_numeric & "(19,2) NOT NULL ,"
                cmd = cmd & "total9     " & str_numeric & "(19,2) NOT NULL ,"
                cmd = cmd & "total10    " & str_numeric & "(19,2) NOT NULL ,"
                cmd = cmd & "total11    " & str_numeric & "(19,2) NOT NULL ,"
                cmd = cmd & "total12    " & str_numeric & "(19,2) NOT NULL ,"
                cmd = cmd & "total13    " & str_numeric & "(19,2) NOT NULL ,"
                cmd = cmd & "total14    " & str_numeric & "(19,2) NOT NULL ,"
                cmd = cmd & "total15    " & str_numeric & "(19,2) NOT NULL ,"
                ' grouptag and combine are one-character NOT NULL columns here. In COMPARISON,
                ' DAILY and FINANCIAL the columns with the same names are nullable, so code that
                ' fills several of these tables cannot assume one rule for all of them.
                cmd = cmd & "grouptag   " & str_varchar & "(1)    NOT NULL ,"
                ' spouse_id has the same char(10) width as id_number, so an id copied from one
                ' column to the other keeps its full length.
                cmd = cmd & "spouse_id  char(10) NULL,"
                cmd = cmd & "combine    " & str_varchar & "(1)    NOT NULL ,"
                cmd = cmd & "name       " & str_varchar & "(60)   NULL ,"
                cmd = cmd & "sortname   " & str_varchar & "(30)   NULL ,"
                cmd = cmd & "salutation " & str_varchar & "(60)   NULL ,"
                cmd = cmd & "addrkey    " & str_numeric & "(13,0) NULL,"
                ' column_decrypt closes this layout and, in the same final position, most of the
                ' layouts below; FAVORITES, GENERIC_EVENT and GENERIC_ECOMM are the only layouts
                ' built here without it. Because it is the last column, its fragment has no comma.
                cmd = cmd & "column_decrypt " & str_varchar & "(20)   NULL "
				cmd = cmd & ")"
				cmd = cmd & str_tablespreports

			' Code 104 builds GENERIC_EVENT, the shortest layout: five columns, with no totals and
			' no address key. Its column order differs from GENERIC, with timekey before
			' keyfileno, so an insert into it that relies on column position rather than column
			' names must follow this order.
			Case 104
				
                cmd = "create table GENERIC_EVENT ("
                cmd = cmd & "id_number  char (10) NULL ,"
                cmd = cmd & "timekey    " & str_numeric & "(13,0)  NULL ,"
                cmd = cmd & "keyfileno  char (2)               NOT NULL ,"
                cmd = cmd & "grouptag   " & str_varchar & "(1) NOT NULL ,"
                ' name is 110 wide here, as is FAVORITES.nameformn, against 60 in GENERIC and the
                ' BIO* tables. A name too long for the 60-wide columns can still fit in this
                ' table.
                cmd = cmd & "name       " & str_varchar & "(110)   NULL"
				cmd = cmd & ")"
				cmd = cmd & str_tablespreports

			' Code 116 builds GENERIC_ECOMM. Its first 25 columns, from id_number through addrkey,
			' repeat GENERIC column for column. Only the tail differs: two char columns take the
			' place of column_decrypt. A change to the shared part of GENERIC has to be copied
			' here to keep the two tables alike.
			Case 116
				
                cmd = "create table GENERIC_ECOMM ("
                cmd = cmd & "id_number  char (10) NULL ,"
                cmd = cmd & "keyfileno  char (2) NOT NULL ,"
                cmd = cmd & "timekey    " & str_numeric & "(13,0) NULL ,"
                cmd = cmd & "total1     " & str_numeric & "(19,2) NOT NULL ,"
                cmd = cmd & "total2     " & str_numeric & "(19,2) NOT NULL ,"
                cmd = cmd & "total3     " & str_numeric & "(19,2) NOT NULL ,"
                cmd = cmd & "total4     " & str_numeric & "(19,2) NOT NULL ,"
                cmd = cmd & "total5     " & str_numeric & "(19,2) NOT NULL ,"
                cmd = cmd & "total6     " & str_numeric & "(19,2) NOT NULL ,"
                cmd = cmd & "total7     " & str_numeric & "(19,2) NOT NULL ,"
                cmd = cmd & "total8     " & str_numeric & "(19,2) NOT NULL ,"
                cmd = cmd & "total9     " & str_numeric & "(19,2) NOT NULL ,"
                cmd = cmd & "total10    " & str_numeric & "(19,2) NOT NULL ,"
                cmd = cmd & "total11    " & str_numeric & "(19,2) NOT NULL ,"
                cmd = cmd & "total12    " & str_numeric & "(19,2) NOT NULL ,"
                cmd = cmd & "total13    " & str_numeric & "(19,2) NOT NULL ,"
                cmd = cmd & "total14    " & str_numeric & "(19,2) NOT NULL ,"
                cmd = cmd & "total15    " & str_numeric & "(19,2) NOT NULL ,"
                cmd = cmd & "grouptag   " & str_varchar & "(1)    NOT NULL ,"
                cmd = cmd & "spouse_id  char(10) NULL,"
                cmd = cmd & "combine    " & str_varchar & "(1)    NOT NULL ,"
                cmd = cmd & "name       " & str_varchar & "(60)   NULL ,"
                cmd = cmd & "sortname   " & str_varchar & "(30)   NULL ,"
                cmd = cmd & "salutation " & str_varchar & "(60)   NULL ,"
                cmd = cmd & "addrkey    " & str_numeric & "(13,0) NULL,"
                ' core1passw and corepwdec are fixed-width char columns written literally, not
                ' built from str_varchar, so their type does not follow that setting. corepwdec is
                ' the last column and carries no trailing comma.
                cmd = cmd & "core1passw char(1)                   NULL,"
                cmd = cmd & "corepwdec  char(30)                  NULL"
				cmd = cmd & ")"
				cmd = cmd & str_tablespreports

			' Code 105 builds BIOGRAPHIC. From here to the end of the Select, column types are
			' written literally (varchar, numeric, money, datetime) instead of coming from
			' str_varchar and str_numeric; only column_decrypt still uses str_varchar. Those
			' literal type names must therefore be valid on whatever database the statement runs
			' against, independent of the shared type settings.
			Case 105
				
                cmd = "create table BIOGRAPHIC ("
                cmd = cmd & "id_number  char (10) NULL ,"
                cmd = cmd & "name varchar (60) NULL ,"
                cmd = cmd & "sortname varchar (30) NULL ,"
                cmd = cmd & "keyfilenumber char (2) NOT NULL ,"
                ' keyfiletime and addrkey are bare numeric with no precision, so their precision
                ' and scale are whatever the database uses as its default for numeric. BIOJOBS and
                ' BIORELATIONS spell out (13,0) for the same columns instead.
                cmd = cmd & "keyfiletime numeric NULL ,"
                cmd = cmd & "addrkey numeric NULL ,"
                ' BIOGRAPHIC carries ten money totals, against fifteen in GENERIC and five each in
                ' BIOJOBS, BIORELATIONS and BIOSPOUSE. All of them are NOT NULL, so a row must
                ' supply each one.
                cmd = cmd & "total1 money NOT NULL ,"
                cmd = cmd & "total2 money NOT NULL ,"
                cmd = cmd & "total3 money NOT NULL ,"
                cmd = cmd & "total4 money NOT NULL ,"
                cmd = cmd & "total5 money NOT NULL ,"
                cmd = cmd & "total6 money NOT NULL ,"
                cmd = cmd & "total7 money NOT NULL ,"
                cmd = cmd & "total8 money NOT NULL ,"
                cmd = cmd & "total9 money NOT NULL ,"
                cmd = cmd & "total10 money NOT NULL ,"
                cmd = cmd & "coreprefyear varchar (4) NULL ,"
                cmd = cmd & "coreconstituenttype_code char (6) NOT NULL ,"
                cmd = cmd & "coresex varchar (1) NULL ,"
                cmd = cmd & "coreconstituenttype_value varchar (65) NULL ,"
                ' The seladdress* columns form one block, and address1* and address2* below form
                ' two numbered blocks. The numbered blocks add phone and fax columns and their own
                ' key. All three blocks use the same widths: 40 per line, 30 for city, 15 for
                ' zipcode, 6 per code and 65 per _value. A value that fits one block therefore
                ' fits the matching column of the others.
                cmd = cmd & "seladdressline1 varchar (40) NULL ,"
                cmd = cmd & "seladdressline2 varchar (40) NULL ,"
                cmd = cmd & "seladdressline3 varchar (40) NULL ,"
                cmd = cmd & "seladdresscity varchar (30) NULL ,"
                cmd = cmd & "seladdressplace_code varchar (6) NULL ,"
                cmd = cmd & "seladdresscountry_code varchar (6) NULL ,"
                cmd = cmd & "seladdresszipcode varchar (15) NULL ,"
                cmd = cmd & "seladdresslocator_code varchar (6) NULL ,"
                cmd = cmd & "seladdresstype_code varchar (6) NULL ,"
                cmd = cmd & "seladdressmailcode1_flag varchar (1) NULL ,"
                cmd = cmd & "seladdresscarrierroute varchar (6) NULL ,"
                cmd = cmd & "seladdresslinkjob_key numeric NULL ,"
                cmd = cmd & "seljobsconame varchar (55) NULL ,"
                cmd = cmd & "seljobstitle varchar (50) NULL ,"
                cmd = cmd & "seljobsstatus_code varchar (6) NULL ,"
                cmd = cmd & "seljobsmatchco_flag varchar (1) NULL ,"
                cmd = cmd & "seladdressplace_value varchar (65) NULL ,"
                cmd = cmd & "seladdresscountry_value varchar (65) NULL ,"
                cmd = cmd & "seladdresslocator_value varchar (65) NULL ,"
                cmd = cmd & "seladdresstype_value varchar (65) NULL ,"
                cmd = cmd & "address1_key numeric NULL ,"
                cmd = cmd & "address1line1 varchar (40) NULL ,"
                cmd = cmd & "address1line2 varchar (40) NULL ,"
                cmd = cmd & "address1line3 varchar (40) NULL ,"
                cmd = cmd & "address1city varchar (30) NULL ,"
                cmd = cmd & "address1place_code varchar (6) NULL ,"
                cmd = cmd & "address1country_code varchar (6) NULL ,"
                cmd = cmd & "address1zipcode varchar (15) NULL ,"
                cmd = cmd & "address1locator_code varchar (6) NULL ,"
                cmd = cmd & "address1type_code varchar (6) NULL ,"
                cmd = cmd & "address1mailcode1_flag varchar (1) NULL ,"
                cmd = cmd & "address1phonenumber varchar (30) NULL ,"
                cmd = cmd & "address1faxphonenumber varchar (30) NULL ,"
                cmd = cmd & "address1linkjob_key numeric NULL ,"
                cmd = cmd & "address1place_value varchar (65) NULL ,"
                cmd = cmd & "address1country_value varchar (65) NULL ,"
                cmd = cmd & "jobs1coname varchar (55) NULL ,"
                cmd = cmd & "jobs1title varchar (50) NULL ,"
                cmd = cmd & "jobs1status_code varchar (6) NULL ,"
                cmd = cmd & "jobs1matchco_flag varchar (1) NULL ,"
                cmd = cmd & "address2_key numeric NULL ,"
                cmd = cmd & "address2line1 varchar (40) NULL ,"
                cmd = cmd & "address2line2 varchar (40) NULL ,"
                cmd = cmd & "address2line3 varchar (40) NULL ,"
                cmd = cmd & "address2city varchar (30) NULL ,"
                cmd = cmd & "address2place_code varchar (6) NULL ,"
                cmd = cmd & "address2country_code varchar (6) NULL ,"
                cmd = cmd & "address2zipcode varchar (15) NULL ,"
                cmd = cmd & "address2locator_code varchar (6) NULL ,"
                cmd = cmd & "address2type_code varchar (6) NULL ,"
                cmd = cmd & "address2mailcode1_flag varchar (1) NULL ,"
                cmd = cmd & "address2phonenumber varchar (30) NULL ,"
                cmd = cmd & "address2faxphonenumber varchar (30) NULL ,"
                cmd = cmd & "address2linkjob_key numeric NULL ,"
                cmd = cmd & "address2place_value varchar (65) NULL ,"
                cmd = cmd & "address2country_value varchar (65) NULL ,"
                cmd = cmd & "jobs2coname varchar (55) NULL ,"
                cmd = cmd & "jobs2title varchar (50) NULL ,"
                cmd = cmd & "jobs2status_code varchar (6) NULL ,"
                ' This fragment ends with a comma because column_decrypt follows it. If
                ' column_decrypt were removed, this comma would have to go too, or ')' would
                ' follow a comma and the CREATE would be rejected.
                cmd = cmd & "jobs2matchco_flag varchar (1) NULL,"
                cmd = cmd & "column_decrypt " & str_varchar & "(20)   NULL "
				cmd = cmd & ")"
				cmd = cmd & str_tablespreports

			' Code 106 builds BIOJOBS. It shares the id, name, key and total columns with
			' BIOGRAPHIC but keeps only five totals and gives every key column an explicit (13,0).
			' It also adds foreign_flag columns to the address blocks and puts a jobs* block
			' between the selected address and address1.
			Case 106
				
                cmd = "create table BIOJOBS ("
                cmd = cmd & "id_number  char (10) NULL ,"
                cmd = cmd & "name varchar (60) NULL ,"
                cmd = cmd & "sortname varchar (30) NULL ,"
                cmd = cmd & "keyfilenumber char (2) NOT NULL ,"
                cmd = cmd & "keyfiletime numeric (13,0) NULL ,"
                cmd = cmd & "addrkey numeric (13,0) NULL ,"
                cmd = cmd & "total1 money NOT NULL ,"
                cmd = cmd & "total2 money NOT NULL ,"
                cmd = cmd & "total3 money NOT NULL ,"
                cmd = cmd & "total4 money NOT NULL ,"
                cmd = cmd & "total5 money NOT NULL ,"
                cmd = cmd & "coreprefyear varchar (4) NULL ,"
                cmd = cmd & "coreconstituenttype_code char (6) NOT NULL ,"
                cmd = cmd & "coresex varchar (1) NULL ,"
                cmd = cmd & "coreconstituenttype_value varchar (65) NULL ,"
                cmd = cmd & "seladdressline1 varchar (40) NULL ,"
                cmd = cmd & "seladdressline2 varchar (40) NULL ,"
                cmd = cmd & "seladdressline3 varchar (40) NULL ,"
                cmd = cmd & "seladdresscity varchar (30) NULL ,"
                cmd = cmd & "seladdressplace_code varchar (6) NULL ,"
                cmd = cmd & "seladdresscountry_code varchar (6) NULL ,"
                cmd = cmd & "seladdresszipcode varchar (15) NULL ,"
                cmd = cmd & "seladdresslocator_code varchar (6) NULL ,"
                cmd = cmd & "seladdresstype_code varchar (6) NULL ,"
                cmd = cmd & "seladdressforeign_flag varchar (1) NULL ,"
                cmd = cmd & "seladdressmailcode1_flag varchar (1) NULL ,"
                cmd = cmd & "seladdresscarrierroute varchar (6) NULL ,"
                cmd = cmd & "seladdresslinkjob_key numeric (13,0) NULL ,"
                cmd = cmd & "selbussjobsconame varchar (55) NULL ,"
                cmd = cmd & "selbussjobstitle varchar (50) NULL ,"
                cmd = cmd & "seladdressplace_value varchar (65) NULL ,"
                cmd = cmd & "seladdresscountry_value varchar (65) NULL ,"
                cmd = cmd & "seladdresslocator_value varchar (65) NULL ,"
                cmd = cmd & "seladdresstype_value varchar (65) NULL ,"
                cmd = cmd & "jobskey numeric (13,0) NULL ,"
                cmd = cmd & "jobsoccupation_code varchar (6) NULL ,"
                ' jobsstartdate and jobsstopdate are nullable datetime columns, so a row can leave
                ' either date empty with NULL.
                cmd = cmd & "jobsstartdate datetime NULL ,"
                cmd = cmd & "jobsstopdate datetime NULL ,"
                cmd = cmd & "jobscompanyid varchar (10) NULL ,"
                cmd = cmd & "jobscompanyname varchar (55) NULL ,"
                cmd = cmd & "jobstitle varchar (50) NULL ,"
                cmd = cmd & "jobsstatus_code varchar (6) NULL ,"
                cmd = cmd & "jobsmatchingcompany_flag varchar (1) NULL ,"
                cmd = cmd & "jobssalaryclass_code varchar (6) NULL ,"
                cmd = cmd & "jobssource_code varchar (6) NULL ,"
                ' companymatchingratio is stored as text of at most 3 characters, not as a number.
                ' '100' fits, but a four-character text such as '1.50' does not, and any
                ' arithmetic on the column needs a conversion first.
                cmd = cmd & "companymatchingratio varchar (3) NULL ,"
                cmd = cmd & "jobsoccupation_value varchar (65) NULL ,"
                cmd = cmd & "jobsstatus_value varchar (65) NULL ,"
                ' Unlike address2 below, the address1 block in this layout has no faxphonenumber
                ' or linkjob_key column, so the two blocks are not column-for-column
                ' interchangeable here.
                cmd = cmd & "address1_key numeric (13,0) NULL ,"
                cmd = cmd & "address1line1 varchar (40) NULL ,"
                cmd = cmd & "address1line2 varchar (40) NULL ,"
                cmd = cmd & "address1line3 varchar (40) NULL ,"
                cmd = cmd & "address1city varchar (30) NULL ,"
                cmd = cmd & "address1place_code varchar (6) NULL ,"
                cmd = cmd & "address1country_code varchar (6) NULL ,"
                cmd = cmd & "address1zipcode varchar (15) NULL ,"
                cmd = cmd & "address1locator_code varchar (6) NULL ,"
                cmd = cmd & "address1type_code varchar (6) NULL ,"
                cmd = cmd & "address1foreign_flag varchar (1) NULL ,"
                cmd = cmd & "address1mailcode1_flag varchar (1) NULL ,"
                cmd = cmd & "address1phonenumber varchar (30) NULL ,"
                cmd = cmd & "address1place_value varchar (65) NULL ,"
                cmd = cmd & "address1country_value varchar (65) NULL ,"
                cmd = cmd & "address2_key numeric (13,0) NULL ,"
                cmd = cmd & "address2line1 varchar (40) NULL ,"
                cmd = cmd & "address2line2 varchar (40) NULL ,"
                cmd = cmd & "address2line3 varchar (40) NULL ,"
                cmd = cmd & "address2city varchar (30) NULL ,"
                cmd = cmd & "address2place_code varchar (6) NULL ,"
                cmd = cmd & "address2country_code varchar (6) NULL ,"
                cmd = cmd & "address2zipcode varchar (15) NULL ,"
                cmd = cmd & "address2locator_code varchar (6) NULL ,"
                cmd = cmd & "address2type_code varchar (6) NULL ,"
                cmd = cmd & "address2foreign_flag varchar (1) NULL ,"
                cmd = cmd & "address2mailcode1_flag varchar (1) NULL ,"
                cmd = cmd & "address2phonenumber varchar (30) NULL ,"
                cmd = cmd & "address2faxphonenumber varchar (30) NULL ,"
                cmd = cmd & "address2linkjob_key numeric (13,0) NULL ,"
                cmd = cmd & "address2place_value varchar (65) NULL ,"
                cmd = cmd & "address2country_value varchar (65) NULL,"
                cmd = cmd & "column_decrypt " & str_varchar & "(20)   NULL "
				cmd = cmd & ")"
				cmd = cmd & str_tablespreports
				
			' Code 107 builds BIORELATIONS. After the core columns it adds corealternateid and
			' coreparentprefyear, then a relation* block, two address blocks, a jobs2* block and a
			' spouse* block. It has no seladdress block, unlike BIOGRAPHIC and BIOJOBS.
			Case 107
				
                cmd = "create table BIORELATIONS ("
                cmd = cmd & "id_number  char (10) NULL ,"
                cmd = cmd & "name varchar (60) NULL ,"
                cmd = cmd & "sortname varchar (30) NULL ,"
                cmd = cmd & "keyfilenumber char (2) NOT NULL ,"
                cmd = cmd & "keyfiletime numeric (13,0) NULL ,"
                cmd = cmd & "addrkey numeric (13,0) NULL ,"
                cmd = cmd & "total1 money NOT NULL ,"
                cmd = cmd & "total2 money NOT NULL ,"
                cmd = cmd & "total3 money NOT NULL ,"
                cmd = cmd & "total4 money NOT NULL ,"
                cmd = cmd & "total5 money NOT NULL ,"
                cmd = cmd & "coreprefyear varchar (4) NULL ,"
                cmd = cmd & "coreconstituenttype_code char (6) NOT NULL ,"
                cmd = cmd & "coresex varchar (1) NULL ,"
                cmd = cmd & "corealternateid varchar (10) NULL ,"
                cmd = cmd & "coreparentprefyear varchar (4) NULL ,"
                cmd = cmd & "coreconstituenttype_value varchar (65) NULL ,"
                ' relation_key and relationrelated_key use numeric(13,0), like the other key
                ' columns in this table. relationrelated_id is varchar(10) while id_number is
                ' char(10), so a ten-character id fits both columns, but only id_number is padded
                ' to full width.
                cmd = cmd & "relation_key numeric (13,0) NULL ,"
                cmd = cmd & "relationrelated_id varchar (10) NULL ,"
                cmd = cmd & "relationrelated_key numeric (13,0) NULL ,"
                cmd = cmd & "relationisa_code varchar (6) NULL ,"
                cmd = cmd & "relationwhose_code varchar (6) NULL ,"
                cmd = cmd & "relationisagroup_code varchar (6) NULL ,"
                cmd = cmd & "relationchild_flag varchar (1) NULL ,"
                cmd = cmd & "relation_title varchar (30) NULL ,"
                cmd = cmd & "relation_last varchar (55) NULL ,"
                cmd = cmd & "relation_first varchar (30) NULL ,"
                cmd = cmd & "relation_middle varchar (30) NULL ,"
                cmd = cmd & "relation_suffix varchar (30) NULL ,"
                cmd = cmd & "relation_sortname varchar (30) NULL ,"
                cmd = cmd & "relationisa_value varchar (65) NULL ,"
                cmd = cmd & "relationwhose_value varchar (65) NULL ,"
                cmd = cmd & "relationisagroup_value varchar (65) NULL ,"
                cmd = cmd & "relationprefyear varchar (4) NULL ,"
                cmd = cmd & "relationsex varchar (1) NULL ,"
                cmd = cmd & "relationbirthdate datetime NULL ,"
                cmd = cmd & "address1_key numeric (13,0) NULL ,"
                cmd = cmd & "address1line1 varchar (40) NULL ,"
                cmd = cmd & "address1line2 varchar (40) NULL ,"
                cmd = cmd & "address1line3 varchar (40) NULL ,"
                cmd = cmd & "address1city varchar (30) NULL ,"
                cmd = cmd & "address1place_code varchar (6) NULL ,"
                cmd = cmd & "address1country_code varchar (6) NULL ,"
                cmd = cmd & "address1zipcode varchar (15) NULL ,"
                cmd = cmd & "address1locator_code varchar (6) NULL ,"
                cmd = cmd & "address1type_code varchar (6) NULL ,"
                cmd = cmd & "address1mailcode1_flag varchar (1) NULL ,"
                cmd = cmd & "address1phonenumber varchar (30) NULL ,"
                cmd = cmd & "address1faxphonenumber varchar (30) NULL ,"
                cmd = cmd & "address1country_value varchar (65) NULL ,"
                cmd = cmd & "address2_key numeric (13,0) NULL ,"
                cmd = cmd & "address2line1 varchar (40) NULL ,"
                cmd = cmd & "address2line2 varchar (40) NULL ,"
                cmd = cmd & "address2line3 varchar (40) NULL ,"
                cmd = cmd & "address2city varchar (30) NULL ,"
                cmd = cmd & "address2place_code varchar (6) NULL ,"
                cmd = cmd & "address2country_code varchar (6) NULL ,"
                cmd = cmd & "address2zipcode varchar (15) NULL ,"
                cmd = cmd & "address2locator_code varchar (6) NULL ,"
                cmd = cmd & "address2type_code varchar (6) NULL ,"
                cmd = cmd & "address2mailcode1_flag varchar (1) NULL ,"
                cmd = cmd & "address2phonenumber varchar (30) NULL ,"
                cmd = cmd & "address2faxphonenumber varchar (30) NULL ,"
                cmd = cmd & "address2linkjob_key numeric (13,0) NULL ,"
                cmd = cmd & "address2country_value varchar (65) NULL ,"
                cmd = cmd & "jobs2companyid varchar (10) NULL ,"
                cmd = cmd & "jobs2coname varchar (55) NULL ,"
                cmd = cmd & "jobs2title varchar (50) NULL ,"
                cmd = cmd & "jobs2status_code varchar (6) NULL ,"
                cmd = cmd & "jobs2matchco_flag varchar (1) NULL ,"
                cmd = cmd & "jobs2occupation_code varchar (6) NULL ,"
                cmd = cmd & "jobs2matchratio varchar (3) NULL ,"
                cmd = cmd & "jobs2occupation_value varchar (65) NULL ,"
                ' spouseid through spousematchratio form a block that closes the table before
                ' column_decrypt. spousematchratio, like companymatchingratio in BIOJOBS, is
                ' three-character text rather than a number.
                cmd = cmd & "spouseid varchar (10) NULL ,"
                cmd = cmd & "spousetitle varchar (30) NULL ,"
                cmd = cmd & "spousenamelast varchar (55) NULL ,"
                cmd = cmd & "spousenamefirst varchar (30) NULL ,"
                cmd = cmd & "spousenamemiddle varchar (30) NULL ,"
                cmd = cmd & "spousenamesuffix varchar (30) NULL ,"
                cmd = cmd & "spousejobscpnyid varchar (10) NULL ,"
                cmd = cmd & "spousejobsconame varchar (55) NULL ,"
                cmd = cmd & "spousejobstitle varchar (50) NULL ,"
                cmd = cmd & "spousejobsstatus_code varchar (6) NULL ,"
                cmd = cmd & "spousejobsmatch_flag varchar (1) NULL ,"
                cmd = cmd & "spousematchratio varchar (3) NULL,"
                cmd = cmd & "column_decrypt " & str_varchar & "(20)   NULL "
				cmd = cmd & ")"
				cmd = cmd & str_tablespreports

			' Code 108 builds BIOSPOUSE. It repeats the BIORELATIONS core columns and adds a
			' fuller spouse* block that also carries the spouse's prefyear, constituent type, sex
			' and alternate id. It has no relation* block, and its key columns go back to bare
			' numeric without a stated precision.
			Case 108
				
                cmd = "create table BIOSPOUSE ("
                cmd = cmd & "id_number  char (10) NULL ,"
                cmd = cmd & "name varchar (60) NULL ,"
                cmd = cmd & "sortname varchar (30) NULL ,"
                cmd = cmd & "keyfilenumber char (2) NOT NULL ,"
                cmd = cmd & "keyfiletime numeric NULL ,"
                cmd = cmd & "addrkey numeric NULL ,"
                cmd = cmd & "total1 money NOT NULL ,"
                cmd = cmd & "total2 money NOT NULL ,"
                cmd = cmd & "total3 money NOT NULL ,"
                cmd = cmd & "total4 money NOT NULL ,"
                cmd = cmd & "total5 money NOT NULL ,"
                cmd = cmd & "coreprefyear varchar (4) NULL ,"
                cmd = cmd & "coreconstituenttype_code char (6) NOT NULL ,"
                cmd = cmd & "coresex varchar (1) NULL ,"
                cmd = cmd & "corealternateid varchar (10) NULL ,"
                cmd = cmd & "coreparentprefyear varchar (4) NULL ,"
                cmd = cmd & "coreconstituenttype_value varchar (65) NULL ,"
                cmd = cmd & "address1_key numeric NULL ,"
                cmd = cmd & "address1line1 varchar (40) NULL ,"
                cmd = cmd & "address1line2 varchar (40) NULL ,"
                cmd = cmd & "address1line3 varchar (40) NULL ,"
                cmd = cmd & "address1city varchar (30) NULL ,"
                cmd = cmd & "address1place_code varchar (6) NULL ,"
                cmd = cmd & "address1country_code varchar (6) NULL ,"
                cmd = cmd & "address1zipcode varchar (15) NULL ,"
                cmd = cmd & "address1locator_code varchar (6) NULL ,"
                cmd = cmd & "address1type_code varchar (6) NULL ,"
                cmd = cmd & "address1mailcode1_flag varchar (1) NULL ,"
                cmd = cmd & "address1phonenumber varchar (30) NULL ,"
                cmd = cmd & "address1faxphonenumber varchar (30) NULL ,"
                cmd = cmd & "address1linkjob_key numeric NULL ,"
                cmd = cmd & "address1place_value varchar (65) NULL ,"
                cmd = cmd & "address1country_value varchar (65) NULL ,"
                cmd = cmd & "address2_key numeric NULL ,"
                cmd = cmd & "address2line1 varchar (40) NULL ,"
                cmd = cmd & "address2line2 varchar (40) NULL ,"
                cmd = cmd & "address2line3 varchar (40) NULL ,"
                cmd = cmd & "address2city varchar (30) NULL ,"
                cmd = cmd & "address2place_code varchar (6) NULL ,"
                cmd = cmd & "address2country_code varchar (6) NULL ,"
                cmd = cmd & "address2zipcode varchar (15) NULL ,"
                cmd = cmd & "address2locator_code varchar (6) NULL ,"
                cmd = cmd & "address2type_code varchar (6) NULL ,"
                cmd = cmd & "address2mailcode1_flag varchar (1) NULL ,"
                cmd = cmd & "address2phonenumber varchar (30) NULL ,"
                cmd = cmd & "address2faxphonenumber varchar (30) NULL ,"
                cmd = cmd & "address2linkjob_key numeric NULL ,"
                cmd = cmd & "address2place_value varchar (65) NULL ,"
                cmd = cmd & "address2country_value varchar (65) NULL ,"
                cmd = cmd & "jobs2companyid varchar (10) NULL ,"
                cmd = cmd & "jobs2coname varchar (55) NULL ,"
                cmd = cmd & "jobs2title varchar (50) NULL ,"
                cmd = cmd & "jobs2status_code varchar (6) NULL ,"
                cmd = cmd & "jobs2matchco_flag varchar (1) NULL ,"
                cmd = cmd & "jobs2occupation_code varchar (6) NULL ,"
                cmd = cmd & "jobs2matchratio varchar (3) NULL ,"
                cmd = cmd & "jobsstatus_value varchar (65) NULL ,"
                cmd = cmd & "jobs2occupation_value varchar (65) NULL ,"
                cmd = cmd & "spouseid varchar (10) NULL ,"
                cmd = cmd & "spousetitle varchar (30) NULL ,"
                cmd = cmd & "spousenamelast varchar (55) NULL ,"
                cmd = cmd & "spousenamefirst varchar (30) NULL ,"
                cmd = cmd & "spousenamemiddle varchar (30) NULL ,"
                cmd = cmd & "spousenamesuffix varchar (30) NULL ,"
                cmd = cmd & "spousecoreprefyear varchar (4) NULL ,"
                cmd = cmd & "spouseconstituenttype_code varchar (6) NULL ,"
                cmd = cmd & "spousesex varchar (1) NULL ,"
                cmd = cmd & "spousealternateid varchar (10) NULL ,"
                cmd = cmd & "spousecoreparentprefyear varchar (4) NULL ,"
                cmd = cmd & "spouseconstituenttype_value varchar (65) NULL ,"
                cmd = cmd & "spousejobscompanyid varchar (10) NULL ,"
                cmd = cmd & "spousejobscompanyname varchar (55) NULL ,"
                cmd = cmd & "spousejobstitle varchar (50) NULL ,"
                cmd = cmd & "spousejobsstatus_code varchar (6) NULL ,"
                cmd = cmd & "spousejobsmatch_flag varchar (1) NULL ,"
                cmd = cmd & "spousejobsoccupation varchar (6) NULL ,"
                cmd = cmd & "spousematchratio varchar (3) NULL,"
                cmd = cmd & "column_decrypt " & str_varchar & "(20)   NULL "
				cmd = cmd & ")"
				cmd = cmd & str_tablespreports

			' Code 109 builds COMPARISON. It combines gift* codes, amounts, dates and _value texts
			' with core codes, eight date columns in two groups, and a seladdress block of state,
			' region, district and zip columns. Several core code columns are char(6) NOT NULL, so
			' every row must supply them even though most other columns may be null.
			Case 109
				
                cmd = "create table COMPARISON ("
                cmd = cmd & "id_number  char (10) NULL ,"
                cmd = cmd & "name varchar (60) NULL ,"
                cmd = cmd & "sortname varchar (30) NULL ,"
                cmd = cmd & "keyfilenumber char (2) NOT NULL ,"
                cmd = cmd & "keyfiletime numeric NULL ,"
                cmd = cmd & "salutation varchar (50) NULL ,"
                cmd = cmd & "grouptag varchar (1) NULL ,"
                cmd = cmd & "combine varchar (1) NULL ,"
                cmd = cmd & "addrkey numeric NULL ,"
                cmd = cmd & "giftkey numeric NULL ,"
                cmd = cmd & "giftcampaign_code varchar (6) NULL ,"
                cmd = cmd & "giftrestriction_code varchar (6) NULL ,"
                cmd = cmd & "giftsolicitation_code varchar (6) NULL ,"
                cmd = cmd & "gifttransactiontype_code varchar (6) NULL ,"
                cmd = cmd & "giftconstituenttype_code varchar (6) NULL ,"
                ' The gift amounts are nullable here, while FINANCIAL declares its gift amounts
                ' NOT NULL. A row moved from this shape into FINANCIAL therefore needs a value for
                ' each amount.
                cmd = cmd & "giftamount money NULL ,"
                cmd = cmd & "giftamountpledged money NULL ,"
                cmd = cmd & "giftnetpresentvalue money NULL ,"
                cmd = cmd & "giftassetamount money NULL ,"
                cmd = cmd & "giftaccountnumber varchar (20) NULL ,"
                cmd = cmd & "giftprocessdate datetime NULL ,"
                cmd = cmd & "gifteffectivedate datetime NULL ,"
                cmd = cmd & "giftaccountdivision_code varchar (6) NULL ,"
                cmd = cmd & "gifttender_code varchar (6) NULL ,"
                cmd = cmd & "giftclassification1_code varchar (6) NULL ,"
                cmd = cmd & "giftclassification2_code varchar (6) NULL ,"
                cmd = cmd & "giftaccountcampaigngoal_code varchar (6) NULL ,"
                cmd = cmd & "coreprefyear varchar (4) NULL ,"
                cmd = cmd & "coreprefschool_code char (6) NOT NULL ,"
                cmd = cmd & "coreparentyear varchar (4) NULL ,"
                cmd = cmd & "coreparentschool_code char (6) NOT NULL ,"
                cmd = cmd & "coreconstituenttype_code char (6) NOT NULL ,"
                cmd = cmd & "coresex varchar (1) NULL ,"
                cmd = cmd & "corecfae char (6) NOT NULL ,"
                cmd = cmd & "giftcampaign_value varchar (65) NULL ,"
                cmd = cmd & "giftaccount_name varchar (65) NULL ,"
                cmd = cmd & "giftaccount_sort varchar (65) NULL ,"
                cmd = cmd & "giftsolicitation_value varchar (65) NULL ,"
                cmd = cmd & "giftconstituenttype_value varchar (65) NULL ,"
                cmd = cmd & "giftaccountdivision_value varchar (65) NULL ,"
                cmd = cmd & "gifttender_value varchar (65) NULL ,"
                cmd = cmd & "giftclassification1_value varchar (65) NULL ,"
                cmd = cmd & "giftclassification2_value varchar (65) NULL ,"
                cmd = cmd & "giftaccountcampaigngoal_value varchar (65) NULL ,"
                cmd = cmd & "coreprefschool_value varchar (65) NULL ,"
                cmd = cmd & "coreparentschool_value varchar (65) NULL ,"
                cmd = cmd & "coreconstituenttype_value varchar (65) NULL ,"
                cmd = cmd & "corecfae_value varchar (65) NULL ,"
                ' The eight datetime columns form two sets, suffixed _A and _B, each with a
                ' maximum and a minimum for process date and for effective date. All eight share
                ' one type, so swapping the suffixes or a max/min pair in an insert would store
                ' the values in the wrong columns without any error.
                cmd = cmd & "maxprocdate_A datetime NULL,"
                cmd = cmd & "minprocdate_A datetime NULL,"
                cmd = cmd & "maxeffdate_A datetime NULL,"
                cmd = cmd & "mineffdate_A datetime NULL,"
                cmd = cmd & "maxprocdate_B datetime NULL,"
                cmd = cmd & "minprocdate_B datetime NULL,"
                cmd = cmd & "maxeffdate_B datetime NULL,"
                cmd = cmd & "mineffdate_B datetime NULL,"
                cmd = cmd & "seladdressstate_code varchar (6) NULL ,"
                cmd = cmd & "seladdressregion_code varchar (6) NULL ,"
                cmd = cmd & "seladdressdistrict_code varchar (6) NULL ,"
                ' seladdresszip_code is 15 wide, like the zipcode columns elsewhere, not 6 like
                ' the other _code columns, even though its name ends in _code.
                cmd = cmd & "seladdresszip_code varchar (15) NULL ,"
                cmd = cmd & "seladdressstate_value varchar (65) NULL ,"
                cmd = cmd & "seladdressregion_value varchar (65) NULL ,"
                cmd = cmd & "seladdressdistrict_value varchar (65) NULL ,"
                ' seladdresscounty_value is 30 wide, not 65 like the other _value columns, and has
                ' no matching county code column. It ends with a comma because column_decrypt
                ' comes after it.
                cmd = cmd & "seladdresscounty_value varchar (30) NULL,"
                cmd = cmd & "column_decrypt " & str_varchar & "(20)   NULL "
				cmd = cmd & ")"
				cmd = cmd & str_tablespreports

			' Code 110 builds DAILY. It holds name and grouping columns, five totals, a gift block
			' with abbreviated column names, cred*, quid*, seladdress and dept* blocks, two batch
			' amounts, name parts and spouseid. Apart from FAVORITES, it is the only layout with
			' neither a keyfilenumber nor a keyfileno column.
			Case 110
				
                cmd = "create table DAILY ("
                cmd = cmd & "id_number  char (10) NULL ,"
                cmd = cmd & "name varchar (60) NULL ,"
                cmd = cmd & "sortname varchar (30) NULL ,"
                cmd = cmd & "grouptag varchar (1) NULL ,"
                cmd = cmd & "combine varchar (1) NULL ,"
                cmd = cmd & "addrkey numeric NULL ,"
                cmd = cmd & "total1 money NOT NULL ,"
                cmd = cmd & "total2 money NOT NULL ,"
                cmd = cmd & "total3 money NOT NULL ,"
                cmd = cmd & "total4 money NOT NULL ,"
                cmd = cmd & "total5 money NOT NULL ,"
                cmd = cmd & "giftkey numeric NULL ,"
                cmd = cmd & "giftcampaign_code varchar (6) NULL ,"
                cmd = cmd & "giftcampyr varchar (4) NULL ,"
                cmd = cmd & "giftrestriction_code varchar (6) NULL ,"
                cmd = cmd & "giftsolicitation_code varchar (6) NULL ,"
                cmd = cmd & "gifttype_code varchar (6) NULL ,"
                cmd = cmd & "giftamount money NULL ,"
                cmd = cmd & "giftjntamt money NULL ,"
                cmd = cmd & "giftamtplg money NULL ,"
                cmd = cmd & "giftnetpv money NULL ,"
                cmd = cmd & "giftasset money NULL ,"
                ' giftacctno is 30 wide, while the account number columns in COMPARISON and
                ' FINANCIAL are 20. An account number of 21 to 30 characters fits here but not
                ' there.
                cmd = cmd & "giftacctno varchar (30) NULL ,"
                cmd = cmd & "giftacctid varchar (10) NULL ,"
                cmd = cmd & "giftacctnt varchar (1) NULL ,"
                cmd = cmd & "giftprocdt datetime NULL ,"
                cmd = cmd & "gifteffdat datetime NULL ,"
                cmd = cmd & "giftplgkey numeric NULL ,"
                cmd = cmd & "giftjntkey numeric NULL ,"
                cmd = cmd & "giftmtchky numeric NULL ,"
                cmd = cmd & "gifthnrkey numeric NULL ,"
                cmd = cmd & "gifttender_code varchar (6) NULL ,"
                ' gifttrnum is int, while FINANCIAL stores its transaction number as numeric(10,
                ' 0). A 32-bit int tops out at 2,147,483,647, whereas ten digits reach
                ' 9,999,999,999, so a number such as 3,000,000,000 fits FINANCIAL but overflows
                ' here.
                cmd = cmd & "gifttrnum int NULL ,"
                cmd = cmd & "giftbatch varchar (10) NULL ,"
                cmd = cmd & "giftuserid varchar (30) NULL ,"
                cmd = cmd & "giftanon varchar (1) NULL ,"
                cmd = cmd & "coreprefyr varchar (4) NULL ,"
                cmd = cmd & "coreconstituent_code char (6) NOT NULL ,"
                cmd = cmd & "coresex varchar (1) NULL ,"
                cmd = cmd & "giftcampaign_value varchar (65) NULL ,"
                cmd = cmd & "giftrestriction_value varchar (65) NULL ,"
                cmd = cmd & "giftsolicitation_value varchar (65) NULL ,"
                cmd = cmd & "gifttender_value varchar (65) NULL ,"
                cmd = cmd & "gifttype_value varchar (65) NULL ,"
                cmd = cmd & "credcctype varchar (6) NULL ,"
                cmd = cmd & "credccnum varchar (16) NULL ,"
                cmd = cmd & "credexpyr varchar (4) NULL ,"
                cmd = cmd & "credexpmn varchar (2) NULL ,"
                cmd = cmd & "quidkey numeric NULL ,"
                cmd = cmd & "quidproitem_code varchar (6) NULL ,"
                cmd = cmd & "quidvalue money NULL ,"
                cmd = cmd & "quidproitem_value varchar (65) NULL ,"
                cmd = cmd & "coreconstituent_value varchar (65) NULL ,"
                cmd = cmd & "seladdressline1 varchar (40) NULL ,"
                cmd = cmd & "seladdressline2 varchar (40) NULL ,"
                cmd = cmd & "seladdressline3 varchar (40) NULL ,"
                cmd = cmd & "seladdresscity varchar (30) NULL ,"
                cmd = cmd & "seladdressplace_code varchar (6) NULL ,"
                cmd = cmd & "seladdresscountry_code varchar (6) NULL ,"
                cmd = cmd & "seladdresszipcode varchar (15) NULL ,"
                cmd = cmd & "seladdresslocator_code varchar (6) NULL ,"
                cmd = cmd & "seladdresstype_code varchar (6) NULL ,"
                cmd = cmd & "seladdressforeign_flag varchar (1) NULL ,"
                cmd = cmd & "seladdresscountry_value varchar (65) NULL ,"
                cmd = cmd & "depttitle varchar (30) NULL ,"
                cmd = cmd & "deptfirst varchar (30) NULL ,"
                cmd = cmd & "deptmiddle varchar (30) NULL ,"
                cmd = cmd & "deptlast varchar (55) NULL ,"
                cmd = cmd & "deptsuffix varchar (30) NULL ,"
                cmd = cmd & "deptline1 varchar (40) NULL ,"
                cmd = cmd & "deptline2 varchar (40) NULL ,"
                cmd = cmd & "deptcity varchar (30) NULL ,"
                cmd = cmd & "deptplace_code varchar (6) NULL ,"
                cmd = cmd & "deptcountry_code varchar (6) NULL ,"
                cmd = cmd & "deptzipcod varchar (15) NULL ,"
                cmd = cmd & "depttype varchar (6) NULL ,"
                cmd = cmd & "deptforign varchar (1) NULL ,"
                cmd = cmd & "deptcountry_value varchar (65) NULL ,"
                ' Batch_AMT1 and Batch_AMT2 are nullable money columns, unlike total1 to total5
                ' above, which are NOT NULL.
                cmd = cmd & "Batch_AMT1 money NULL ,"
                cmd = cmd & "Batch_AMT2 money NULL ,"
                cmd = cmd & "creditcardtype varchar (65) NULL ,"
                cmd = cmd & "nametitle varchar (30) NULL ,"
                cmd = cmd & "namefirst varchar (30) NULL ,"
                cmd = cmd & "namemiddle varchar (30) NULL ,"
                cmd = cmd & "namelast varchar (55) NULL ,"
                cmd = cmd & "namesuffix varchar (30) NULL ,"
                cmd = cmd & "spouseid varchar (10) NULL,"
                cmd = cmd & "column_decrypt " & str_varchar & "(20)   NULL "
				cmd = cmd & ")"
				cmd = cmd & str_tablespreports

			' Code 111 builds FINANCIAL. Its gift block is the strictest in this file: the gift
			' key, the four linked gift keys, the amounts and most gift codes are NOT NULL, so an
			' insert must give each of them a value. The matching _value text columns stay
			' nullable.
			Case 111
				
                cmd = "create table FINANCIAL ("
                cmd = cmd & "id_number  char (10) NULL ,"
                cmd = cmd & "name varchar (60) NULL ,"
                cmd = cmd & "sortname varchar (30) NULL ,"
                cmd = cmd & "keyfilenumber char (2) NOT NULL ,"
                cmd = cmd & "keyfiletime numeric NULL ,"
                cmd = cmd & "salutation varchar (50) NULL ,"
                cmd = cmd & "grouptag varchar (1) NULL ,"
                cmd = cmd & "combine varchar (1) NULL ,"
                cmd = cmd & "total1 money NOT NULL ,"
                cmd = cmd & "total2 money NOT NULL ,"
                cmd = cmd & "total3 money NOT NULL ,"
                cmd = cmd & "total4 money NOT NULL ,"
                cmd = cmd & "total5 money NOT NULL ,"
                ' giftkey and the giftpledge_key, giftjoint_key, giftmatch_key and gifthonor_key
                ' columns below are all numeric(13, 0) NOT NULL, so each holds a whole number up
                ' to 9,999,999,999,999. None of them may be null, so a row must carry a value in
                ' every one.
                cmd = cmd & "giftkey numeric(13, 0) NOT NULL ,"
                cmd = cmd & "giftcampaign_code char (6) NOT NULL ,"
                cmd = cmd & "giftcampaign_year varchar (4) NULL ,"
                cmd = cmd & "giftrestriction_code char (6) NOT NULL ,"
                cmd = cmd & "giftsolicitation_code char (6) NOT NULL ,"
                cmd = cmd & "gifttype_code char (6) NOT NULL ,"
                cmd = cmd & "giftamount money NOT NULL ,"
                cmd = cmd & "giftjointamount money NOT NULL ,"
                cmd = cmd & "giftamountpledged money NOT NULL ,"
                cmd = cmd & "giftnetpresentvalue money NOT NULL ,"
                cmd = cmd & "giftassetamount money NOT NULL ,"
                cmd = cmd & "giftaccountnumber varchar (20) NULL ,"
                cmd = cmd & "giftaccountid varchar (10) NULL ,"
                cmd = cmd & "giftaccountnotify varchar (1) NULL ,"
                cmd = cmd & "giftaccountdivision_code char (6) NOT NULL ,"
                cmd = cmd & "giftprocessdate datetime NULL ,"
                cmd = cmd & "gifteffectivedate datetime NULL ,"
                cmd = cmd & "giftpledge_key numeric(13, 0) NOT NULL ,"
                cmd = cmd & "giftjoint_key numeric(13, 0) NOT NULL ,"
                cmd = cmd & "giftmatch_key numeric(13, 0) NOT NULL ,"
                cmd = cmd & "gifthonor_key numeric(13, 0) NOT NULL ,"
                cmd = cmd & "gifttender_code char (6) NOT NULL ,"
                ' numeric(10, 0) holds whole numbers of up to ten digits, 9,999,999,999 at most.
                ' giftbatchnumber is a fixed char(10), so a shorter batch value such as 'B1' is
                ' padded to ten characters when stored.
                cmd = cmd & "gifttransactionnumber numeric(10, 0) NOT NULL ,"
                cmd = cmd & "giftbatchnumber char (10) NOT NULL ,"
                cmd = cmd & "giftuserid varchar (30) NULL ,"
                cmd = cmd & "giftanonymous_flag varchar (1) NULL ,"
                cmd = cmd & "giftconstituenttype_code char (6) NOT NULL ,"
                cmd = cmd & "giftaccountcfae varchar (1) NULL ,"
                cmd = cmd & "giftaccountgoal_code char (6) NOT NULL ,"
                cmd = cmd & "giftclassification1_code char (6) NOT NULL ,"
                cmd = cmd & "corepreferredyear varchar (4) NULL ,"
                cmd = cmd & "coreconstituenttype_code char (6) NOT NULL ,"
                cmd = cmd & "coresex varchar (1) NULL ,"
                cmd = cmd & "giftcampaign_value varchar (65) NULL ,"
                cmd = cmd & "giftrestriction_value varchar (65) NULL ,"
                cmd = cmd & "giftsolicitation_value varchar (65) NULL ,"
                ' giftsolicitation_pieces is bare numeric with the database's default precision.
                ' It and the solicitation cost and dates beside it are nullable, unlike the gift
                ' amounts above.
                cmd = cmd & "giftsolicitation_pieces numeric NULL ,"
                cmd = cmd & "giftsolicitation_cost money NULL ,"
                cmd = cmd & "giftsolicitationlast_date datetime NULL ,"
                cmd = cmd & "giftsolicitationdate datetime NULL ,"
                cmd = cmd & "gifttype_value varchar (65) NULL ,"
                cmd = cmd & "gifttender_value varchar (65) NULL ,"
                ' giftconstituenttype_value is 65 wide here, like every other _value column in
                ' this table.
                cmd = cmd & "giftconstituenttype_value varchar (65) NULL ,"
                cmd = cmd & "giftclassification1_value varchar (65) NULL ,"
                cmd = cmd & "giftaccountdivision_value varchar (65) NULL ,"
                cmd = cmd & "giftaccountgoal_value varchar (65) NULL,"
                cmd = cmd & "column_decrypt " & str_varchar & "(20)   NULL "
				cmd = cmd & ")"
				cmd = cmd & str_tablespreports

			' Code 112 builds MAILINGS. It has fifteen money totals like GENERIC and a single
			' address block whose columns are named address* with no number or sel prefix,
			' followed by core and job columns. corecfae_code is char(6) NOT NULL, so each row
			' needs it.
			Case 112
				
                cmd = "create table MAILINGS ("
                cmd = cmd & "id_number  char (10) NULL ,"
                cmd = cmd & "name varchar (60) NULL ,"
                cmd = cmd & "sortname varchar (30) NULL ,"
                cmd = cmd & "salutation varchar (50) NULL ,"
                cmd = cmd & "keyfilenumber char (2) NOT NULL ,"
                cmd = cmd & "keyfiletime numeric NULL ,"
                cmd = cmd & "total1 money NOT NULL ,"
                cmd = cmd & "total2 money NOT NULL ,"
                cmd = cmd & "total3 money NOT NULL ,"
                cmd = cmd & "total4 money NOT NULL ,"
                cmd = cmd & "total5 money NOT NULL ,"
                cmd = cmd & "total6 money NOT NULL ,"
                cmd = cmd & "total7 money NOT NULL ,"
                cmd = cmd & "total8 money NOT NULL ,"
                cmd = cmd & "total9 money NOT NULL ,"
                cmd = cmd & "total10 money NOT NULL ,"
                cmd = cmd & "total11 money NOT NULL ,"
                cmd = cmd & "total12 money NOT NULL ,"
                cmd = cmd & "total13 money NOT NULL ,"
                cmd = cmd & "total14 money NOT NULL ,"
                cmd = cmd & "total15 money NOT NULL ,"
                ' The address key is named addresskey here rather than addrkey as in the other
                ' layouts, so a query written against addrkey will not find it in this table.
                cmd = cmd & "addresskey numeric NULL ,"
                cmd = cmd & "addressline1 varchar (40) NULL ,"
                cmd = cmd & "addressline2 varchar (40) NULL ,"
                cmd = cmd & "addressline3 varchar (40) NULL ,"
                cmd = cmd & "addresscity varchar (30) NULL ,"
                cmd = cmd & "addressplace_code varchar (6) NULL ,"
                cmd = cmd & "addresscountry_code varchar (6) NULL ,"
                cmd = cmd & "addresszipcode varchar (15) NULL ,"
                cmd = cmd & "addresslocator_code varchar (6) NULL ,"
                cmd = cmd & "addresstype_code varchar (6) NULL ,"
                cmd = cmd & "addressforeign_flag varchar (1) NULL ,"
                cmd = cmd & "addressphone varchar (30) NULL ,"
                cmd = cmd & "addresslinkjob_key numeric NULL ,"
                cmd = cmd & "addresscarrierroute varchar (6) NULL ,"
                cmd = cmd & "coreprefyear varchar (4) NULL ,"
                cmd = cmd & "coreparentprefyear varchar (4) NULL ,"
                cmd = cmd & "coreconstituenttype_code char (6) NOT NULL ,"
                cmd = cmd & "corecfae_code char (6) NOT NULL ,"
                cmd = cmd & "jobscompanyname varchar (55) NULL ,"
                cmd = cmd & "jobstitle varchar (50) NULL ,"
                cmd = cmd & "addressplace_value varchar (65) NULL ,"
                cmd = cmd & "addresscountry_value varchar (65) NULL ,"
                cmd = cmd & "coreconstituenttype_value varchar (65) NULL ,"
                cmd = cmd & "addresslocator_value varchar (65) NULL ,"
                cmd = cmd & "addresstype_value varchar (65) NULL,"
                cmd = cmd & "column_decrypt " & str_varchar & "(20)   NULL "
				cmd = cmd & ")"
				cmd = cmd & str_tablespreports

			' Code 113 builds NAMELIST, which holds one selected address block and a name* block
			' of name parts, a sort key and a deceased flag. It has no total columns, so unlike
			' GENERIC or MAILINGS no money value is required for a row.
			Case 113
				
                cmd = "create table NAMELIST ("
                cmd = cmd & "id_number  char (10) NULL ,"
                cmd = cmd & "name varchar (60) NULL ,"
                cmd = cmd & "sortname varchar (30) NULL ,"
                cmd = cmd & "salutation varchar (60) NULL ,"
                ' keyfilenumber is varchar(2) NULL here, while every other layout that has it
                ' declares char(2) NOT NULL. keyfiletime and addrkey below are NOT NULL here but
                ' nullable elsewhere, so a row valid for BIOGRAPHIC may need a keyfiletime and
                ' addrkey before it can go into NAMELIST.
                cmd = cmd & "keyfilenumber varchar (2) NULL ,"
                cmd = cmd & "keyfiletime numeric(13, 0) NOT NULL ,"
                cmd = cmd & "addrkey numeric(13, 0) NOT NULL ,"
                cmd = cmd & "coreprefyear varchar (4) NULL ,"
                cmd = cmd & "coreconstituenttype_code varchar (6) NULL ,"
                cmd = cmd & "coresex varchar (1) NULL ,"
                cmd = cmd & "coreconstituenttype_value varchar (65) NULL ,"
                cmd = cmd & "seladdressline1 varchar (40) NULL ,"
                cmd = cmd & "seladdressline2 varchar (40) NULL ,"
                cmd = cmd & "seladdressline3 varchar (40) NULL ,"
                cmd = cmd & "seladdresscity varchar (30) NULL ,"
                cmd = cmd & "seladdressplace_code varchar (6) NULL ,"
                cmd = cmd & "seladdresscountry_code varchar (6) NULL ,"
                cmd = cmd & "seladdresszipcode varchar (15) NULL ,"
                cmd = cmd & "seladdresslocator_code varchar (6) NULL ,"
                cmd = cmd & "seladdresstype_code varchar (6) NULL ,"
                cmd = cmd & "seladdressmailcode1_flag varchar (1) NULL ,"
                cmd = cmd & "seladdresscarrierroute varchar (6) NULL ,"
                cmd = cmd & "seladdresslinkjob_key numeric NULL ,"
                cmd = cmd & "seladdressphonenumber varchar (30) NULL ,"
                ' seljobstitle is 55 wide here against 50 in BIOGRAPHIC, so a title that fits this
                ' table can be too long for that one.
                cmd = cmd & "seljobstitle varchar (55) NULL ,"
                cmd = cmd & "seladdressplace_value varchar (65) NULL ,"
                cmd = cmd & "seladdresscountry_value varchar (65) NULL ,"
                cmd = cmd & "seladdresslocator_value varchar (65) NULL ,"
                cmd = cmd & "seladdresstype_value varchar (65) NULL ,"
                cmd = cmd & "nametype varchar (6) NULL ,"
                cmd = cmd & "namelast varchar (55) NULL ,"
                cmd = cmd & "namefirst varchar (30) NULL ,"
                cmd = cmd & "namemiddle varchar (30) NULL ,"
                cmd = cmd & "namesuffix varchar (30) NULL ,"
                cmd = cmd & "nametitle varchar (30) NULL ,"
                cmd = cmd & "namesortby varchar (30) NULL ,"
                cmd = cmd & "namedeceased_flag varchar (1) NULL,"
                cmd = cmd & "column_decrypt " & str_varchar & "(20)   NULL "
				cmd = cmd & ")"
				cmd = cmd & str_tablespreports
                
			' Code 114 builds PHONENUM. It holds core columns, two address blocks that each carry
			' locator and type _value texts, a jobs2* pair and a phonenumber* block with its own
			' key, codes and a free-text comment.
			Case 114
				
                cmd = "create table PHONENUM ("
                cmd = cmd & "id_number  char (10) NULL ,"
                cmd = cmd & "name varchar (60) NULL ,"
                cmd = cmd & "sortname varchar (30) NULL ,"
                cmd = cmd & "salutation varchar (50) NULL ,"
                cmd = cmd & "keyfilenumber char (2) NOT NULL ,"
                cmd = cmd & "keyfiletime numeric (13,0) NULL ,"
                cmd = cmd & "addrkey numeric (13,0) NULL ,"
                cmd = cmd & "coreprefyear varchar (4) NULL ,"
                cmd = cmd & "coreconstituenttype_code varchar (6) NULL ,"
                cmd = cmd & "coresex varchar (1) NULL ,"
                cmd = cmd & "coreconstituenttype_value varchar (65) NULL ,"
                cmd = cmd & "address1_key numeric (13,0) NULL ,"
                cmd = cmd & "address1line1 varchar (40) NULL ,"
                cmd = cmd & "address1line2 varchar (40) NULL ,"
                cmd = cmd & "address1line3 varchar (40) NULL ,"
                cmd = cmd & "address1city varchar (30) NULL ,"
                cmd = cmd & "address1place_code varchar (6) NULL ,"
                cmd = cmd & "address1country_code varchar (6) NULL ,"
                cmd = cmd & "address1zipcode varchar (15) NULL ,"
                cmd = cmd & "address1locator_code varchar (6) NULL ,"
                cmd = cmd & "address1type_code varchar (6) NULL ,"
                cmd = cmd & "address1mailcode1_flag varchar (1) NULL ,"
                cmd = cmd & "address1phonenumber varchar (30) NULL ,"
                cmd = cmd & "address1faxphonenumber varchar (30) NULL ,"
                cmd = cmd & "address1linkjob_key numeric (13,0) NULL ,"
                cmd = cmd & "address1place_value varchar (65) NULL ,"
                cmd = cmd & "address1country_value varchar (65) NULL ,"
                cmd = cmd & "address1locator_value varchar (65) NULL ,"
                cmd = cmd & "address1type_value varchar (65) NULL ,"
                cmd = cmd & "address2_key numeric (13,0) NULL ,"
                cmd = cmd & "address2line1 varchar (40) NULL ,"
                cmd = cmd & "address2line2 varchar (40) NULL ,"
                cmd = cmd & "address2line3 varchar (40) NULL ,"
                cmd = cmd & "address2city varchar (30) NULL ,"
                cmd = cmd & "address2place_code varchar (6) NULL ,"
                cmd = cmd & "address2country_code varchar (6) NULL ,"
                cmd = cmd & "address2zipcode varchar (15) NULL ,"
                cmd = cmd & "address2locator_code varchar (6) NULL ,"
                cmd = cmd & "address2type_code varchar (6) NULL ,"
                cmd = cmd & "address2mailcode1_flag varchar (1) NULL ,"
                cmd = cmd & "address2phonenumber varchar (30) NULL ,"
                cmd = cmd & "address2faxphonenumber varchar (30) NULL ,"
                cmd = cmd & "address2linkjob_key numeric (13,0) NULL ,"
                cmd = cmd & "address2place_value varchar (65) NULL ,"
                cmd = cmd & "address2country_value varchar (65) NULL ,"
                cmd = cmd & "address2locator_value varchar (65) NULL ,"
                cmd = cmd & "address2type_value varchar (65) NULL ,"
                cmd = cmd & "jobs2coname varchar (55) NULL ,"
                cmd = cmd & "jobs2title varchar (50) NULL ,"
                cmd = cmd & "phonenumber_key numeric (13,0) NULL ,"
                ' phonenumber is 70 wide, more than twice the 30 allowed by the address phone
                ' columns above, so a value copied from phonenumber into address1phonenumber can
                ' exceed that column's width.
                cmd = cmd & "phonenumber varchar (70) NULL ,"
                cmd = cmd & "phonenumbertype_code varchar (6) NULL ,"
                cmd = cmd & "phonenumberrestriction_code varchar (6) NULL ,"
                cmd = cmd & "phonenumbertimezone varchar (3) NULL ,"
                cmd = cmd & "phonenumbersource_code varchar (6) NULL ,"
                ' phonenumbercomment is varchar(255), the widest column built in this file.
                cmd = cmd & "phonenumbercomment varchar (255) NULL ,"
                cmd = cmd & "phonenumbertype_value varchar (65) NULL ,"
                cmd = cmd & "phonenumberrestriction_value varchar (65) NULL,"
                cmd = cmd & "column_decrypt " & str_varchar & "(20)   NULL "
				cmd = cmd & ")"
				cmd = cmd & str_tablespreports

			End Select
			
			' Runs whatever cmd now holds on the statement handle ghstmt, passing its character
			' length from Len. In ODBC a return of -1 is SQL_ERROR, and only that exact value
			' leads to DescribeError, which receives ghdbc and ghstmt. Other return codes, such as
			' SQL_SUCCESS_WITH_INFO (1), continue without that call.
			If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = - 1 Then Call DescribeError(ghdbc, ghstmt)
	End Function
	
	Function memory_field_definitions_create(ByRef ctype_Renamed As Short) As Short
		
	End Function
	Function report_options_create(ByRef ctype_Renamed As Short) As Short
		
	End Function
	
	Sub report_printers_create()
	End Sub
	Function report_clipboard_create(ByRef ctype_Renamed As Short) As Short
		
	End Function
	Function report_criteria_create(ByRef ctype_Renamed As Short) As Short
		
	End Function
	
	Function report_descripts_create(ByRef ctype_Renamed As Short) As Short
		
	End Function
	Function report_agent_create(ByRef ctype_Renamed As Short) As Short
		
	End Function
	Function express_reports_create(ByRef ctype_Renamed As Short) As Short
		
	End Function
End Module
