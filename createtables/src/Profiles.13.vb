' Builds and runs the CREATE TABLE statements for three tables: death records, comments and a
' chart of accounts. Each function assembles DDL text in the shared CMD string, splicing in the
' type fragments str_numeric, str_date, str_money, str_varchar and str_identity so one column list
' serves whatever database those fragments were set for, then appends str_tablespdata. The
' finished text goes to SQLExecDirect on the shared statement handle ghstmt. A failure is handed
' to DescribeError, while success closes the statement with SQLFreeStmt so ghstmt can carry the
' next command. Because CMD, retcode and ghstmt are shared, these functions must run one at a
' time, and chart_create can follow its table with a placeholder row.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Module Profiles
	
	
	
	
''' <summary>
''' Creates the death table only when ctype_Renamed is 0; any other value skips all work and sends
''' no SQL. The argument is passed ByRef but is never changed here.
''' </summary>
Public Function death_create(ByRef ctype_Renamed As Short) As Short
        If ctype_Renamed = 0 Then
            ' CMD is shared with every other builder, so it is cleared first; otherwise text left
            ' from an earlier statement would sit in front of this DDL.
            CMD = ""
            CMD = CMD & "create table death("
            
            ' The key column is numeric(13,0), which holds up to 13 whole digits (at most
            ' 9999999999999), and the str_identity fragment is placed before not null so whatever
            ' identity clause it carries attaches to this column alone.
            CMD = CMD & " deathkey                        " & str_numeric & "(13,0)         " & str_identity & " not null,"
            ' deathid and the other not null columns have no default in this DDL, so every insert
            ' into the table must give them a value.
            CMD = CMD & " deathid                         char(10)              not null,"
            CMD = CMD & " deathdoc                        char(1)               null,"
            CMD = CMD & " deathdate                       " & str_date & "               null,"
            CMD = CMD & " deathuid                        " & str_varchar & "(30)           null,"
            CMD = CMD & " deathugrp                       char(1)               null,"
            CMD = CMD & " deathdecdt                      " & str_date & "               null    ,"
            CMD = CMD & " deathcity                       char(30)              null    ,"
            CMD = CMD & " deathplace                      char(6)               not null,"
            CMD = CMD & " deathcause                      char(50)              null    ,"
            CMD = CMD & " deathnotif                      char(40)              null    ,"
            CMD = CMD & " deathcorr                       char(40)              null    ,"
            CMD = CMD & " deathcntry                      char(6)               not null,"
            CMD = CMD & " deathpoint                      " & str_numeric & "(10,0)                   null    ,"
            CMD = CMD & " deathfnum                       char(2)               null,"
            CMD = CMD & " deathcrdat                      " & str_date & "               null,"
            ' Variable-length columns go through str_varchar so the type name matches the target
            ' database, while the fixed char columns are written literally.
            CMD = CMD & " deathcomm                       " & str_varchar & "(4000)  null,"
            'Duplicates for New CDF fields
            CMD = CMD & " deathdate1                        " & str_date & "      null,"
            CMD = CMD & " deathdate2                        " & str_date & "      null,"
            CMD = CMD & " deathmny1                         " & str_money & "     null,"
            CMD = CMD & " deathmny2                         " & str_money & "     null,"
            ' The space between the type fragment and (10,0) means nothing to SQL; these columns
            ' have the same numeric(10,0) range as the others, up to 9999999999.
            CMD = CMD & " deathnum1                         " & str_numeric & " (10,0) null,"
            CMD = CMD & " deathnum2                         " & str_numeric & " (10,0) null,"
            ' The char(1) not null flags, deathyesno here and deathchk1 to deathchk10 below, take
            ' exactly one character and must be supplied by every insert.
            CMD = CMD & " deathyesno                        char(1)           not null,"
            CMD = CMD & " deathlook1                        char(6)               null,"
            CMD = CMD & " deathlook2                        char(6)               null,"
            CMD = CMD & " deathlook3                        char(6)               null,"
            CMD = CMD & " deathtext                         " & str_varchar & " (255) null,   "
            CMD = CMD & " deathnotdt                        " & str_date & "      null,"
            CMD = CMD & " deathcordt                        " & str_date & "      null,"
            CMD = CMD & " deathsrce                         char(6)               null,"
            ' From here the fragments drop their leading space; the previous fragment already ends
            ' in a comma, so the tokens stay separated.
            CMD = CMD & "deathdate3    " & str_date & "   null,"
            CMD = CMD & "deathdate4    " & str_date & "   null,"
            CMD = CMD & "deathdate5    " & str_date & "   null,"
            CMD = CMD & "deathdate6    " & str_date & "   null,"
            CMD = CMD & "deathdate7    " & str_date & "   null,"
            CMD = CMD & "deathdate8    " & str_date & "   null,"
            CMD = CMD & "deathdate9    " & str_date & "   null,"
            ' Every column name in this module stays within ten characters. deathdate9 already
            ' uses all ten, so the tenth date becomes deathdte10, and code reading these columns
            ' must use that spelling.
            CMD = CMD & "deathdte10    " & str_date & "   null,"
            CMD = CMD & "deathdte11    " & str_date & "   null,"
            CMD = CMD & "deathdte12    " & str_date & "   null,"
            CMD = CMD & "deathmny3     " & str_money & "   null,"
            CMD = CMD & "deathmny4     " & str_money & "   null,"
            CMD = CMD & "deathmny5     " & str_money & "   null,"
            CMD = CMD & "deathmny6     " & str_money & "   null,"
            CMD = CMD & "deathmny7     " & str_money & "   null,"
            CMD = CMD & "deathmny8     " & str_money & "   null,"
            CMD = CMD & "deathmny9     " & str_money & "   null,"
            CMD = CMD & "deathmny10    " & str_money & "   null,"
            CMD = CMD & "deathmny11    " & str_money & "   null,"
            CMD = CMD & "deathmny12    " & str_money & "   null,"
            CMD = CMD & "deathnum3     " & str_numeric & "(10,0)   null,"
            CMD = CMD & "deathnum4     " & str_numeric & "(10,0)   null,"
            CMD = CMD & "deathnum5     " & str_numeric & "(10,0)   null,"
            CMD = CMD & "deathnum6     " & str_numeric & "(10,0)   null,"
            CMD = CMD & "deathnum7     " & str_numeric & "(10,0)   null,"
            CMD = CMD & "deathnum8     " & str_numeric & "(10,0)   null,"
            CMD = CMD & "deathnum9     " & str_numeric & "(10,0)   null,"
            CMD = CMD & "deathnum10    " & str_numeric & "(10,0)   null,"
            CMD = CMD & "deathnum11    " & str_numeric & "(10,0)   null,"
            CMD = CMD & "deathnum12    " & str_numeric & "(10,0)   null,"
            CMD = CMD & "deathchk1     char(1)     not null,"
            CMD = CMD & "deathchk2     char(1)     not null,"
            CMD = CMD & "deathchk3     char(1)     not null,"
            CMD = CMD & "deathchk4     char(1)     not null,"
            CMD = CMD & "deathchk5     char(1)     not null,"
            CMD = CMD & "deathchk6     char(1)     not null,"
            CMD = CMD & "deathchk7     char(1)     not null,"
            CMD = CMD & "deathchk8     char(1)     not null,"
            CMD = CMD & "deathchk9     char(1)     not null,"
            CMD = CMD & "deathchk10    char(1)     not null,"
            CMD = CMD & "deathtxt1     " & str_varchar & "(255)   null,"
            CMD = CMD & "deathtxt2     " & str_varchar & "(255)   null,"
            CMD = CMD & "deathtxt3     " & str_varchar & "(255)   null,"
            CMD = CMD & "deathtxt4     " & str_varchar & "(255)   null,"
            ' The last column has no trailing comma because the closing parenthesis follows
            ' directly; a column added after it needs a comma put here.
            CMD = CMD & "deathtxt5     " & str_varchar & "(255)   null"
            CMD = CMD & ")"
            
            ' str_tablespdata is appended after the closing parenthesis, so it applies to the
            ' table as a whole rather than to any column.
            CMD = CMD & str_tablespdata

            ' DoEvents lets the form handle pending messages and repaint before SQLExecDirect
            ' blocks while the server runs the DDL.
            System.Windows.Forms.Application.DoEvents()
            ' Len(CMD) passes the statement length explicitly instead of relying on a terminator.
            retcode = SQLExecDirect(ghstmt, CMD, Len(CMD))
            
            ' Only SQL_ERROR counts as failure; any other return code, SQL_SUCCESS_WITH_INFO
            ' included, takes the Else branch.
            If retcode = SQL_ERROR Then
                ' Both the connection and statement handles go to DescribeError. On this path the
                ' statement is left open and retcode keeps SQL_ERROR.
                DescribeError(ghdbc, ghstmt)
            Else
                ' SQL_CLOSE releases any pending results so the shared ghstmt can run the next
                ' command; retcode is overwritten with the result of the close.
                retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
            End If
        End If
