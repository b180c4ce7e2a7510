Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
''' <summary>
''' Builds and runs the CREATE TABLE statements for the report workfile tables and the report
''' configuration tables over one ODBC connection, and seeds some of the new tables. Each create
''' function assembles SQL in the shared cmd variable from literal column text plus platform strings
''' (str_numeric, str_varchar, str_date, str_identity and the storage suffixes str_tablespreports
''' and str_tablespdata). It then runs the text on ghstmt and passes any SQL_ERROR to DescribeError.
''' Every create function does nothing unless its ctype_Renamed argument is 0. Option1(3) on Form1
''' selects the SQL Server path, which issues USE millreports; the other path loads the Oracle
''' scripts. report_parameters gets a seed row, and report_options is filled from userlist.
''' </summary>
Module reportingtables

    ''' <summary>
    ''' Builds the CREATE TABLE text for one report workfile table chosen by filenum (103 to 114,
    ''' 116 or 121) and runs it on ghstmt. Nothing happens unless ctype_Renamed is 0.
    ''' </summary>
    Public Function export_tables_create(ByRef ctype_Renamed As Short, ByRef filenum As Short) As Short
        ' Every create function in this module takes the same guard, so any other ctype_Renamed
        ' value is a no-op.
        If ctype_Renamed = 0 Then
            ' Each Case starts cmd again with a plain assignment rather than appending, so no text
            ' from an earlier call reaches the new statement. Callers must pass one of the filenum
            ' values listed in the Cases. Fragments are joined in column order, and every column
            ' fragment except the last one in a table ends in a comma.
            Select Case filenum
                ' Nothing here checks whether GENERIC already exists. On an existing table the
                ' CREATE returns SQL_ERROR, DescribeError reports it, and the table and its rows
                ' are left as they were.
                Case 103
                    ' The workfile name has no millreports prefix, unlike the configuration tables
                    ' further down, so the table lands in the connection's current database or
                    ' schema. If express_reports_create or report_descripts_create has already run
                    ' USE millreports on this connection, that is where GENERIC is created.
                    cmd = "create table GENERIC ("
                    ' char(10) is fixed width, so an id shorter than ten characters is stored
                    ' padded with blanks to ten. spouse_id below has the same width, so an id can
                    ' be copied between the two columns without being cut.
                    cmd = cmd & "id_number  char (10) NULL ,"
                    ' keyfileno is the only identifying column here declared NOT NULL. id_number
                    ' and timekey may be null, so every row must still carry a two-character
                    ' keyfileno.
                    cmd = cmd & "keyfileno  char (2) NOT NULL ,"
                    ' A (13,0) key holds at most 13 digits, up to 9,999,999,999,999.
                    cmd = cmd & "timekey    " & str_numeric & "(13,0) NULL ,"
                    ' Each (19,2) total keeps 2 decimals and 17 integer digits, up to
                    ' 99,999,999,999,999,999.99. All fifteen totals are NOT NULL with no default,
                    ' so every insert must supply all of them.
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
                    ' total15 ends the run of fifteen totals. GENERIC_ECOMM repeats the same
                    ' fifteen (19,2) columns, so changing the count or the precision here needs
                    ' the same change in that case.
                    cmd = cmd & "total15    " & str_numeric & "(19,2) NOT NULL ,"
                    ' grouptag and combine are one character each and NOT NULL here. In
                    ' COMPARISON, DAILY and FINANCIAL the same two columns are nullable, so a row
                    ' that loads there without them would be refused by GENERIC.
                    cmd = cmd & "grouptag   " & str_varchar & "(1)    NOT NULL ,"
                    cmd = cmd & "spouse_id  char(10) NULL,"
                    cmd = cmd & "combine    " & str_varchar & "(1)    NOT NULL ,"
                    cmd = cmd & "name       " & str_varchar & "(60)   NULL ,"
                    cmd = cmd & "sortname   " & str_varchar & "(30)   NULL ,"
                    cmd = cmd & "salutation " & str_varchar & "(60)   NULL ,"
                    ' addrkey uses the same (13,0) type as timekey, so any key of up to 13 digits
                    ' fits either column.
                    cmd = cmd & "addrkey    " & str_numeric & "(13,0) NULL,"
                    ' column_decrypt is the last column of every workfile except GENERIC_EVENT,
                    ' GENERIC_ECOMM and FAVORITES. Its fragment has no trailing comma because the
                    ' closing parenthesis follows it directly.
                    cmd = cmd & "column_decrypt " & str_varchar & "(20)   NULL "
                    cmd = cmd & ")"
                    ' Whatever str_tablespreports holds is appended straight after the closing
                    ' parenthesis, so it must be valid trailing CREATE TABLE text for the
                    ' platform. Workfile tables use it, while the configuration tables below use
                    ' str_tablespdata.
                    cmd = cmd & str_tablespreports
                Case 104
                    ' GENERIC_EVENT carries no totals, and its name column is 110 wide against 60
                    ' in GENERIC.
                    cmd = "create table GENERIC_EVENT ("
                    ' GENERIC_EVENT puts timekey before keyfileno, the reverse of GENERIC. Inserts
                    ' that name their columns are unaffected, but an insert with no column list
                    ' has to follow this order.
                    cmd = cmd & "id_number  char (10) NULL ,"
                    cmd = cmd & "timekey    " & str_numeric & "(13,0)  NULL ,"
                    cmd = cmd & "keyfileno  char (2)               NOT NULL ,"
                    cmd = cmd & "grouptag   " & str_varchar & "(1) NOT NULL ,"
                    ' name is the last column, so its fragment carries no trailing comma. A column
                    ' added after it needs a comma added to this fragment first, or the CREATE
                    ' fails with a syntax error.
                    cmd = cmd & "name       " & str_varchar & "(110)   NULL"
                    cmd = cmd & ")"
                    cmd = cmd & str_tablespreports
                Case 116
                    ' Same layout as GENERIC up to addrkey, then core1passw and corepwdec take the
                    ' place of column_decrypt. Writers of GENERIC_ECOMM must not assume
                    ' column_decrypt exists.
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
                    ' core1passw is one fixed character and corepwdec a fixed char(30). A shorter
                    ' value in corepwdec reads back padded with blanks to 30 characters.
                    cmd = cmd & "core1passw char(1)                   NULL,"
                    cmd = cmd & "corepwdec  char(30)                  NULL"
                    cmd = cmd & ")"
                    cmd = cmd & str_tablespreports
                Case 121
                    ' FAVORITES has no id_number or keyfileno. Its identifying columns are nameid
                    ' and namekey, both NOT NULL, along with coreconstituent type coreconst.
                    cmd = "create table FAVORITES ("
                    ' nameid has the same char(10) width as id_number in the other workfiles, so
                    ' an id moves between them without being cut.
                    cmd = cmd & "nameid       char(10) NOT NULL,"
                    ' nameformn is 110 wide, like name in GENERIC_EVENT and unlike the 60-wide
                    ' name in GENERIC and the BIO tables.
                    cmd = cmd & "nameformn    " & str_varchar & "(110) NULL,"
                    cmd = cmd & "namesmashd   char(30) NULL,"
                    cmd = cmd & "namedflag    char(1) NULL,"
                    ' akey and namekey take str_numeric with (13, 0), the same 13-digit range as
                    ' addrkey and timekey in GENERIC. The space after the comma inside the
                    ' parentheses makes no difference to the SQL.
                    cmd = cmd & "akey         " & str_numeric & "(13, 0) NULL,"
                    cmd = cmd & "coreconst    char(6) NOT NULL,"
                    ' coreprefyr is a fixed four-character field, so a shorter year string reads
                    ' back padded with blanks to four.
                    cmd = cmd & "coreprefyr   char(4) NULL,"
                    cmd = cmd & "namekey      " & str_numeric & "(13, 0) NOT NULL"
                    cmd = cmd & ")"
                    cmd = cmd & str_tablespreports
                Case 105
                    ' From here on, column types are spelled as literal varchar, numeric, money
                    ' and datetime instead of the str_ variables; only column_decrypt goes through
                    ' str_varchar.
                    cmd = "create table BIOGRAPHIC ("
                    cmd = cmd & "id_number  char (10) NULL ,"
                    cmd = cmd & "name varchar (60) NULL ,"
                    cmd = cmd & "sortname varchar (30) NULL ,"
                    cmd = cmd & "keyfilenumber char (2) NOT NULL ,"
                    ' On SQL Server a numeric with no precision is numeric(18,0), so keyfiletime
                    ' and the key columns here are wider than the (13,0) used in BIOJOBS.
                    cmd = cmd & "keyfiletime numeric NULL ,"
                    ' addrkey, like keyfiletime, is bare numeric in BIOGRAPHIC. A value copied
                    ' into a (13,0) column in BIOJOBS or BIORELATIONS fits only if it has 13
                    ' digits or fewer.
                    cmd = cmd & "addrkey numeric NULL ,"
                    ' BIOGRAPHIC has ten money totals, all NOT NULL, against five in BIOJOBS,
                    ' BIORELATIONS and BIOSPOUSE and fifteen in MAILINGS.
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
                    ' coreconstituenttype_code is NOT NULL char(6) in BIOGRAPHIC, BIOJOBS,
                    ' BIORELATIONS, BIOSPOUSE, COMPARISON, FINANCIAL and MAILINGS. It is nullable
                    ' varchar(6) in NAMELIST and PHONENUM, so a row without that code can load
                    ' into only those last two.
                    cmd = cmd & "coreconstituenttype_code char (6) NOT NULL ,"
                    cmd = cmd & "coresex varchar (1) NULL ,"
                    ' Each six-character _code column in these tables is paired with a _value
                    ' column 65 wide, named the same way with _value in place of _code.
                    cmd = cmd & "coreconstituenttype_value varchar (65) NULL ,"
                    ' The seladdress block is one address, and address1 and address2 below repeat
                    ' its line, city, zip and code columns under their own prefixes. The widths
                    ' match across the three blocks: 40 per line, 30 for city, 15 for zip and 6
                    ' for each code.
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
                    ' seladdresslinkjob_key is bare numeric here but numeric(13,0) in BIOJOBS. A
                    ' key of more than 13 digits fits this column but overflows the BIOJOBS one.
                    cmd = cmd & "seladdresslinkjob_key numeric NULL ,"
                    ' The job company name is 55 wide and the title 50, in this selected-job block
                    ' and in the jobs1 and jobs2 blocks alike.
                    cmd = cmd & "seljobsconame varchar (55) NULL ,"
                    cmd = cmd & "seljobstitle varchar (50) NULL ,"
                    cmd = cmd & "seljobsstatus_code varchar (6) NULL ,"
                    cmd = cmd & "seljobsmatchco_flag varchar (1) NULL ,"
                    cmd = cmd & "seladdressplace_value varchar (65) NULL ,"
                    cmd = cmd & "seladdresscountry_value varchar (65) NULL ,"
                    cmd = cmd & "seladdresslocator_value varchar (65) NULL ,"
                    cmd = cmd & "seladdresstype_value varchar (65) NULL ,"
                    ' address1_key, address2_key and both linkjob keys are bare numeric in this
                    ' table, so they share keyfiletime's precision rather than the (13,0) of
                    ' BIOJOBS.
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
                    ' Phone and fax numbers are stored as 30-character text, so any formatting
                    ' characters are kept as written.
                    cmd = cmd & "address1phonenumber varchar (30) NULL ,"
                    cmd = cmd & "address1faxphonenumber varchar (30) NULL ,"
                    cmd = cmd & "address1linkjob_key numeric NULL ,"
                    cmd = cmd & "address1place_value varchar (65) NULL ,"
                    cmd = cmd & "address1country_value varchar (65) NULL ,"
                    cmd = cmd & "jobs1coname varchar (55) NULL ,"
                    cmd = cmd & "jobs1title varchar (50) NULL ,"
                    cmd = cmd & "jobs1status_code varchar (6) NULL ,"
                    cmd = cmd & "jobs1matchco_flag varchar (1) NULL ,"
                    ' The address2 block has the same column set and widths as address1 above,
                    ' including the phone, fax and linkjob columns. Code that fills one block can
                    ' fill the other by changing only the prefix.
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
                    cmd = cmd & "jobs2matchco_flag varchar (1) NULL,"
                    cmd = cmd & "column_decrypt " & str_varchar & "(20)   NULL "
                    cmd = cmd & ")"
                    cmd = cmd & str_tablespreports
                Case 106
                    ' Here the key columns are explicitly numeric(13,0), and the selected-address
                    ' block adds seladdressforeign_flag, which BIOGRAPHIC does not have.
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
                    ' The selected-job columns here are selbussjobsconame and selbussjobstitle,
                    ' not seljobsconame and seljobstitle as in BIOGRAPHIC, and there is no
                    ' selected-job status or match flag. Code writing to both tables must use each
                    ' table's own names.
                    cmd = cmd & "selbussjobsconame varchar (55) NULL ,"
                    cmd = cmd & "selbussjobstitle varchar (50) NULL ,"
                    cmd = cmd & "seladdressplace_value varchar (65) NULL ,"
                    cmd = cmd & "seladdresscountry_value varchar (65) NULL ,"
                    cmd = cmd & "seladdresslocator_value varchar (65) NULL ,"
                    cmd = cmd & "seladdresstype_value varchar (65) NULL ,"
                    ' The jobs block here is fuller than in BIOGRAPHIC. It adds the job key,
                    ' occupation, start and stop datetimes, company id, salary class and source,
                    ' alongside the status and matching flag.
                    cmd = cmd & "jobskey numeric (13,0) NULL ,"
                    cmd = cmd & "jobsoccupation_code varchar (6) NULL ,"
                    cmd = cmd & "jobsstartdate datetime NULL ,"
                    cmd = cmd & "jobsstopdate datetime NULL ,"
                    cmd = cmd & "jobscompanyid varchar (10) NULL ,"
                    cmd = cmd & "jobscompanyname varchar (55) NULL ,"
                    cmd = cmd & "jobstitle varchar (50) NULL ,"
                    cmd = cmd & "jobsstatus_code varchar (6) NULL ,"
                    cmd = cmd & "jobsmatchingcompany_flag varchar (1) NULL ,"
                    cmd = cmd & "jobssalaryclass_code varchar (6) NULL ,"
                    cmd = cmd & "jobssource_code varchar (6) NULL ,"
                    ' companymatchingratio is text of at most three characters, not a number, so
                    ' any arithmetic on it needs a conversion first.
                    cmd = cmd & "companymatchingratio varchar (3) NULL ,"
                    cmd = cmd & "jobsoccupation_value varchar (65) NULL ,"
                    cmd = cmd & "jobsstatus_value varchar (65) NULL ,"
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
                    ' In BIOJOBS, address1 has foreign_flag but no fax number or linkjob key,
                    ' while address2 carries both. An insert that fills the two blocks the same
                    ' way fails on the missing address1 columns.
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
                Case 107
                    ' BIORELATIONS adds one relation_ block per row, plus spouse columns;
                    ' spousejobscpnyid is spelled differently from spousejobscompanyid in
                    ' BIOSPOUSE, so writers must use each table's own name.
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
                    ' corealternateid appears only in BIORELATIONS and BIOSPOUSE among the
                    ' workfiles. coreparentprefyear appears in those two and in MAILINGS.
                    cmd = cmd & "corealternateid varchar (10) NULL ,"
                    cmd = cmd & "coreparentprefyear varchar (4) NULL ,"
                    cmd = cmd & "coreconstituenttype_value varchar (65) NULL ,"
                    ' relation_key and relationrelated_key are (13,0) like the other keys in
                    ' BIORELATIONS, while relationrelated_id is a ten-character id like id_number.
                    cmd = cmd & "relation_key numeric (13,0) NULL ,"
                    cmd = cmd & "relationrelated_id varchar (10) NULL ,"
                    cmd = cmd & "relationrelated_key numeric (13,0) NULL ,"
                    cmd = cmd & "relationisa_code varchar (6) NULL ,"
                    cmd = cmd & "relationwhose_code varchar (6) NULL ,"
                    cmd = cmd & "relationisagroup_code varchar (6) NULL ,"
                    cmd = cmd & "relationchild_flag varchar (1) NULL ,"
                    ' The related person's name parts use the same widths as the spouse name
                    ' columns further down: title 30, last 55, and first, middle and suffix 30
                    ' each.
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
                    ' relationbirthdate is a datetime, so a date string inserted here must be in a
                    ' form the database can convert, or the insert fails.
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
                    ' In BIORELATIONS, address1 has no place_value and no linkjob key, and
                    ' address2 has a linkjob key but no place_value. Each block's column list has
                    ' to be taken from this table, not copied from BIOGRAPHIC.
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
                    ' jobs2companyid is ten characters, the width used for ids throughout these
                    ' tables.
                    cmd = cmd & "jobs2companyid varchar (10) NULL ,"
                    cmd = cmd & "jobs2coname varchar (55) NULL ,"
                    cmd = cmd & "jobs2title varchar (50) NULL ,"
                    cmd = cmd & "jobs2status_code varchar (6) NULL ,"
                    cmd = cmd & "jobs2matchco_flag varchar (1) NULL ,"
                    cmd = cmd & "jobs2occupation_code varchar (6) NULL ,"
                    cmd = cmd & "jobs2matchratio varchar (3) NULL ,"
                    cmd = cmd & "jobs2occupation_value varchar (65) NULL ,"
                    ' spouseid is varchar(10) here, while GENERIC's spouse_id is char(10). The
                    ' same ten-character id fits both, but the char column pads shorter ids with
                    ' blanks and the varchar column does not.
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
                Case 108
                    ' Same leading columns as BIORELATIONS, but with no relation_ block; it
                    ' carries the full spouse core and job columns instead.
                    cmd = "create table BIOSPOUSE ("
                    ' BIOSPOUSE starts with the same identifying, core and total columns as
                    ' BIORELATIONS. The difference is in key precision, noted next.
                    cmd = cmd & "id_number  char (10) NULL ,"
                    cmd = cmd & "name varchar (60) NULL ,"
                    cmd = cmd & "sortname varchar (30) NULL ,"
                    cmd = cmd & "keyfilenumber char (2) NOT NULL ,"
                    ' BIOSPOUSE uses bare numeric for keyfiletime, addrkey and every address key,
                    ' as BIOGRAPHIC does, while BIORELATIONS spells (13,0) for the same columns.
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
                    ' jobsstatus_value sits among the jobs2 columns but has no 2 in its name,
                    ' unlike jobs2occupation_value next to it. Writers must use the name as
                    ' written.
                    cmd = cmd & "jobsstatus_value varchar (65) NULL ,"
                    cmd = cmd & "jobs2occupation_value varchar (65) NULL ,"
                    cmd = cmd & "spouseid varchar (10) NULL ,"
                    cmd = cmd & "spousetitle varchar (30) NULL ,"
                    cmd = cmd & "spousenamelast varchar (55) NULL ,"
                    cmd = cmd & "spousenamefirst varchar (30) NULL ,"
                    cmd = cmd & "spousenamemiddle varchar (30) NULL ,"
                    cmd = cmd & "spousenamesuffix varchar (30) NULL ,"
                    ' The spouse core columns mirror the record's own core columns with a spouse
                    ' prefix. However, spouseconstituenttype_code is nullable varchar(6), while
                    ' the record's own coreconstituenttype_code is NOT NULL char(6).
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
                    ' spousejobsoccupation holds a six-character code, like the other _code
                    ' columns, even though its name has no _code suffix.
                    cmd = cmd & "spousejobsoccupation varchar (6) NULL ,"
                    cmd = cmd & "spousematchratio varchar (3) NULL,"
                    cmd = cmd & "column_decrypt " & str_varchar & "(20)   NULL "
                    cmd = cmd & ")"
                    cmd = cmd & str_tablespreports
                Case 109
                    ' Unlike most workfiles, COMPARISON has no total columns, and grouptag and
                    ' combine are nullable. coreprefschool_code, coreparentschool_code,
                    ' coreconstituenttype_code and corecfae are NOT NULL char(6), so every row
                    ' must supply them.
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
                    ' giftkey is bare numeric and nullable in COMPARISON, while FINANCIAL declares
                    ' it numeric(13, 0) NOT NULL.
                    cmd = cmd & "giftkey numeric NULL ,"
                    cmd = cmd & "giftcampaign_code varchar (6) NULL ,"
                    cmd = cmd & "giftrestriction_code varchar (6) NULL ,"
                    cmd = cmd & "giftsolicitation_code varchar (6) NULL ,"
                    cmd = cmd & "gifttransactiontype_code varchar (6) NULL ,"
                    cmd = cmd & "giftconstituenttype_code varchar (6) NULL ,"
                    ' The four gift amounts here are nullable money, while FINANCIAL declares the
                    ' same amounts NOT NULL. A comparison row may therefore carry no gift at all.
                    cmd = cmd & "giftamount money NULL ,"
                    cmd = cmd & "giftamountpledged money NULL ,"
                    cmd = cmd & "giftnetpresentvalue money NULL ,"
                    cmd = cmd & "giftassetamount money NULL ,"
                    ' giftaccountnumber is 20 wide here and in FINANCIAL, but DAILY holds the
                    ' account number in giftacctno, 30 wide. A value over 20 characters fits only
                    ' DAILY.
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
                    ' giftaccount_name and giftaccount_sort are 65 wide, the same width as the
                    ' _value columns around them.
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
                    ' Each of the two groups, _A and _B, has its own min and max process and
                    ' effective dates.
                    cmd = cmd & "maxprocdate_A datetime NULL,"
                    ' Each group's eight date bounds are nullable, so a group with no gifts can
                    ' leave all four of its dates empty.
                    cmd = cmd & "minprocdate_A datetime NULL,"
                    cmd = cmd & "maxeffdate_A datetime NULL,"
                    cmd = cmd & "mineffdate_A datetime NULL,"
                    cmd = cmd & "maxprocdate_B datetime NULL,"
                    cmd = cmd & "minprocdate_B datetime NULL,"
                    cmd = cmd & "maxeffdate_B datetime NULL,"
                    cmd = cmd & "mineffdate_B datetime NULL,"
                    ' The state, region and district codes are six characters, like every other
                    ' code here. seladdresszip_code is 15 wide, matching the zipcode columns of
                    ' the other tables despite its different spelling.
                    cmd = cmd & "seladdressstate_code varchar (6) NULL ,"
                    cmd = cmd & "seladdressregion_code varchar (6) NULL ,"
                    cmd = cmd & "seladdressdistrict_code varchar (6) NULL ,"
                    cmd = cmd & "seladdresszip_code varchar (15) NULL ,"
                    cmd = cmd & "seladdressstate_value varchar (65) NULL ,"
                    cmd = cmd & "seladdressregion_value varchar (65) NULL ,"
                    cmd = cmd & "seladdressdistrict_value varchar (65) NULL ,"
                    ' seladdresscounty_value is 30 wide, where every other _value column in this
                    ' table is 65.
                    cmd = cmd & "seladdresscounty_value varchar (30) NULL,"
                    cmd = cmd & "column_decrypt " & str_varchar & "(20)   NULL "
                    cmd = cmd & ")"
                    cmd = cmd & str_tablespreports
                Case 110
                    ' DAILY has no keyfilenumber or keyfiletime, so unlike the other workfiles it
                    ' is not keyed on those columns.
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
                    ' giftkey and the other gift keys in DAILY are bare numeric and nullable. A
                    ' row can therefore exist with totals but no gift data.
                    cmd = cmd & "giftkey numeric NULL ,"
                    cmd = cmd & "giftcampaign_code varchar (6) NULL ,"
                    cmd = cmd & "giftcampyr varchar (4) NULL ,"
                    cmd = cmd & "giftrestriction_code varchar (6) NULL ,"
                    cmd = cmd & "giftsolicitation_code varchar (6) NULL ,"
                    cmd = cmd & "gifttype_code varchar (6) NULL ,"
                    cmd = cmd & "giftamount money NULL ,"
                    ' giftjntamt, giftamtplg, giftnetpv and giftasset are DAILY's short names for
                    ' the joint, pledged, net present value and asset amounts. All are nullable
                    ' money.
                    cmd = cmd & "giftjntamt money NULL ,"
                    cmd = cmd & "giftamtplg money NULL ,"
                    cmd = cmd & "giftnetpv money NULL ,"
                    cmd = cmd & "giftasset money NULL ,"
                    ' giftacctno is 30 wide, wider than giftaccountnumber in COMPARISON and
                    ' FINANCIAL. A number longer than 20 characters fits here but not there.
                    cmd = cmd & "giftacctno varchar (30) NULL ,"
                    cmd = cmd & "giftacctid varchar (10) NULL ,"
                    cmd = cmd & "giftacctnt varchar (1) NULL ,"
                    cmd = cmd & "giftprocdt datetime NULL ,"
                    cmd = cmd & "gifteffdat datetime NULL ,"
                    ' DAILY abbreviates the link keys as giftplgkey, giftjntkey, giftmtchky and
                    ' gifthnrkey, where FINANCIAL spells them giftpledge_key and so on and makes
                    ' them NOT NULL. Here they are nullable.
                    cmd = cmd & "giftplgkey numeric NULL ,"
                    cmd = cmd & "giftjntkey numeric NULL ,"
                    cmd = cmd & "giftmtchky numeric NULL ,"
                    cmd = cmd & "gifthnrkey numeric NULL ,"
                    cmd = cmd & "gifttender_code varchar (6) NULL ,"
                    ' gifttrnum is int here, while FINANCIAL stores the transaction number as
                    ' numeric(10,0).
                    cmd = cmd & "gifttrnum int NULL ,"
                    cmd = cmd & "giftbatch varchar (10) NULL ,"
                    cmd = cmd & "giftuserid varchar (30) NULL ,"
                    cmd = cmd & "giftanon varchar (1) NULL ,"
                    cmd = cmd & "coreprefyr varchar (4) NULL ,"
                    ' DAILY names this column coreconstituent_code rather than
                    ' coreconstituenttype_code. Apart from the five totals, it is the only NOT
                    ' NULL column in the table.
                    cmd = cmd & "coreconstituent_code char (6) NOT NULL ,"
                    cmd = cmd & "coresex varchar (1) NULL ,"
                    cmd = cmd & "giftcampaign_value varchar (65) NULL ,"
                    cmd = cmd & "giftrestriction_value varchar (65) NULL ,"
                    cmd = cmd & "giftsolicitation_value varchar (65) NULL ,"
                    cmd = cmd & "gifttender_value varchar (65) NULL ,"
                    cmd = cmd & "gifttype_value varchar (65) NULL ,"
                    ' The card type is a six-character code, the card number up to 16 characters,
                    ' and the expiry year and month are four- and two-character text rather than a
                    ' date.
                    cmd = cmd & "credcctype varchar (6) NULL ,"
                    cmd = cmd & "credccnum varchar (16) NULL ,"
                    cmd = cmd & "credexpyr varchar (4) NULL ,"
                    cmd = cmd & "credexpmn varchar (2) NULL ,"
                    ' The quid block holds one item per row: a numeric key, a six-character item
                    ' code with its 65-wide value text, and a money value.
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
                    ' The dept block is a second name and address with its own prefix. deptzipcod
                    ' and deptforign are spelled as shown, so writers must match them exactly.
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
                    ' Batch_AMT1 and Batch_AMT2 are nullable money. They are the only names in
                    ' this table written in mixed case.
                    cmd = cmd & "Batch_AMT1 money NULL ,"
                    cmd = cmd & "Batch_AMT2 money NULL ,"
                    cmd = cmd & "creditcardtype varchar (65) NULL ,"
                    ' The name parts use the same widths as elsewhere: title, first, middle and
                    ' suffix 30, last 55.
                    cmd = cmd & "nametitle varchar (30) NULL ,"
                    cmd = cmd & "namefirst varchar (30) NULL ,"
                    cmd = cmd & "namemiddle varchar (30) NULL ,"
                    cmd = cmd & "namelast varchar (55) NULL ,"
                    cmd = cmd & "namesuffix varchar (30) NULL ,"
                    cmd = cmd & "spouseid varchar (10) NULL,"
                    cmd = cmd & "column_decrypt " & str_varchar & "(20)   NULL "
                    cmd = cmd & ")"
                    cmd = cmd & str_tablespreports
                Case 111
                    ' In FINANCIAL most gift columns are NOT NULL, including all four link keys
                    ' and every amount, so a row with no pledge, joint, match or honor gift must
                    ' still carry a value in each.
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
                    ' FINANCIAL gives giftkey an explicit (13, 0) and NOT NULL, unlike the bare
                    ' nullable numeric in COMPARISON and DAILY.
                    cmd = cmd & "giftkey numeric(13, 0) NOT NULL ,"
                    ' The gift code columns here are NOT NULL char(6), where COMPARISON and DAILY
                    ' use nullable varchar(6). A shorter code is stored padded with blanks to six
                    ' characters.
                    cmd = cmd & "giftcampaign_code char (6) NOT NULL ,"
                    cmd = cmd & "giftcampaign_year varchar (4) NULL ,"
                    cmd = cmd & "giftrestriction_code char (6) NOT NULL ,"
                    cmd = cmd & "giftsolicitation_code char (6) NOT NULL ,"
                    cmd = cmd & "gifttype_code char (6) NOT NULL ,"
                    cmd = cmd & "giftamount money NOT NULL ,"
                    ' giftjointamount is NOT NULL like the other amounts, so a gift with no joint
                    ' part still needs a value such as 0 here.
                    cmd = cmd & "giftjointamount money NOT NULL ,"
                    cmd = cmd & "giftamountpledged money NOT NULL ,"
                    cmd = cmd & "giftnetpresentvalue money NOT NULL ,"
                    cmd = cmd & "giftassetamount money NOT NULL ,"
                    cmd = cmd & "giftaccountnumber varchar (20) NULL ,"
                    ' giftaccountid is ten characters, the id width used throughout, and
                    ' giftaccountnotify is one character.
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
                    ' numeric(10,0) holds up to 9,999,999,999.
                    cmd = cmd & "gifttransactionnumber numeric(10, 0) NOT NULL ,"
                    ' giftbatchnumber is NOT NULL char(10) here, while DAILY stores the batch as
                    ' nullable varchar(10) named giftbatch.
                    cmd = cmd & "giftbatchnumber char (10) NOT NULL ,"
                    cmd = cmd & "giftuserid varchar (30) NULL ,"
                    cmd = cmd & "giftanonymous_flag varchar (1) NULL ,"
                    cmd = cmd & "giftconstituenttype_code char (6) NOT NULL ,"
                    ' giftaccountcfae is a one-character nullable field. COMPARISON's corecfae and
                    ' MAILINGS' corecfae_code are NOT NULL char(6) instead.
                    cmd = cmd & "giftaccountcfae varchar (1) NULL ,"
                    cmd = cmd & "giftaccountgoal_code char (6) NOT NULL ,"
                    cmd = cmd & "giftclassification1_code char (6) NOT NULL ,"
                    cmd = cmd & "corepreferredyear varchar (4) NULL ,"
                    cmd = cmd & "coreconstituenttype_code char (6) NOT NULL ,"
                    cmd = cmd & "coresex varchar (1) NULL ,"
                    cmd = cmd & "giftcampaign_value varchar (65) NULL ,"
                    cmd = cmd & "giftrestriction_value varchar (65) NULL ,"
                    cmd = cmd & "giftsolicitation_value varchar (65) NULL ,"
                    ' giftsolicitation_pieces is bare numeric and giftsolicitation_cost is money;
                    ' both are nullable.
                    cmd = cmd & "giftsolicitation_pieces numeric NULL ,"
                    cmd = cmd & "giftsolicitation_cost money NULL ,"
                    ' The two solicitation dates are nullable datetimes. giftprocessdate and
                    ' gifteffectivedate above are nullable too, even though most gift columns here
                    ' are NOT NULL.
                    cmd = cmd & "giftsolicitationlast_date datetime NULL ,"
                    cmd = cmd & "giftsolicitationdate datetime NULL ,"
                    cmd = cmd & "gifttype_value varchar (65) NULL ,"
                    cmd = cmd & "gifttender_value varchar (65) NULL ,"
                    ' This value column is 65 wide, like the other _value columns here.
                    cmd = cmd & "giftconstituenttype_value varchar (65) NULL ,"
                    cmd = cmd & "giftclassification1_value varchar (65) NULL ,"
                    cmd = cmd & "giftaccountdivision_value varchar (65) NULL ,"
                    cmd = cmd & "giftaccountgoal_value varchar (65) NULL,"
                    cmd = cmd & "column_decrypt " & str_varchar & "(20)   NULL "
                    cmd = cmd & ")"
                    cmd = cmd & str_tablespreports
                Case 112
                    ' MAILINGS has one address block with no number suffix, and fifteen money
                    ' totals, all NOT NULL.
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
                    ' MAILINGS names its address key addresskey and has no addrkey column. Code
                    ' that fills addrkey in the other workfiles must use addresskey here.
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
                    ' addressphone holds 30 characters, the same as the phone columns in the BIO
                    ' tables under a different name.
                    cmd = cmd & "addressphone varchar (30) NULL ,"
                    cmd = cmd & "addresslinkjob_key numeric NULL ,"
                    cmd = cmd & "addresscarrierroute varchar (6) NULL ,"
                    cmd = cmd & "coreprefyear varchar (4) NULL ,"
                    cmd = cmd & "coreparentprefyear varchar (4) NULL ,"
                    cmd = cmd & "coreconstituenttype_code char (6) NOT NULL ,"
                    ' corecfae_code is NOT NULL char(6), like COMPARISON's corecfae, so every
                    ' mailing row must carry it.
                    cmd = cmd & "corecfae_code char (6) NOT NULL ,"
                    ' The job company name is 55 wide and the title 50, matching jobscompanyname
                    ' and jobstitle in BIOJOBS.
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
                Case 113
                    ' NAMELIST reverses the usual nullability: keyfilenumber may be null, but
                    ' keyfiletime and addrkey are NOT NULL and must be supplied.
                    cmd = "create table NAMELIST ("
                    cmd = cmd & "id_number  char (10) NULL ,"
                    cmd = cmd & "name varchar (60) NULL ,"
                    cmd = cmd & "sortname varchar (30) NULL ,"
                    ' salutation is 60 wide here, as in GENERIC, but 50 in COMPARISON, FINANCIAL,
                    ' MAILINGS and PHONENUM. A 55-character salutation fits NAMELIST but not
                    ' those.
                    cmd = cmd & "salutation varchar (60) NULL ,"
                    ' keyfilenumber is varchar(2) here against char(2) elsewhere, so a
                    ' one-character value is stored without a trailing blank.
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
                    ' seljobstitle is 55 wide here but 50 in BIOGRAPHIC, so a title of 51 to 55
                    ' characters fits NAMELIST only.
                    cmd = cmd & "seljobstitle varchar (55) NULL ,"
                    cmd = cmd & "seladdressplace_value varchar (65) NULL ,"
                    cmd = cmd & "seladdresscountry_value varchar (65) NULL ,"
                    cmd = cmd & "seladdresslocator_value varchar (65) NULL ,"
                    cmd = cmd & "seladdresstype_value varchar (65) NULL ,"
                    ' The name columns hold one name per row: a six-character type code, then last
                    ' 55, and first, middle, suffix, title and sort name 30 each.
                    cmd = cmd & "nametype varchar (6) NULL ,"
                    cmd = cmd & "namelast varchar (55) NULL ,"
                    cmd = cmd & "namefirst varchar (30) NULL ,"
                    cmd = cmd & "namemiddle varchar (30) NULL ,"
                    cmd = cmd & "namesuffix varchar (30) NULL ,"
                    cmd = cmd & "nametitle varchar (30) NULL ,"
                    cmd = cmd & "namesortby varchar (30) NULL ,"
                    ' namedeceased_flag is one nullable character and is the last column before
                    ' column_decrypt.
                    cmd = cmd & "namedeceased_flag varchar (1) NULL,"
                    cmd = cmd & "column_decrypt " & str_varchar & "(20)   NULL "
                    cmd = cmd & ")"
                    cmd = cmd & str_tablespreports
                Case 114
                    ' PHONENUM holds one phone row per record next to two address blocks;
                    ' phonenumber is 70 wide and phonenumbercomment 255.
                    cmd = "create table PHONENUM ("
                    cmd = cmd & "id_number  char (10) NULL ,"
                    cmd = cmd & "name varchar (60) NULL ,"
                    cmd = cmd & "sortname varchar (30) NULL ,"
                    cmd = cmd & "salutation varchar (50) NULL ,"
                    cmd = cmd & "keyfilenumber char (2) NOT NULL ,"
                    cmd = cmd & "keyfiletime numeric (13,0) NULL ,"
                    cmd = cmd & "addrkey numeric (13,0) NULL ,"
                    cmd = cmd & "coreprefyear varchar (4) NULL ,"
                    ' PHONENUM's core columns are all nullable, including the constituent type
                    ' code, unlike the BIO tables.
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
                    ' PHONENUM gives both address blocks locator_value and type_value columns,
                    ' which the BIO tables leave out of their numbered blocks.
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
                    ' phonenumber_key is (13,0) like the other keys here. The phone number itself
                    ' is 70 wide and the time zone a three-character text field.
                    cmd = cmd & "phonenumber_key numeric (13,0) NULL ,"
                    cmd = cmd & "phonenumber varchar (70) NULL ,"
                    cmd = cmd & "phonenumbertype_code varchar (6) NULL ,"
                    cmd = cmd & "phonenumberrestriction_code varchar (6) NULL ,"
                    cmd = cmd & "phonenumbertimezone varchar (3) NULL ,"
                    cmd = cmd & "phonenumbersource_code varchar (6) NULL ,"
                    cmd = cmd & "phonenumbercomment varchar (255) NULL ,"
                    cmd = cmd & "phonenumbertype_value varchar (65) NULL ,"
                    cmd = cmd & "phonenumberrestriction_value varchar (65) NULL,"
                    cmd = cmd & "column_decrypt " & str_varchar & "(20)   NULL "
                    cmd = cmd & ")"
                    cmd = cmd & str_tablespreports
            End Select
            ' Only SQL_ERROR counts as failure; SQL_SUCCESS_WITH_INFO and other return codes are
            ' treated as success. On error the driver message is shown through DescribeError and
            ' the function returns.
            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then
                ' DescribeError receives both the connection and the statement handle. It runs
                ' before anything else reuses ghstmt, while the failed call's diagnostics are
                ' still on that handle.
                Call DescribeError(ghdbc, ghstmt)
                ' The label sits directly before End Function, so this jump simply ends the call.
                ' The function's Short result is never assigned, so the caller gets 0 whether the
                ' CREATE worked or not.
                GoTo Continue_Renamed
            End If
        End If
Continue_Renamed:
    End Function

    ''' <summary>
    ''' Creates memory_definitions under the millreports prefix. The name is joined with no dot, so
    ''' millreports must already include any owner or database qualifier and its separator.
    ''' </summary>
    Public Function memory_definitions_create(ByRef ctype_Renamed As Short) As Short
        ' The configuration tables below are created under the millreports prefix and end with
        ' str_tablespdata. The workfiles above have no prefix and end with str_tablespreports.
        If ctype_Renamed = 0 Then
            cmd = "create table " & millreports & "memory_definitions ("
            ' Char columns are blank-padded to their full width, so values read back from field1
            ' come back 50 characters long.
            cmd = cmd & "field1      char(50) not null,"
            ' Only field1 through field3 are not null, so an insert must supply at least those
            ' three; field4 to field10 may be left out.
            cmd = cmd & "field2      int      not null,"
            cmd = cmd & "field3      char(30) not null,"
            cmd = cmd & "field4      char(30) null,"
            cmd = cmd & "field5      char(30) null,"
            cmd = cmd & "field6      char(30) null,"
            cmd = cmd & "field7      char(30) null,"
            cmd = cmd & "field8      char(30) null,"
            cmd = cmd & "field9      char(30) null,"
            cmd = cmd & "field10     char(30) null"
            cmd = cmd & ")"
            ' str_tablespdata is appended after the closing parenthesis in the same way
            ' str_tablespreports is for the workfiles. Its text has to be a valid trailing clause
            ' on the platform in use.
            cmd = cmd & str_tablespdata
            ' No rows are inserted after this CREATE, so memory_definitions starts empty.
            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then
                Call DescribeError(ghdbc, ghstmt)
                GoTo Continue_Renamed
            End If
        End If
Continue_Renamed:
    End Function

    ''' <summary>
    ''' Creates memory_field_definitions and, when that succeeds, loads default report options for
    ''' every user.
    ''' </summary>
    Public Function memory_field_definitions_create(ByRef ctype_Renamed As Short) As Short

        If ctype_Renamed = 0 Then
            cmd = "create table " & millreports & "memory_field_definitions ("
            ' SQL keywords are not case-sensitive, so Char and Not here mean the same as char and
            ' not in the other fragments.
            cmd = cmd & "field1      Char(50) not null,"
            cmd = cmd & "field2      int      not null,"
            cmd = cmd & "field3      Char(30) Not null,"
            cmd = cmd & "field4      Char(30) Not null,"
            ' Every column except field7 is not null, so an insert must supply field1 to field6
            ' and field8.
            cmd = cmd & "field5      int      not null,"
            cmd = cmd & "field6      Char(30) Not null,"
            cmd = cmd & "field7      char(30)     null,"
            ' 4000 is the largest standard varchar2 length on Oracle, so field8 cannot be widened
            ' in this form on that platform.
            cmd = cmd & "field8      " & str_varchar & "(4000) Not null"
            cmd = cmd & ")"
            cmd = cmd & str_tablespdata
            ' If this CREATE fails, for example because the table already exists,
            ' report_options_populate is not called from here.
            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then
                Call DescribeError(ghdbc, ghstmt)
            Else
                Dim report_path As String
                ' After memory_field_definitions is created this also fills report_options. That
                ' insert needs report_options and userlist to exist already; if they don't,
                ' DescribeError reports the failed insert.
                report_path = get_report_path()
                ' report_path is passed by value. When report_options_populate swaps an empty path
                ' for its default, this local variable keeps its original text.
                Call report_options_populate(report_path)
            End If
        End If
    End Function

    ''' <summary>
    ''' Creates the per-user report_options table and loads default options for every user in
    ''' userlist. Every column except default_UNC, default_queue, default_printer and new_ocd_users
    ''' is not null.
    ''' </summary>
    Public Function report_options_create(ByRef ctype_Renamed As Short) As Short

        If ctype_Renamed = 0 Then
            cmd = "create table " & millreports & "report_options ("
            ' userid is char(30), so a user name is stored padded with blanks to 30 characters.
            ' report_options_populate fills it from userlist.user_name.
            cmd = cmd & "userid              char(30) not null,"
            cmd = cmd & "table_codes         char(1) not null,"
            cmd = cmd & "destination         char(1) not null,"
            cmd = cmd & "print_criteria      char(1) not null,"
            cmd = cmd & "save_export         char(1) not null,"
            cmd = cmd & "default_to_name     char(1) not null,"
            cmd = cmd & "warn_on_overwrite   char(1) not null,"
            cmd = cmd & "format_names        char(1) not null,"
            cmd = cmd & "construct_sal       char(1) not null,"
            ' salutation_code and formatted_name_type are six characters wide;
            ' report_options_populate stores a single space in each.
            cmd = cmd & "salutation_code     char(6) not null,"
            cmd = cmd & "formatted_name_type char(6) not null,"
            cmd = cmd & "password_protect    char(1) not null,"
            cmd = cmd & "deceased            char(1) not null,"
            cmd = cmd & "accounting_method   char(1) not null,"
            cmd = cmd & "spouse_name         char(1) not null,"
            cmd = cmd & "duplicates          char(1) not null,"
            cmd = cmd & "address_override    char(1) not null,"
            cmd = cmd & "home_address_type   char(6) not null,"
            cmd = cmd & "business_address_type   char(6) not null,"
            ' workfile_format is char(2), and report_options_populate stores '0' in it, so on a
            ' blank-padding platform it reads back as '0' followed by a blank.
            cmd = cmd & "workfile_format     char(2) not null,"
            cmd = cmd & "remove_spouses      char(1) not null,"
            ' report_path is char(128), the same width as default_UNC; paths sent through
            ' report_options_populate must fit in it.
            cmd = cmd & "report_path         char(128) not null,"
            ' report_options_populate sets output_list to 'F' and export_format to '0' for every
            ' new user.
            cmd = cmd & "output_list         char(1) not null,"
            ' command_line is 50 characters and not null; report_options_populate gives it a
            ' single space.
            cmd = cmd & "command_line        char(50) not null,"
            cmd = cmd & "export_format       char(1)  not null,"
            cmd = cmd & "delimited_export_format char(1) not null,"
            ' default_UNC accepts null, but report_options_populate still stores a single space in
            ' it for every new user.
            cmd = cmd & "default_UNC         char(128)   null,"
            cmd = cmd & "allow_copypaste     char(1)     not null,"
            cmd = cmd & "default_queue       " & str_varchar & "(30)   null,"
            cmd = cmd & "default_printer     " & str_varchar & "(256)   null,"
            ' The leading space inside this fragment is only whitespace in the SQL.
            ' report_options_populate stores 'Y' in new_ocd_users for each new user.
            cmd = cmd & " new_ocd_users      char(1)                   null"
            cmd = cmd & ")"
            cmd = cmd & str_tablespdata
            ' When this CREATE fails, the populate step below is skipped and users get no rows
            ' from this call.
            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then
                Call DescribeError(ghdbc, ghstmt)
            Else
                Dim report_path As String
                ' Defaults are loaded only right after report_options is created; rerunning
                ' against an existing table skips this branch entirely.
                report_path = get_report_path()
                ' Populate inserts only users with no report_options row yet. Calling it both here
                ' and from memory_field_definitions_create leaves each user with one row, not two.
                Call report_options_populate(report_path)
            End If
        End If
    End Function

    ''' <summary>
    ''' Creates report_parameters and seeds it with the workfile-name parameter.
    ''' </summary>
    Public Function report_parameters_create(ByRef ctype_Renamed As Short) As Short
        If ctype_Renamed = 0 Then
            cmd = "create table " & millreports & "report_parameters ("
            ' parameter_name is char(45), so the seed value 'Custom Workfile Name' is stored
            ' padded with blanks to 45 characters.
            cmd = cmd & "parameter_name      char(45)  not null,"
            cmd = cmd & "default_value       char(50)  not null,"
            cmd = cmd & "prompt_user         char(1)   not null,"
            ' prompt_text allows 120 characters; the seed prompt is well inside that.
            cmd = cmd & "prompt_text         char(120) not null,"
            cmd = cmd & "lookup_table        char(30)  not null,"
            ' special_type and default_update are one character each; the seed row gives them 'W'
            ' and 'N'.
            cmd = cmd & "special_type        char(1)   not null,"
            cmd = cmd & "default_update      char(1)   not null"
            cmd = cmd & ")"
            cmd = cmd & str_tablespdata
            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then
                Call DescribeError(ghdbc, ghstmt)
            Else
                ' The seed row goes in only when the CREATE just succeeded, so each new table gets
                ' exactly one 'Custom Workfile Name' row and a rerun against an existing table
                ' adds none. The column list ends in ")" and the next fragment starts with
                ' "values", so no separating space is needed.
                cmd = "insert into " & millreports & "report_parameters (parameter_name, default_value, prompt_user, prompt_text, lookup_table, special_type, default_update)"
                ' The default value 'GENERIC' is the name of the workfile table that
                ' export_tables_create builds for filenum 103. lookup_table gets a single space
                ' because the column is not null.
                cmd = cmd & "values ('Custom Workfile Name', 'GENERIC', 'Y', 'Enter workfile name Crystal is looking for', ' ', 'W', 'N')"
                ' If the seed insert fails, the table stays empty. DescribeError reports the
                ' failure and nothing retries.
                If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then
                    Call DescribeError(ghdbc, ghstmt)
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Creates report_agent. Nothing is inserted here.
    ''' </summary>
    Public Function report_agent_create(ByRef ctype_Renamed As Short) As Short

        If ctype_Renamed = 0 Then
            cmd = "create table " & millreports & "report_agent ("
            ' The str_identity text sits between the type and "not null", so it must be a column
            ' attribute that is valid in that position on the platform in use. agentkey is
            ' generated by the database, and inserts should leave it out.
            cmd = cmd & "agentkey        " & str_numeric & "(13,0) " & str_identity & " not null,"
            ' agentreport is 50 wide, the same as report_name in report_descripts and
            ' express_reports.
            cmd = cmd & "agentreport     " & str_varchar & "(50)   not null,"
            ' agentqqq holds up to 2500 characters.
            cmd = cmd & "agentqqq        " & str_varchar & "(2500) not null,"
            ' agentcriteria and agentowner are 32 wide. agentqueue is 30, the same as
            ' report_options.default_queue and report_printers.queue_desc.
            cmd = cmd & "agentcriteria   " & str_varchar & "(32)   not null,"
            cmd = cmd & "agentowner      " & str_varchar & "(32)   not null,"
            cmd = cmd & "agentqueue      " & str_varchar & "(30)   not null"
            cmd = cmd & ")"
            cmd = cmd & str_tablespdata
            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then
                Call DescribeError(ghdbc, ghstmt)
            End If
        End If

    End Function

    ''' <summary>
    ''' Creates report_servers, listing the server, database and millreports name for each report
    ''' server. report_workdb is the only nullable column.
    ''' </summary>
    Public Function report_servers_create(ByRef ctype_Renamed As Short) As Short

        If ctype_Renamed = 0 Then
            cmd = "create table " & millreports & "report_servers ("
            cmd = cmd & "server_desc         " & str_varchar & "(30)  not null,"
            cmd = cmd & "report_server       " & str_varchar & "(30)  not null,"
            ' report_path is 128 wide here, matching report_options.report_path.
            cmd = cmd & "report_path         " & str_varchar & "(128) not null,"
            cmd = cmd & "report_workdb       " & str_varchar & "(30)  null,"
            cmd = cmd & "report_database     " & str_varchar & "(30)  not null,"
            cmd = cmd & "report_millreports  " & str_varchar & "(30)  not null,"
            ' report_preview and server_type are one fixed character each and not null, so every
            ' server row needs both.
            cmd = cmd & "report_preview      char(1) not null,"
            cmd = cmd & "server_type         char(1) not null"
            cmd = cmd & ")"
            cmd = cmd & str_tablespdata
            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then
                Call DescribeError(ghdbc, ghstmt)
            End If
        End If
    End Function

    ''' <summary>
    ''' Creates report_criteria. Nothing is inserted here.
    ''' </summary>
    Public Function report_criteria_create(ByRef ctype_Renamed As Short) As Short

        If ctype_Renamed = 0 Then
            cmd = "create table " & millreports & "report_criteria ("
            cmd = cmd & "criteria_name       " & str_varchar & "(50)   not null,"
            cmd = cmd & "report_type         char(1)                   not null,"
            cmd = cmd & "criteria_type       char(1)                   not null,"
            cmd = cmd & "created_by          " & str_varchar & "(30)   not null,"
            ' created_date uses str_date, so its date type follows the platform. The same applies
            ' to modify_date in report_clipboard and the report date columns further down.
            cmd = cmd & "created_date        " & str_date & "      not null,"
            ' line_number is numeric(5,0), so it can go no higher than 99,999; each row's criteria
            ' text is at most 1250 characters.
            cmd = cmd & "line_number         " & str_numeric & "(5,0)  not null,"
            cmd = cmd & "criteria            " & str_varchar & "(1250) not null"
            cmd = cmd & ")"
            cmd = cmd & str_tablespdata
            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then
                Call DescribeError(ghdbc, ghstmt)
            End If
        End If

    End Function

    ''' <summary>
    ''' Creates report_clipboard, whose criteria column is the same 1250-character width as
    ''' report_criteria.criteria.
    ''' </summary>
    Public Function report_clipboard_create(ByRef ctype_Renamed As Short) As Short

        If ctype_Renamed = 0 Then
            ' The missing space before the parenthesis makes no difference; the SQL reads the
            ' table name and the column list the same way.
            cmd = "create table " & millreports & "report_clipboard("
            ' clipkey is generated in the same way as agentkey, so callers insert only userlogin,
            ' modify_date and criteria.
            cmd = cmd & "clipkey           " & str_numeric & "(13,0) " & str_identity & " not null,"
            cmd = cmd & "userlogin     " & str_varchar & "(30)   not null,"
            ' Every column except clipkey must be supplied, and clipkey comes from str_identity.
            cmd = cmd & "modify_date   " & str_date & "      not null,"
            cmd = cmd & "criteria      " & str_varchar & "(1250) not null"
            cmd = cmd & ")"
            cmd = cmd & str_tablespdata
            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then
                Call DescribeError(ghdbc, ghstmt)
            End If
        End If

    End Function

    ''' <summary>
    ''' Creates report_printers; every column is not null, and printer_path and printer_driver are
    ''' 256 wide, matching report_options.default_printer.
    ''' </summary>
    Public Function report_printers_create(Optional ByRef ctype_Renamed As Short = 0) As Short

        ' ctype_Renamed is Optional with a default of 0, so calling this with no argument creates
        ' the table.
        If ctype_Renamed = 0 Then
            cmd = "create table " & millreports & "report_printers ("
            cmd = cmd & "queue_desc          " & str_varchar & "(30)  not null,"
            cmd = cmd & "printer_desc        " & str_varchar & "(30)  not null,"
            cmd = cmd & "printer_path        " & str_varchar & "(256) not null,"
            ' printer_name is 90 wide, between the 30-wide descriptions and the 256-wide path and
            ' driver.
            cmd = cmd & "printer_name        " & str_varchar & "(90)  not null,"
            cmd = cmd & "printer_driver      " & str_varchar & "(256)  not null"
            cmd = cmd & ")"
            cmd = cmd & str_tablespdata
            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then
                Call DescribeError(ghdbc, ghstmt)
            End If
        End If
    End Function


    ''' <summary>
    ''' On the SQL Server path this switches the connection to millreports first, then creates
    ''' express_reports.
    ''' </summary>
    Public Function express_reports_create(ByRef ctype_Renamed As Short) As Short

        If ctype_Renamed = 0 Then
            ' When Option1(3) is not checked, no USE runs, and the table is created wherever the
            ' millreports prefix points.
            If Form1.DefInstance.Option1(3).Checked Then
                ' USE changes the current database for the whole connection, so every later
                ' statement on ghdbc, in this module and after it, runs in millreports until
                ' another USE.
                cmd = "use millreports"
                ' DoEvents lets the form process pending messages before the USE is sent.
                System.Windows.Forms.Application.DoEvents()
                If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then
                    Call DescribeError(ghdbc, ghstmt)
                    ' A failed USE jumps past the CREATE, so express_reports is not created in
                    ' whatever database the connection is still in.
                    GoTo Continue_Renamed
                Else
                    ' Option 0 of SQLFreeStmt closes the statement's cursor and discards pending
                    ' results, so the same ghstmt can run the next command.
                    retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                End If
            End If
            ' The first 23 columns match report_descripts column for column; this table ends with
            ' report_user and report_settings instead of report_format_name.
            cmd = "create table " & millreports & "express_reports ("
            cmd = cmd & "report_name         " & str_varchar & "(50) not null,"
            cmd = cmd & "report_table        " & str_varchar & "(30) not null,"
            cmd = cmd & "report_category     " & str_varchar & "(50) not null,"
            cmd = cmd & "report_owner        " & str_varchar & "(30) not null,"
            ' report_type is a single fixed character and not null, so every report row must set
            ' it.
            cmd = cmd & "report_type                         char(1) not null,"
            cmd = cmd & "report_created      " & str_date & " null,"
            cmd = cmd & "report_edit_date    " & str_date & " null,"
            cmd = cmd & "report_edit_user    " & str_varchar & "(30) null,"
            cmd = cmd & "report_run_date     " & str_date & " null,"
            ' report_run_user is not null even though report_run_date may be null, so a report
            ' that has never run still needs a run user value.
            cmd = cmd & "report_run_user     " & str_varchar & "(30) not null,"
            ' The timing and record-count columns are ten-character text, not numbers. A count up
            ' to 9,999,999,999 fits, but sorting them sorts as strings.
            cmd = cmd & "report_select_time  " & str_varchar & "(10) null,"
            cmd = cmd & "report_format_time  " & str_varchar & "(10) null,"
            cmd = cmd & "report_total_time   " & str_varchar & "(10) null,"
            cmd = cmd & "report_records      " & str_varchar & "(10) null,"
            cmd = cmd & "report_export_time  " & str_varchar & "(10) null,"
            cmd = cmd & "report_export_owner " & str_varchar & "(30) null,"
            cmd = cmd & "report_export_table " & str_varchar & "(30) null,"
            cmd = cmd & "report_export_dbase " & str_varchar & "(30) null,"
            ' report_groups and the four mgp and agp numbers are NOT NULL with no default, so
            ' every insert must give them.
            cmd = cmd & "report_groups       char(6)             NOT NULL,"
            cmd = cmd & "report_mgp1         " & str_numeric & "(10, 0)  NOT NULL,"
            cmd = cmd & "report_mgp2         " & str_numeric & "(10, 0)  NOT NULL,"
            cmd = cmd & "report_agp1         " & str_numeric & "(10, 0)  NOT NULL,"
            cmd = cmd & "report_agp2         " & str_numeric & "(10, 0)  NOT NULL,"
            ' report_descriptions holds up to 500 characters and may be null.
            cmd = cmd & "report_descriptions " & str_varchar & "(500) NULL,"
            cmd = cmd & "report_user     " & str_varchar & "(30) not null,"
            ' report_settings is capped at 4000 characters for the same reason as field8 in
            ' memory_field_definitions.
            cmd = cmd & "report_settings " & str_varchar & "(4000) NULL"
            cmd = cmd & ")"
            cmd = cmd & str_tablespdata
            ' No rows are inserted after this CREATE, so express_reports starts empty.
            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then
                Call DescribeError(ghdbc, ghstmt)
            End If
        End If
Continue_Renamed:
    End Function

    ''' <summary>
    ''' On the SQL Server path this switches to millreports, grants the role, creates
    ''' report_descripts, adds constraints, loads the stock report scripts and drops the constraints
    ''' again. On the Oracle path it creates the table and loads the Oracle scripts.
    ''' </summary>
    Public Function report_descripts_create(ByRef ctype_Renamed As Short) As Short

        If ctype_Renamed = 0 Then
            ' As in express_reports_create, a failed USE skips everything else in this function,
            ' including table creation and script loading.
            If Form1.DefInstance.Option1(3).Checked Then
                cmd = "use millreports"
                System.Windows.Forms.Application.DoEvents()
                If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then
                    Call DescribeError(ghdbc, ghstmt)
                    GoTo Continue_Renamed
                Else
                    ' The statement is closed after the USE, so ghstmt can take the next command.
                    retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
                End If
                ' This runs only after the USE above has succeeded, so the role membership is
                ' granted inside millreports rather than in the database the connection started
                ' in. A failure here is reported but does not stop the table from being created.
                cmd = "exec sp_addrolemember 'db_owner', 'millennium_admin'"
                ' DoEvents lets the form repaint before the role grant runs.
                System.Windows.Forms.Application.DoEvents()
                If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then
                    Call DescribeError(ghdbc, ghstmt)
                End If
                ' This runs whether or not the grant worked, so ghstmt starts the CREATE below
                ' with its cursor closed.
                retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
            End If
            ' The table is created even when Option1(3) is not checked. In that case no USE runs,
            ' and the millreports prefix alone decides where it goes.
            cmd = "create table " & millreports & "report_descripts ("
            cmd = cmd & "report_name         " & str_varchar & "(50) not null,"
            cmd = cmd & "report_table        " & str_varchar & "(30) not null,"
            cmd = cmd & "report_category     " & str_varchar & "(50) not null,"
            cmd = cmd & "report_owner        " & str_varchar & "(30) not null,"
            cmd = cmd & "report_type                         char(1) not null,"
            cmd = cmd & "report_created      " & str_date & " null,"
            cmd = cmd & "report_edit_date    " & str_date & " null,"
            cmd = cmd & "report_edit_user    " & str_varchar & "(30) null,"
            cmd = cmd & "report_run_date     " & str_date & " null,"
            cmd = cmd & "report_run_user     " & str_varchar & "(30) not null,"
            cmd = cmd & "report_select_time  " & str_varchar & "(10) null,"
            cmd = cmd & "report_format_time  " & str_varchar & "(10) null,"
            cmd = cmd & "report_total_time   " & str_varchar & "(10) null,"
            cmd = cmd & "report_records      " & str_varchar & "(10) null,"
            cmd = cmd & "report_export_time  " & str_varchar & "(10) null,"
            cmd = cmd & "report_export_owner " & str_varchar & "(30) null,"
            cmd = cmd & "report_export_table " & str_varchar & "(30) null,"
            cmd = cmd & "report_export_dbase " & str_varchar & "(30) null,"
            ' report_groups and the four mgp and agp numbers are NOT NULL here as in
            ' express_reports, so the stock scripts must give values for them.
            cmd = cmd & "report_groups       char(6)             NOT NULL,"
            cmd = cmd & "report_mgp1         " & str_numeric & "(10, 0)  NOT NULL,"
            cmd = cmd & "report_mgp2         " & str_numeric & "(10, 0)  NOT NULL,"
            cmd = cmd & "report_agp1         " & str_numeric & "(10, 0)  NOT NULL,"
            cmd = cmd & "report_agp2         " & str_numeric & "(10, 0)  NOT NULL,"
            cmd = cmd & "report_descriptions " & str_varchar & "(500) NULL,"
            ' report_format_name is the only column that sets this table apart from
            ' express_reports.
            cmd = cmd & "report_format_name  " & str_varchar & "(80) NULL"
            cmd = cmd & ")"
            cmd = cmd & str_tablespdata
            ' The constraints and stock report scripts are applied only when this CREATE succeeds,
            ' so rerunning against an existing table loads nothing.
            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then
                Call DescribeError(ghdbc, ghstmt)
            Else
                ' Constraints are put on report_descripts before the stock scripts are loaded, so
                ' the script inserts are checked against them.
                Call Form1.DefInstance.createconstraints(189, 2, "report_descripts")
                ' lfilename is reassigned before each call, so each script call gets only its own
                ' path.
                Dim lfilename As String
                ' Option1(3) is checked again here, and it picks the script set and runner to
                ' match the path taken above.
                If Form1.DefInstance.Option1(3).Checked Then
                    ' The scripts run one after another in this order from the SQL scripts folder
                    ' under homedir; a failing file does not stop the later ones. This list has
                    ' eleven files, and SPS Reports has no Oracle counterpart below.
                    lfilename = homedir & "\SQL scripts\SPS Reports.SQL"
                    ' Each path is homedir joined to a fixed folder and file name. If homedir is
                    ' empty, the path starts at the backslash, at the root of the current drive.
                    Call createscripts_sql(lfilename)
                    lfilename = homedir & "\SQL scripts\Bio Reports.SQL"
                    Call createscripts_sql(lfilename)
                    lfilename = homedir & "\SQL scripts\Comparison Reports.sql"
                    Call createscripts_sql(lfilename)
                    lfilename = homedir & "\SQL scripts\Daily Reports.SQL"
                    Call createscripts_sql(lfilename)
                    lfilename = homedir & "\SQL scripts\Events Reports.SQL"
                    Call createscripts_sql(lfilename)
                    lfilename = homedir & "\SQL scripts\Financial Reports.sql"
                    Call createscripts_sql(lfilename)
                    lfilename = homedir & "\SQL scripts\Mailing Reports.sql"
                    Call createscripts_sql(lfilename)
                    lfilename = homedir & "\SQL scripts\Membership Reports.sql"
                    Call createscripts_sql(lfilename)
                    lfilename = homedir & "\SQL scripts\Pledge Reports.sql"
                    Call createscripts_sql(lfilename)
                    lfilename = homedir & "\SQL scripts\Prospect Tracking Reports.SQL"
                    Call createscripts_sql(lfilename)
                    lfilename = homedir & "\SQL scripts\PDA Reports.SQL"
                    ' PDA Reports is the last script run on this path, so the constraints are
                    ' dropped only after it.
                    Call createscripts_sql(lfilename)
                    ' Only the SQL Server path drops the constraints again once all eleven scripts
                    ' have run; the Oracle path leaves them on the table.
                    Call drop_constraints("report_descripts", "D")
                Else
                    ' The Oracle scripts come from the Oraclescripts folder under homedir and are
                    ' run by createscripts_oracle rather than createscripts_sql. There are ten
                    ' files here.
                    lfilename = homedir & "\Oraclescripts\Oracle - Bio Reports.SQL"
                    ' Each Oracle file name carries the Oracle - prefix and is read from
                    ' Oraclescripts, not the SQL scripts folder.
                    Call createscripts_oracle(lfilename)
                    lfilename = homedir & "\Oraclescripts\Oracle - Comparison Reports.sql"
                    Call createscripts_oracle(lfilename)
                    lfilename = homedir & "\Oraclescripts\Oracle - Daily Reports.SQL"
                    Call createscripts_oracle(lfilename)
                    lfilename = homedir & "\Oraclescripts\Oracle - Events Reports.SQL"
                    Call createscripts_oracle(lfilename)
                    lfilename = homedir & "\Oraclescripts\Oracle - Financial Reports.sql"
                    Call createscripts_oracle(lfilename)
                    lfilename = homedir & "\Oraclescripts\Oracle - Mailing Reports.sql"
                    Call createscripts_oracle(lfilename)
                    lfilename = homedir & "\Oraclescripts\Oracle - Membership Reports.sql"
                    Call createscripts_oracle(lfilename)
                    lfilename = homedir & "\Oraclescripts\Oracle - Pledge Reports.sql"
                    Call createscripts_oracle(lfilename)
                    lfilename = homedir & "\Oraclescripts\Oracle - Prospect Tracking reports.sql"
                    Call createscripts_oracle(lfilename)
                    lfilename = homedir & "\Oraclescripts\Oracle - PDA Reports.SQL"
                    ' PDA Reports is the last Oracle script. No drop_constraints call follows it.
                    Call createscripts_oracle(lfilename)
                End If
                ' The status label is only cleared after a successful create and load; when CREATE
                ' TABLE fails, the label keeps whatever the earlier steps set.
                Form1.DefInstance.lblStatus.Text = " "
            End If
        End If
' The label sits directly before End Function, so the GoTo above leaves the status label
' unchanged.
Continue_Renamed:
    End Function

    ''' <summary>
    ''' Gives every user in userlist who has no report_options row one with default settings and the
    ''' given report path. It runs after report_options and memory_field_definitions are created,
    ''' and inserts nothing for users who already have a row.
    ''' </summary>
    Public Sub report_options_populate(ByVal v_report_path As String)

        ' The label is set before DoEvents so the new status shows while the insert runs.
        Form1.DefInstance.lblStatus.Text = "Populate report_options table"
        ' DoEvents lets the form paint the new label before the insert starts.
        System.Windows.Forms.Application.DoEvents()
        ' The comparison is a string comparison, so an empty path, or one whose first character
        ' sorts below "!" (for example a path that starts with a space), is swapped for the
        ' built-in default share path. The test is made before Trim, so a leading space is enough
        ' to trigger the default.
        If v_report_path < "!" Then
            ' v_report_path is ByVal, so this substitute path stays inside this routine and the
            ' caller's variable is unchanged.
            v_report_path = "\\IISPath\Formats\Bio"
        End If
        ' When Option1(3) is checked the SQL Server form is used, with the table named through
        ' millreports.. and a collation-safe comparison; otherwise the unqualified Oracle form
        ' below runs against whatever schema the connection is in.
        If Form1.DefInstance.Option1(3).Checked Then
            ' Each fragment ends in vbLf, so the statement goes to the server as several lines.
            ' The line breaks count as whitespace, keeping words such as the table name and the
            ' column list apart.
            cmd = "insert into millreports..report_options" & vbLf
            ' + and & both join text here because every operand is a String.
            cmd = cmd + "(userid, report_path, table_codes, destination, print_criteria," & vbLf
            cmd = cmd + " save_export, default_to_name, warn_on_overwrite, format_names, construct_sal, salutation_code," & vbLf
            cmd = cmd + " formatted_name_type, password_protect, deceased, accounting_method, spouse_name, duplicates," & vbLf
            cmd = cmd + " address_override, home_address_type, business_address_type, workfile_format, remove_spouses," & vbLf
            cmd = cmd + " output_list, command_line, export_format, delimited_export_format, default_UNC, allow_copypaste," & vbLf
            cmd = cmd + " default_queue, default_printer, new_ocd_users)" & vbLf
            ' Single quotes in the path are doubled so it can sit inside the SQL string literal;
            ' for example a share named O'Neil is sent as O''Neil. The trimmed, doubled text has
            ' to fit the char(128) report_path column.
            cmd = cmd + "select user_name,'" & Replace(Trim(v_report_path), "'", "''") & "', 'N','S','N'," & vbLf
            ' The values are positional and must stay in step with the 31 columns listed above.
            ' After userid and report_path come 29 literals, so table_codes gets 'N', destination
            ' 'S', home_address_type 'a', business_address_type 'b', and the last row fills
            ' output_list through new_ocd_users. Adding a column means adding a value in the same
            ' place in both branches.
            cmd = cmd + "  'N','N','N','1','N',' ',' ','N','N','1','1','N','1','a','b','0','0'," & vbLf
            ' default_queue and default_printer are the only nullable columns in this list and
            ' take the two empty literals; every not-null char column gets at least a single
            ' space.
            cmd = cmd + "  'F',' ','0',' ',' ','N','','','Y'" & vbLf
            ' Only users in userlist who have no report_options row yet get one, so rerunning this
            ' adds newcomers and never overwrites options a user already has.
            cmd = cmd + " from userlist where" & vbLf
            ' COLLATE DATABASE_DEFAULT lets user_name from the current database be compared with
            ' userid in millreports even when the two databases use different collations; without
            ' it SQL Server raises a collation conflict and no rows are inserted.
            cmd = cmd + " user_name COLLATE DATABASE_DEFAULT not in (select userid from millreports..report_options)"
            ' A failed insert is only reported. Any users not inserted get rows on the next call,
            ' because the NOT IN test still selects them.
            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then
                Call DescribeError(ghdbc, ghstmt)
            End If
        Else
            ' This form has no database qualifier, so report_options and userlist must both
            ' resolve in the connection's current schema.
            cmd = "insert into report_options" & vbLf
            cmd = cmd + "(userid, report_path, table_codes, destination, print_criteria," & vbLf
            cmd = cmd + " save_export, default_to_name, warn_on_overwrite, format_names, construct_sal, salutation_code," & vbLf
            cmd = cmd + " formatted_name_type, password_protect, deceased, accounting_method, spouse_name, duplicates," & vbLf
            cmd = cmd + " address_override, home_address_type, business_address_type, workfile_format, remove_spouses," & vbLf
            cmd = cmd + " output_list, command_line, export_format, delimited_export_format, default_UNC, allow_copypaste," & vbLf
            cmd = cmd + " default_queue, default_printer, new_ocd_users)" & vbLf
            cmd = cmd + "select user_name,'" & Replace(Trim(v_report_path), "'", "''") & "', 'N','S','N'," & vbLf
            cmd = cmd + "  'N','N','N','1','N',' ',' ','N','N','1','1','N','1','a','b','0','0'," & vbLf
            cmd = cmd + "  'F',' ','0',' ',' ','N','','','Y'" & vbLf
            cmd = cmd + " from userlist where" & vbLf
            ' userid is not null in report_options, so the NOT IN subquery never yields a null and
            ' users are compared normally. If userlist holds the same user_name twice, both rows
            ' pass the test, because it is checked against report_options as it stood before this
            ' insert.
            cmd = cmd + " user_name not in (select userid from report_options)"
            ' A failure here is reported the same way as on the SQL Server path, and nothing
            ' retries.
            If ODBC32.SQLExecDirect(ghstmt, cmd, Len(cmd)) = ODBC32.SQL_ERROR Then
                Call DescribeError(ghdbc, ghstmt)
            End If
        End If
        ' Lets the form repaint once the insert is done, whether it succeeded or failed.
        System.Windows.Forms.Application.DoEvents()
    End Sub
End Module
