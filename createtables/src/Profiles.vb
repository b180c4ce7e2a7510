' Builds and runs SQL CREATE TABLE statements for three tables, circles, circle_definition and
' receipts, over ODBC. Each routine appends column definitions to the shared cmd string and
' splices in the module-level type strings where the SQL type text must vary. It then appends the
' str_tablespdata storage suffix and sends the finished text through ODBC32.SQLExecDirect on the
' shared statement handle odbcutil.ghstmt. A return of -1 is passed to odbcutil.DescribeError. The
' type and storage strings must be assigned before any create routine runs, because they are read
' as the text is built. cmd and ghstmt are shared, so the routines must run one at a time, each
' closing the statement before the next reuses it.
Option Strict Off
Option Explicit On
Partial Module Profiles
    Public str_SQLNull As String
    Public str_OracleNull As String
    Public holdvalue As Short
    Public stopprog As Boolean
    Public filenum As Short
    Public numberofgroups As Short
    ''' <summary>
    ''' Fourteen distinct Short codes, consecutive from 0 to 13; adding a code without renumbering
    ''' keeps the existing values stable for any code that stores or compares them.
    ''' </summary>
    Public Const C_TABLE As Short = 0
    Public Const C_CHECK As Short = 1
    Public Const C_DEFAULT As Short = 2
    Public Const C_FKEYS As Short = 3
    Public Const C_INDEX As Short = 4
    Public Const C_TRIGGER As Short = 5
    Public Const C_PKEYS As Short = 6
    Public Const C_PROC As Short = 7
    Public Const C_DROPCHECK As Short = 8
    Public Const C_DROPDEFAULT As Short = 9
    Public Const C_DROPFKEY As Short = 10
    Public Const C_DROPINDEX As Short = 11
    Public Const C_DROPPKEYS As Short = 12
    Public Const C_VIEWS As Short = 13
    ''' <summary>
    ''' Module-private array with bounds 0 to 100 by 0 to 1, which gives 101 rows of two string
    ''' columns each.
    ''' </summary>
    Dim ltable(100, 1) As String
    ''' <summary>
    ''' The SQL type name for variable-length text; every text column below is written as
    ''' str_varchar followed by a length such as (30) or (255), so whatever this holds must accept a
    ''' parenthesised length.
    ''' </summary>
    Public str_varchar As String
    ''' <summary>
    ''' The exact-number type name, always followed by a precision and scale such as (13,0) or
    ''' (10,0) in the statements below.
    ''' </summary>
    Public str_numeric As String
    ''' <summary>
    ''' The date type name; unlike varchar and numeric it is used bare, with no length appended.
    ''' </summary>
    Public str_date As String
    ''' <summary>
    ''' The money type name, also used bare; every money column below relies on it carrying its own
    ''' precision.
    ''' </summary>
    Public str_money As String
    ''' <summary>
    ''' Text placed between the key column's type and "not null", so the generated key column's
    ''' value is supplied by whatever identity syntax this holds.
    ''' </summary>
    Public str_identity As String
    ''' <summary>
    ''' Appended after the closing parenthesis of every CREATE TABLE below, so it must be either a
    ''' clause that is valid there or nothing at all.
    ''' </summary>
    Public str_tablespdata As String
    Public str_tablespindex As String
    Public str_tablespreports As String
    Public millreports As String

    ''' <summary>
    ''' Creates the circles table with a single statement and then closes the shared statement
    ''' whether or not creation succeeded.
    ''' </summary>
    Public Sub circles_create()
        '**************************************************************************************************
        '   Create table CIRCLES for activity definitions.
        '**************************************************************************************************
        cmd = "create table circles("
        ' Worked example: if str_numeric held "numeric", this line adds " cirkey numeric(13,0)
        ' <identity text> not null," to cmd; the spaces around str_identity keep it from fusing
        ' with the precision or with "not null".
        cmd = cmd & " cirkey       " & str_numeric & "(13,0) " & str_identity & " not null,"
        cmd = cmd & " cirid        char(10)          not null    ,"
        cmd = cmd & " cirdoc       char(1)               null    ,"
        cmd = cmd & " cirdate      " & str_date & "      null    ,"
        cmd = cmd & " ciruserid    " & str_varchar & "(30)           null    ,"
        cmd = cmd & " cirugroup    char(1)               null    ,"
        ' circircle, cirtype, cirpositn, ciractive and cirsource are declared not null with no
        ' default, so any insert must supply them.
        cmd = cmd & " circircle    char(6)               not null,"
        cmd = cmd & " cirtype      char(6)               not null,"
        cmd = cmd & " cirpositn       char(6)               not null,"
        cmd = cmd & " ciractive       char(1)               not null,"
        cmd = cmd & " cirjoindt      " & str_date & "      null    ,"
        cmd = cmd & " cirenddt       " & str_date & "      null    ,"
        cmd = cmd & " cirsource       char(6)           not null,"
        cmd = cmd & " cirfnum         char(2)               null,"
        cmd = cmd & " circrdate       " & str_date & "              null,"
        cmd = cmd & " circruser       " & str_varchar & "(30)           null    ,"
        cmd = cmd & " circomm         " & str_varchar & "(4000)         null,"
        cmd = cmd & " cirdate1        " & str_date & "              null,"
        cmd = cmd & " cirdate2        " & str_date & "              null,"
        cmd = cmd & " cirmny1         " & str_money & "                 null,"
        cmd = cmd & " cirmny2         " & str_money & "                 null,"
        ' The space before "(10,0)" is harmless to SQL, so these lines produce the same column
        ' type as the unspaced ones further down.
        cmd = cmd & " cirnum1         " & str_numeric & " (10,0)        null,"
        cmd = cmd & " cirnum2         " & str_numeric & " (10,0)        null,"
        cmd = cmd & " ciryesno        char(1)           not null,"
        cmd = cmd & " cirlook1        char(6)               null,"
        cmd = cmd & " cirlook2        char(6)               null,"
        cmd = cmd & " cirlook3        char(6)               null,"
        cmd = cmd & " cirtext         " & str_varchar & " (255)         null,"
        ' These lines have no leading space, but the comma ending the previous fragment still
        ' separates the columns, e.g. "...(255) null,cirdate3 ...".
        cmd = cmd & "cirdate3    " & str_date & "   null,"
        cmd = cmd & "cirdate4    " & str_date & "   null,"
        cmd = cmd & "cirdate5    " & str_date & "   null,"
        cmd = cmd & "cirdate6    " & str_date & "   null,"
        cmd = cmd & "cirdate7    " & str_date & "   null,"
        cmd = cmd & "cirdate8    " & str_date & "   null,"
        cmd = cmd & "cirdate9    " & str_date & "   null,"
        cmd = cmd & "cirdte10    " & str_date & "   null,"
        cmd = cmd & "cirdte11    " & str_date & "   null,"
        cmd = cmd & "cirdte12    " & str_date & "   null,"
        cmd = cmd & "cirmny3     " & str_money & "   null,"
        cmd = cmd & "cirmny4     " & str_money & "   null,"
        cmd = cmd & "cirmny5     " & str_money & "   null,"
        cmd = cmd & "cirmny6     " & str_money & "   null,"
        cmd = cmd & "cirmny7     " & str_money & "   null,"
        cmd = cmd & "cirmny8     " & str_money & "   null,"
        cmd = cmd & "cirmny9     " & str_money & "   null,"
        cmd = cmd & "cirmny10    " & str_money & "   null,"
        cmd = cmd & "cirmny11    " & str_money & "   null,"
        cmd = cmd & "cirmny12    " & str_money & "   null,"
        cmd = cmd & "cirnum3     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "cirnum4     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "cirnum5     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "cirnum6     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "cirnum7     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "cirnum8     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "cirnum9     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "cirnum10    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "cirnum11    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "cirnum12    " & str_numeric & "(10,0)   null,"
        ' The ten one-character check columns are all not null without defaults, so every insert
        ' must provide all ten values.
        cmd = cmd & "circhk1     char(1)     not null,"
        cmd = cmd & "circhk2     char(1)     not null,"
        cmd = cmd & "circhk3     char(1)     not null,"
        cmd = cmd & "circhk4     char(1)     not null,"
        cmd = cmd & "circhk5     char(1)     not null,"
        cmd = cmd & "circhk6     char(1)     not null,"
        cmd = cmd & "circhk7     char(1)     not null,"
        cmd = cmd & "circhk8     char(1)     not null,"
        cmd = cmd & "circhk9     char(1)     not null,"
        cmd = cmd & "circhk10    char(1)     not null,"
        cmd = cmd & "cirtxt1     " & str_varchar & "(255)   null,"
        cmd = cmd & "cirtxt2     " & str_varchar & "(255)   null,"
        cmd = cmd & "cirtxt3     " & str_varchar & "(255)   null,"
        cmd = cmd & "cirtxt4     " & str_varchar & "(255)   null,"
        cmd = cmd & "cirtxt5     " & str_varchar & "(255)   null,"
        ' The last column has no trailing comma; adding a column after it means adding a comma
        ' here first, or the statement fails to parse.
        cmd = cmd & "circircnm   " & str_varchar & "(65)    null"
        cmd = cmd & " ) "
        ' The storage suffix comes after " ) ", so the leading space already in that fragment
        ' keeps it separate from the parenthesis.
        cmd = cmd & str_tablespdata
        ' Len(cmd) passes the string's length in characters as the text length; the statement runs
        ' immediately on the shared handle without being prepared.
        retcode = ODBC32.SQLExecDirect(odbcutil.ghstmt, cmd, Len(cmd))
        ' -1 is the ODBC SQL_ERROR return; other codes such as success-with-info fall through
        ' without a report.
        If retcode = -1 Then
            odbcutil.DescribeError(odbcutil.ghdbc, odbcutil.ghstmt)
        End If
        ' SQL_CLOSE closes any open cursor on the statement and discards pending results, while
        ' leaving the handle allocated for the next create; here it runs even after an error.
        retcode = ODBC32.SQLFreeStmt(odbcutil.ghstmt, ODBC32.SQL_CLOSE) 'close the connection as we've set this table
    End Sub
    ''' <summary>
    ''' Creates circle_definition; unlike circles_create it yields to the message loop before
    ''' executing and closes the statement only when execution did not return -1.
    ''' </summary>
    Public Sub circle_definition_create()
        '**************************************************************************************************
        '   Create table CIRCLE_DEF for table definitions.
        '**************************************************************************************************
        cmd = "CREATE TABLE circle_definition"
        ' The opening parenthesis is attached to the first column fragment instead of the table
        ' name, so "circle_definition (" is still formed by the leading space.
        cmd = cmd & " (   cir_code   char (6) NOT NULL ,"
        cmd = cmd & "     cir_val " & str_varchar & "(65) NOT NULL ,"
        cmd = cmd & "     cir_type  char(6) not null,"
        ' The two money and four numeric columns that follow are not null without defaults, as are
        ' cir_date, cir_actv, cir_dspfin, cir_relnet, cir_ctype and all the check columns.
        cmd = cmd & "     cir_amt1 " & str_money & " NOT NULL,"
        cmd = cmd & "     cir_amt2 " & str_money & " NOT NULL,"
        cmd = cmd & "     cir_mgp1 " & str_numeric & "(10,0) NOT NULL,"
        cmd = cmd & "     cir_mgp2 " & str_numeric & "(10,0) NOT NULL,"
        cmd = cmd & "     cir_agp1 " & str_numeric & "(10,0) NOT NULL,"
        cmd = cmd & "     cir_agp2 " & str_numeric & "(10,0) NOT NULL,"
        cmd = cmd & "     cir_date " & str_date & "  NOT NULL,"
        cmd = cmd & "     cir_user " & str_varchar & "(30) NULL,"
        cmd = cmd & "     cir_ugrp char (1) NULL,"
        cmd = cmd & "     cir_actv char (1) NOT NULL,"
        cmd = cmd & "     cir_comm " & str_varchar & " (255) NULL,"
        cmd = cmd & "     cir_dspfin char(1) not null,"
        cmd = cmd & "     cir_relnet char(1) not null,"
        cmd = cmd & "     cir_owner char(10)     null,"
        cmd = cmd & "     cir_ctype  char(6) not null,"
        cmd = cmd & " cir_dte1     " & str_date & "     null,"
        cmd = cmd & " cir_dte2     " & str_date & "     null,"
        cmd = cmd & " cir_mny1     " & str_money & "    null,"
        cmd = cmd & " cir_mny2     " & str_money & "    null,"
        cmd = cmd & " cir_num1     " & str_numeric & "(10,0) null,"
        cmd = cmd & " cir_num2     " & str_numeric & "(10,0) null,"
        cmd = cmd & " cir_chck     char(1) not null,"
        cmd = cmd & " cir_lku1     char(6) null,"
        cmd = cmd & " cir_lku2     char(6) null,"
        cmd = cmd & " cir_lku3     char(6) null,"
        cmd = cmd & " cir_text     " & str_varchar & "(255) null,"
        cmd = cmd & "cir_dte3    " & str_date & "   null,"
        cmd = cmd & "cir_dte4    " & str_date & "   null,"
        cmd = cmd & "cir_dte5    " & str_date & "   null,"
        cmd = cmd & "cir_dte6    " & str_date & "   null,"
        cmd = cmd & "cir_dte7    " & str_date & "   null,"
        cmd = cmd & "cir_dte8    " & str_date & "   null,"
        cmd = cmd & "cir_dte9    " & str_date & "   null,"
        cmd = cmd & "cir_dt10    " & str_date & "   null,"
        cmd = cmd & "cir_dt11    " & str_date & "   null,"
        cmd = cmd & "cir_dt12    " & str_date & "   null,"
        cmd = cmd & "cir_mny3     " & str_money & "   null,"
        cmd = cmd & "cir_mny4     " & str_money & "   null,"
        cmd = cmd & "cir_mny5     " & str_money & "   null,"
        cmd = cmd & "cir_mny6     " & str_money & "   null,"
        cmd = cmd & "cir_mny7     " & str_money & "   null,"
        cmd = cmd & "cir_mny8     " & str_money & "   null,"
        cmd = cmd & "cir_mny9     " & str_money & "   null,"
        ' The suffixes shorten from three characters to two at 10 to 12 (mn10, dt10, nm10, ch10),
        ' so the names must be spelled exactly as here when the columns are referenced.
        cmd = cmd & "cir_mn10    " & str_money & "   null,"
        cmd = cmd & "cir_mn11    " & str_money & "   null,"
        cmd = cmd & "cir_mn12    " & str_money & "   null,"
        cmd = cmd & "cir_num3     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "cir_num4     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "cir_num5     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "cir_num6     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "cir_num7     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "cir_num8     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "cir_num9     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "cir_nm10    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "cir_nm11    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "cir_nm12    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "cir_chk1     char(1)     not null,"
        cmd = cmd & "cir_chk2     char(1)     not null,"
        cmd = cmd & "cir_chk3     char(1)     not null,"
        cmd = cmd & "cir_chk4     char(1)     not null,"
        cmd = cmd & "cir_chk5     char(1)     not null,"
        cmd = cmd & "cir_chk6     char(1)     not null,"
        cmd = cmd & "cir_chk7     char(1)     not null,"
        cmd = cmd & "cir_chk8     char(1)     not null,"
        cmd = cmd & "cir_chk9     char(1)     not null,"
        cmd = cmd & "cir_ch10    char(1)     not null,"
        cmd = cmd & "cir_txt1     " & str_varchar & "(255)   null,"
        cmd = cmd & "cir_txt2     " & str_varchar & "(255)   null,"
        cmd = cmd & "cir_txt3     " & str_varchar & "(255)   null,"
        cmd = cmd & "cir_txt4     " & str_varchar & "(255)   null,"
        ' Final column, no trailing comma; the same rule as in circles applies when extending the
        ' list.
        cmd = cmd & "cir_txt5     " & str_varchar & "(255)   null"
        cmd = cmd & " ) "
        cmd = cmd & str_tablespdata
        ' Lets queued window messages be processed before the call that can block while the server
        ' creates the table, so the form stays responsive during that wait.
        System.Windows.Forms.Application.DoEvents()
        retcode = ODBC32.SQLExecDirect(odbcutil.ghstmt, cmd, Len(cmd))
        ' On error the statement is left open here, so the next routine that uses ghstmt starts
        ' from whatever state DescribeError leaves it in.
        If retcode = -1 Then
            odbcutil.DescribeError(odbcutil.ghdbc, odbcutil.ghstmt)
        Else
            ' Runs only on a non-error return, which is the opposite of circles_create, where the
            ' close is unconditional.
            retcode = ODBC32.SQLFreeStmt(odbcutil.ghstmt, ODBC32.SQL_CLOSE) 'close the connection as we've set this table
        End If
    End Sub
  
    ''' <summary>
    ''' Builds and runs the receipts CREATE TABLE the same way as circle_definition_create, without
    ''' the DoEvents call; the optional ctype argument takes part in none of the steps below.
    ''' </summary>
    Public Function receipts_create(Optional ByRef [ctype] As Short = 0) As Short
        '**************************************************************************************************
        '   Create table RECEIPTS for receipt activity for members and Nets.
        '**************************************************************************************************
        cmd = "create table receipts("
        ' The receipts key uses the same (13,0) identity pattern as circles, so both tables
        ' generate keys of identical precision.
        cmd = cmd & " recptkey       " & str_numeric & "(13,0) " & str_identity & " not null,"
        cmd = cmd & " recptid        char(10)          not null    ,"
        cmd = cmd & " recptdoc       char(1)               null    ,"
        cmd = cmd & " recptdate      " & str_date & "      null    ,"
        cmd = cmd & " recptuid       " & str_varchar & "(30) null    ,"
        cmd = cmd & " recptugrp      char(1)               null    ,"
        cmd = cmd & " recptactdt     " & str_date & "      null    ,"
        cmd = cmd & " recptnumb      " & str_varchar & "(10) null    ,"
        cmd = cmd & " recptvoid      char(1)               null    ,"
        cmd = cmd & " recptsourc     char(6)           not null,"
        cmd = cmd & " recptpoint     " & str_numeric & "(10,0) null    ,"
        cmd = cmd & " recptfnum      char(2)               null    ,"
        cmd = cmd & " recptcrdat     " & str_date & "      null    ,"
        cmd = cmd & " recptcomm      " & str_varchar & "(4000) null    ,"
        cmd = cmd & " recptlnkfl     char(2)               null    ,"
        ' recptlnkky is declared with the same (13,0) precision as the identity keys, so it can
        ' hold any such key value, and it is not null, so every receipt row must carry one.
        cmd = cmd & " recptlnkky     " & str_numeric & "(13,0)    not null,"
        cmd = cmd & " recptdate1     " & str_date & "      null,"
        cmd = cmd & " recptdate2     " & str_date & "      null,"
        cmd = cmd & " recptmny1      " & str_money & "     null,"
        cmd = cmd & " recptmny2      " & str_money & "     null,"
        cmd = cmd & " recptnum1      " & str_numeric & " (10,0) null,"
        cmd = cmd & " recptnum2      " & str_numeric & " (10,0) null,"
        cmd = cmd & " recptyesno     char(1)           not null,"
        cmd = cmd & " recptlook1     char(6)               null,"
        cmd = cmd & " recptlook2     char(6)               null,"
        cmd = cmd & " recptlook3     char(6)               null,"
        ' This fragment ends in "null,   ", and the extra trailing spaces are harmless before the
        ' next column.
        cmd = cmd & " recpttext      " & str_varchar & " (255) null,   "
        ' The journal flag is not null with no default, while its date partner on the next line
        ' may be null.
        cmd = cmd & " recptjrnfl     Char(1)           NOT NULL,"
        cmd = cmd & " recptjrndt     " & str_date & "      NULL,"
        cmd = cmd & "recptdate3    " & str_date & "   null,"
        cmd = cmd & "recptdate4    " & str_date & "   null,"
        cmd = cmd & "recptdate5    " & str_date & "   null,"
        cmd = cmd & "recptdate6    " & str_date & "   null,"
        cmd = cmd & "recptdate7    " & str_date & "   null,"
        cmd = cmd & "recptdate8    " & str_date & "   null,"
        cmd = cmd & "recptdate9    " & str_date & "   null,"
        cmd = cmd & "recptdte10    " & str_date & "   null,"
        cmd = cmd & "recptdte11    " & str_date & "   null,"
        cmd = cmd & "recptdte12    " & str_date & "   null,"
        cmd = cmd & "recptmny3     " & str_money & "   null,"
        cmd = cmd & "recptmny4     " & str_money & "   null,"
        cmd = cmd & "recptmny5     " & str_money & "   null,"
        cmd = cmd & "recptmny6     " & str_money & "   null,"
        cmd = cmd & "recptmny7     " & str_money & "   null,"
        cmd = cmd & "recptmny8     " & str_money & "   null,"
        cmd = cmd & "recptmny9     " & str_money & "   null,"
        cmd = cmd & "recptmny10    " & str_money & "   null,"
        cmd = cmd & "recptmny11    " & str_money & "   null,"
        cmd = cmd & "recptmny12    " & str_money & "   null,"
        cmd = cmd & "recptnum3     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "recptnum4     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "recptnum5     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "recptnum6     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "recptnum7     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "recptnum8     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "recptnum9     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "recptnum10    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "recptnum11    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "recptnum12    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "recptchk1     char(1)     not null,"
        cmd = cmd & "recptchk2     char(1)     not null,"
        cmd = cmd & "recptchk3     char(1)     not null,"
        cmd = cmd & "recptchk4     char(1)     not null,"
        cmd = cmd & "recptchk5     char(1)     not null,"
        cmd = cmd & "recptchk6     char(1)     not null,"
        cmd = cmd & "recptchk7     char(1)     not null,"
        cmd = cmd & "recptchk8     char(1)     not null,"
        cmd = cmd & "recptchk9     char(1)     not null,"
        cmd = cmd & "recptchk10    char(1)     not null,"
        cmd = cmd & "recpttxt1     " & str_varchar & "(255)   null,"
        cmd = cmd & "recpttxt2     " & str_varchar & "(255)   null,"
        cmd = cmd & "recpttxt3     " & str_varchar & "(255)   null,"
        cmd = cmd & "recpttxt4     " & str_varchar & "(255)   null,"
        cmd = cmd & "recpttxt5     " & str_varchar & "(255)   null"
        ' The closing parenthesis has no leading space here, which is valid because the last
        ' column fragment ends directly with "null".
        cmd = cmd & ") "
        cmd = cmd & str_tablespdata
        ' Same immediate execution on the shared handle as the other two routines; any earlier
        ' routine that left the statement open on error affects this call.
        retcode = ODBC32.SQLExecDirect(odbcutil.ghstmt, cmd, Len(cmd))
        If retcode = -1 Then
            odbcutil.DescribeError(odbcutil.ghdbc, odbcutil.ghstmt)
        Else
            ' Closed only on success, matching circle_definition_create, so the handle stays
            ' reusable for whatever runs next.
            retcode = ODBC32.SQLFreeStmt(odbcutil.ghstmt, ODBC32.SQL_CLOSE) 'close the connection as we've set this table
        End If

    End Function
End Module