End Function

''' <summary>
''' Creates the comments table. Unlike death_create and chart_create, it tests no ctype_Renamed
''' value, so the create is attempted on every call.
''' </summary>
Public Function comments_create(ByRef ctype_Renamed As Short) As Short
        ' Assigning rather than appending drops whatever text the shared CMD still held.
        CMD = "create table comments ("
        
        CMD = CMD & " commkey                         " & str_numeric & "(13,0)         " & str_identity & " not null,"
        CMD = CMD & " commid                          char(10)              not null,"
        CMD = CMD & " commdoc                         char(1)               null,"
        CMD = CMD & " commdate                        " & str_date & "               null,"
        CMD = CMD & " commuserid                      " & str_varchar & "(30)           null,"
        CMD = CMD & " commugroup                      char(1)               null,"
        CMD = CMD & " commtype                        char(6)               not null,"
        CMD = CMD & " commcommnt                      " & str_varchar & "(4000)          null    ,"
        CMD = CMD & " commsource                      char(6)               not null,"
        CMD = CMD & " commpoint                       " & str_numeric & "(10,0)                   null    ,"
        ' From commfnum onward the padding narrows; spacing inside the fragments is only
        ' whitespace and does not change the DDL.
        CMD = CMD & " commfnum         char(2)               null,"
        CMD = CMD & " commcrdate       " & str_date & "               null,"
                  
        CMD = CMD & " commdate1        " & str_date & "      null,"
        CMD = CMD & " commdate2        " & str_date & "      null,"
        CMD = CMD & " commmny1         " & str_money & "     null,"
        CMD = CMD & " commmny2         " & str_money & "     null,"
        CMD = CMD & " commnum1         " & str_numeric & " (10,0) null,"
        CMD = CMD & " commnum2         " & str_numeric & " (10,0) null,"
        CMD = CMD & " commyesno        char(1)           not null,"
        CMD = CMD & " commlook1        char(6)               null,"
        CMD = CMD & " commlook2        char(6)               null,"
        CMD = CMD & " commlook3        char(6)               null,"
        CMD = CMD & " commtext         " & str_varchar & " (255) null,"
        
        ' commjntid and commjntkey are not null, so every insert into comments must supply them.
        ' commjntkey uses the same numeric(13,0) as the commkey identity column, so any commkey
        ' value fits in it.
        CMD = CMD & " commjntid        char(10)           not NULL,"
        CMD = CMD & " commjntkey       " & str_numeric & "(13,0) not null,"
        CMD = CMD & " commowner   " & str_varchar & "(30) NULL,"
        
        CMD = CMD & " commowngrp  Char(1)     NULL,"
        CMD = CMD & " commtblnum  Char(2)     NULL,"
        
        CMD = CMD & " commstrtdt  " & str_date & "    NULL,"
        CMD = CMD & " commstopdt  " & str_date & "    NULL,"
        ' commpend and commpubfl join commyesno and commchk1 to commchk10 as char(1) not null
        ' columns that every insert has to fill with one character.
        CMD = CMD & " commpend         char(1)            not null,"
        CMD = CMD & " commpubfl        char(1)            not null,"
        ' commupkey is also numeric(13,0) like commkey, but it allows null.
        CMD = CMD & " commupkey        " & str_numeric & " (13,0) null,"
        CMD = CMD & "commdate3    " & str_date & "   null,"
        CMD = CMD & "commdate4    " & str_date & "   null,"
        CMD = CMD & "commdate5    " & str_date & "   null,"
        CMD = CMD & "commdate6    " & str_date & "   null,"
        CMD = CMD & "commdate7    " & str_date & "   null,"
        CMD = CMD & "commdate8    " & str_date & "   null,"
        CMD = CMD & "commdate9    " & str_date & "   null,"
        ' Once the suffix reaches two digits the stem shortens to commdte, matching the naming
        ' used for the other tables.
        CMD = CMD & "commdte10    " & str_date & "   null,"
        CMD = CMD & "commdte11    " & str_date & "   null,"
        CMD = CMD & "commdte12    " & str_date & "   null,"
        CMD = CMD & "commmny3     " & str_money & "   null,"
        CMD = CMD & "commmny4     " & str_money & "   null,"
        CMD = CMD & "commmny5     " & str_money & "   null,"
        CMD = CMD & "commmny6     " & str_money & "   null,"
        CMD = CMD & "commmny7     " & str_money & "   null,"
        CMD = CMD & "commmny8     " & str_money & "   null,"
        CMD = CMD & "commmny9     " & str_money & "   null,"
        CMD = CMD & "commmny10    " & str_money & "   null,"
        CMD = CMD & "commmny11    " & str_money & "   null,"
        CMD = CMD & "commmny12    " & str_money & "   null,"
        CMD = CMD & "commnum3     " & str_numeric & "(10,0)   null,"
        CMD = CMD & "commnum4     " & str_numeric & "(10,0)   null,"
        CMD = CMD & "commnum5     " & str_numeric & "(10,0)   null,"
        CMD = CMD & "commnum6     " & str_numeric & "(10,0)   null,"
        CMD = CMD & "commnum7     " & str_numeric & "(10,0)   null,"
        CMD = CMD & "commnum8     " & str_numeric & "(10,0)   null,"
        CMD = CMD & "commnum9     " & str_numeric & "(10,0)   null,"
        CMD = CMD & "commnum10    " & str_numeric & "(10,0)   null,"
        CMD = CMD & "commnum11    " & str_numeric & "(10,0)   null,"
        CMD = CMD & "commnum12    " & str_numeric & "(10,0)   null,"
        CMD = CMD & "commchk1     char(1)     not null,"
        CMD = CMD & "commchk2     char(1)     not null,"
        CMD = CMD & "commchk3     char(1)     not null,"
        CMD = CMD & "commchk4     char(1)     not null,"
        CMD = CMD & "commchk5     char(1)     not null,"
        CMD = CMD & "commchk6     char(1)     not null,"
        CMD = CMD & "commchk7     char(1)     not null,"
        CMD = CMD & "commchk8     char(1)     not null,"
        CMD = CMD & "commchk9     char(1)     not null,"
        CMD = CMD & "commchk10    char(1)     not null,"
        CMD = CMD & "commtxt1     " & str_varchar & "(255)   null,"
        CMD = CMD & "commtxt2     " & str_varchar & "(255)   null,"
        CMD = CMD & "commtxt3     " & str_varchar & "(255)   null,"
        CMD = CMD & "commtxt4     " & str_varchar & "(255)   null,"
        CMD = CMD & "commtxt5     " & str_varchar & "(255)   null,"
        ' commadesrc is separated from its type by a tab instead of spaces, which SQL treats the
        ' same way. As the last column it carries no trailing comma.
        CMD = CMD & "commadesrc" & vbTab & "char(30)    null"

        CMD = CMD & ")"
        
        CMD = CMD & str_tablespdata

        System.Windows.Forms.Application.DoEvents()
        retcode = SQLExecDirect(ghstmt, CMD, Len(CMD))
        
        If retcode = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
        End If
End Function
	
''' <summary>
''' Creates chart_of_accounts when ctype_Renamed is 0. If mnuBlanks on Form1 is checked, a
''' successful create is followed by one placeholder row; otherwise nothing is sent.
''' </summary>
Public Function chart_create(ByRef ctype_Renamed As Short) As Short
        If ctype_Renamed = 0 Then
            ' Assigning directly resets the shared CMD in one step, where death_create clears it
            ' first and then appends.
            CMD = "create table chart_of_accounts("
            
            ' No primary key or unique constraint is declared, so this definition does not enforce
            ' unique chart_code values.
            CMD = CMD & " chart_code     char(6)               not null,"
            CMD = CMD & " chart_val      char(80)              null    ,"
            CMD = CMD & " chart_type     char(6)               not null,"
            CMD = CMD & " chart_acct     char(30)              null    ,"
            CMD = CMD & " chart_cfae     char(1)               null    ,"
            CMD = CMD & " chart_dept     char(10)              null    ,"
            CMD = CMD & " chart_ntfy     char(1)               null    ,"
            CMD = CMD & " chart_div      char(6)               not null,"
            CMD = CMD & " chart_amt1     " & str_money & "     null    ,"
            CMD = CMD & " chart_amt2     " & str_money & "     null    ,"
            ' chart_mgp1, chart_mgp2, chart_agp1 and chart_agp2 are numeric(10,0) not null, so
            ' they hold up to 9999999999. The placeholder row below writes the eight-digit
            ' 67108863 to each, well inside that range.
            CMD = CMD & " chart_mgp1     " & str_numeric & "(10,0)               not null,"
            CMD = CMD & " chart_mgp2     " & str_numeric & "(10,0)               not null,"
            CMD = CMD & " chart_agp1     " & str_numeric & "(10,0)               not null,"
            CMD = CMD & " chart_agp2     " & str_numeric & "(10,0)               not null,"
            CMD = CMD & " chart_date     " & str_date & "      null    ,"
            CMD = CMD & " chart_user     " & str_varchar & "(30)           null    ,"
            CMD = CMD & " chart_ugrp     char(1)               null    ,"
            CMD = CMD & " chart_goal     char(6)               not null,"
            CMD = CMD & " chart_actv     char(1)               null    ,"
            CMD = CMD & " chart_camp     char(6)               not null,"
            CMD = CMD & " chart_mand     char(1)               null    ,"
            CMD = CMD & " chart_cred     char(30)              null    ,"
            CMD = CMD & " chart_debt     char(30)              null    ,"
            CMD = CMD & " chart_strt     " & str_date & "      null    ,"
            CMD = CMD & " chart_stop     " & str_date & "      null    ,"
            CMD = CMD & " chart_macc     char(6)               not null,"
            CMD = CMD & " chart_comm     " & str_varchar & "(4000)          null    ,"
            CMD = CMD & " chart_sort     " & str_varchar & "(80)           null    ,"
            ' chart_grp, chart_qu20 and, further down, chart_chck, chart_dprt and chart_ecom are
            ' more not null columns that any insert must fill, so each appears in the placeholder
            ' insert.
            CMD = CMD & " chart_grp      char (6)            not null,"
            CMD = CMD & " chart_doc      " & str_varchar & "(1)            null, "
            CMD = CMD & " chart_qu20     char(1)             not null,"
            CMD = CMD & " chart_mval     " & str_varchar & "(80) null,   "
            'new Fields 2002-08-12
            'Duplicates for New CDF fields
            CMD = CMD & " chart_dte1     " & str_date & "     null,"
            CMD = CMD & " chart_dte2     " & str_date & "     null,"
            CMD = CMD & " chart_mny1     " & str_money & "    null,"
            CMD = CMD & " chart_mny2     " & str_money & "    null,"
            CMD = CMD & " chart_num1     " & str_numeric & "(10,0) null,"
            CMD = CMD & " chart_num2     " & str_numeric & "(10,0) null,"
            CMD = CMD & " chart_chck     char(1) not null,"
            CMD = CMD & " chart_lku1     char(6) null,"
            CMD = CMD & " chart_lku2     char(6) null,"
            CMD = CMD & " chart_lku3     char(6) null,"
            CMD = CMD & " chart_text     " & str_varchar & "(255) null,"
            CMD = CMD & " chart_dprt     char(6) not null,"
            CMD = CMD & " chart_ecom     char(1) NOT NULL,"
            'mid and mkey
            CMD = CMD & " chart_mid      char(12)                   null,"
            CMD = CMD & " chart_mkey     char(12)                   null,     "
            CMD = CMD & "chart_dte3    " & str_date & "   null,"
            CMD = CMD & "chart_dte4    " & str_date & "   null,"
            CMD = CMD & "chart_dte5    " & str_date & "   null,"
            CMD = CMD & "chart_dte6    " & str_date & "   null,"
            CMD = CMD & "chart_dte7    " & str_date & "   null,"
            CMD = CMD & "chart_dte8    " & str_date & "   null,"
            CMD = CMD & "chart_dte9    " & str_date & "   null,"
            ' chart_dt10 to chart_dt12, chart_mn10, chart_nm10 and chart_ch10 shorten the stem to
            ' stay within ten characters; chart_dte10 and similar spellings do not exist.
            CMD = CMD & "chart_dt10    " & str_date & "   null,"
            CMD = CMD & "chart_dt11    " & str_date & "   null,"
            CMD = CMD & "chart_dt12    " & str_date & "   null,"
            CMD = CMD & "chart_mny3     " & str_money & "   null,"
            CMD = CMD & "chart_mny4     " & str_money & "   null,"
            CMD = CMD & "chart_mny5     " & str_money & "   null,"
            CMD = CMD & "chart_mny6     " & str_money & "   null,"
            CMD = CMD & "chart_mny7     " & str_money & "   null,"
            CMD = CMD & "chart_mny8     " & str_money & "   null,"
            CMD = CMD & "chart_mny9     " & str_money & "   null,"
            CMD = CMD & "chart_mn10    " & str_money & "   null,"
            CMD = CMD & "chart_mn11    " & str_money & "   null,"
            CMD = CMD & "chart_mn12    " & str_money & "   null,"
            CMD = CMD & "chart_num3     " & str_numeric & "(10,0)   null,"
            CMD = CMD & "chart_num4     " & str_numeric & "(10,0)   null,"
            CMD = CMD & "chart_num5     " & str_numeric & "(10,0)   null,"
            CMD = CMD & "chart_num6     " & str_numeric & "(10,0)   null,"
            CMD = CMD & "chart_num7     " & str_numeric & "(10,0)   null,"
            CMD = CMD & "chart_num8     " & str_numeric & "(10,0)   null,"
            CMD = CMD & "chart_num9     " & str_numeric & "(10,0)   null,"
            CMD = CMD & "chart_nm10    " & str_numeric & "(10,0)   null,"
            CMD = CMD & "chart_nm11    " & str_numeric & "(10,0)   null,"
            CMD = CMD & "chart_nm12    " & str_numeric & "(10,0)   null,"
            CMD = CMD & "chart_chk1     char(1)     not null,"
            CMD = CMD & "chart_chk2     char(1)     not null,"
            CMD = CMD & "chart_chk3     char(1)     not null,"
            CMD = CMD & "chart_chk4     char(1)     not null,"
            CMD = CMD & "chart_chk5     char(1)     not null,"
            CMD = CMD & "chart_chk6     char(1)     not null,"
            CMD = CMD & "chart_chk7     char(1)     not null,"
            CMD = CMD & "chart_chk8     char(1)     not null,"
            CMD = CMD & "chart_chk9     char(1)     not null,"
            CMD = CMD & "chart_ch10    char(1)     not null,"
            CMD = CMD & "chart_txt1     " & str_varchar & "(255)   null,"
            CMD = CMD & "chart_txt2     " & str_varchar & "(255)   null,"
            CMD = CMD & "chart_txt3     " & str_varchar & "(255)   null,"
            CMD = CMD & "chart_txt4     " & str_varchar & "(255)   null,"
            ' chart_txt5 ends without a comma because the next fragment starts with one. Exactly
            ' one comma must separate each pair of columns, whichever fragment carries it.
            CMD = CMD & "chart_txt5     " & str_varchar & "(255)   null"
            CMD = CMD & ",chart_lku4    char(6)                   null,"
            CMD = CMD & "chart_lku5    char(6)                    null,"
            ' chart_lku6 is the final column, so no comma comes before the closing parenthesis.
            CMD = CMD & "chart_lku6    char(6)                    null"

            CMD = CMD & ")"
            
            CMD = CMD & str_tablespdata

            System.Windows.Forms.Application.DoEvents()
            retcode = SQLExecDirect(ghstmt, CMD, Len(CMD))
            
            If retcode = SQL_ERROR Then
                DescribeError(ghdbc, ghstmt)
            Else
                ' The placeholder insert sits inside this branch, so it is only tried after the
                ' table was created without SQL_ERROR.
                retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                'If need a blank record for PROFILE.VB to load
                If Form1.DefInstance.mnuBlanks.Checked = True Then
                    ' The column list holds every not null column of chart_of_accounts plus
                    ' chart_val, the amounts, date, user, user group, chart_actv and chart_mand.
                    ' All other columns are left out and become null.
                    CMD = "insert into chart_of_accounts"
                    CMD = CMD & "(chart_code,chart_val,chart_type,chart_grp,"
                    CMD = CMD & "chart_div,chart_qu20,"
                    CMD = CMD & "chart_amt1,chart_amt2,chart_mgp1,chart_mgp2,"
                    CMD = CMD & "chart_agp1,chart_agp2,chart_date,chart_user,chart_ugrp,chart_actv,"
                    CMD = CMD & "chart_camp,chart_mand,chart_goal,chart_macc,chart_chck,chart_dprt, chart_ecom,"
                    CMD = CMD & "chart_chk1,chart_chk2,chart_chk3,chart_chk4,chart_chk5,chart_chk6,chart_chk7,chart_chk8,chart_chk9,chart_ch10"
                    CMD = CMD & ")"
                    ' No space is needed before values, because the closing parenthesis already
                    ' ends the column list.
                    CMD = CMD & "values"
                    ' Values pair with the column list by position, and both lists must keep the
                    ' same count of 33. chart_code, chart_val and chart_type get a single space,
                    ' chart_grp gets 'A', chart_div gets a space and chart_qu20 gets 'N'.
                    CMD = CMD & "(' ',' ',' ','A',"
                    CMD = CMD & "' ','N',"
                    ' chart_amt1 and chart_amt2 get 0, and chart_mgp1 and chart_mgp2 get 67108863.
                    CMD = CMD & "0,0,67108863,67108863,"
                    ' chart_agp1 and chart_agp2 also get 67108863. str_df_date is spliced in
                    ' without quotes, so it must already be valid date SQL. chart_user gets
                    ' 'conv', chart_ugrp 'A' and chart_actv 'Y'.
                    CMD = CMD & "67108863,67108863," & str_df_date & ",'conv','A','Y',"
                    ' In order these fill chart_camp, chart_mand, chart_goal, chart_macc,
                    ' chart_chck, chart_dprt and chart_ecom. The char(6) columns get a single
                    ' space and the char(1) flags get 'N'.
                    CMD = CMD & "' ','N',' ',' ','N',' ', 'N',"
                    ' Ten 'N' values fill chart_chk1 through chart_ch10 in order, matching the
                    ' last ten names in the column list.
                    CMD = CMD & "'N','N','N','N','N','N','N','N','N','N'"
                    CMD = CMD & ")"

                    System.Windows.Forms.Application.DoEvents()
                    ' This reuses ghstmt, which the SQL_CLOSE call above has just closed, and
                    ' overwrites retcode again.
                    retcode = SQLExecDirect(ghstmt, CMD, Len(CMD))

                    ' A failed placeholder insert is reported the same way, and the table already
                    ' created stays in place.
                    If retcode = SQL_ERROR Then
                        DescribeError(ghdbc, ghstmt)
                    Else
                        retcode = SQLFreeStmt(ghstmt, SQL_CLOSE)
                    End If
                End If
            End If
        End If
End Function
	
End Module
