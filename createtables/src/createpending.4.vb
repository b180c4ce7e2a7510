' Builds and runs three CREATE TABLE statements, one each for rating_pending, media_pending and
' donor_pending, through the ODBC statement handle ghstmt. Each sub fills the shared cmd string
' one column at a time. Database-specific pieces come from the str_* fragments (numeric, identity,
' date, varchar, money, the null keywords, the user default and the trailing table clause), so the
' same code yields the right DDL for whichever dialect those fragments describe. A sub then
' executes cmd. On failure it reports through DescribeError. On success it closes the statement
' and calls grant_default_tables with the same table name. The three subs share cmd, retcode and
' the handles, so they must run one after another, never interleaved.
Option Strict Off
Option Explicit On
Module createpending
    ''' <summary>
    ''' Creates rating_pending: an identity primary key, a fixed set of named columns, then numbered
    ''' spare dates, money values, numbers, Y/N flags, text fields and lookups. It is the only one
    ''' of the three tables with the cmpdiv/cmpdnm pair. cmd is overwritten, not appended to, on the
    ''' first line, so anything left over from an earlier call is discarded.
    ''' </summary>
    Public Sub rating_pending_create()
        cmd = "create table rating_pending("
        ' The key combines the dialect's numeric type with its identity clause, so the database
        ' assigns ratekey on insert. At precision 13 and scale 0 it holds whole numbers up to
        ' 9,999,999,999,999. It is the only not-null column and the primary key declared at the
        ' end.
        cmd = cmd & " ratekey                         " & str_numeric & "(13,0)         " & _
                    str_identity & "  not null,"

        cmd = cmd & " rateid                          char(10)              null,"
        cmd = cmd & " ratedoc                         char(1)               null    ,"
        cmd = cmd & " ratedate                        " & str_date & "               null    ,"
        ' str_SQLNull goes before the default clause and str_OracleNull after it, so a dialect can
        ' place its nullability keyword on either side of DEFAULT. An insert that omits rateuserid
        ' gets whatever str_df_user evaluates to.
        cmd = cmd & " rateuserid                      " & str_varchar & "(30) " & str_SQLNull & " default(" & str_df_user & ") " & str_OracleNull & ","
        cmd = cmd & " rateugrp                        char(1)               null    ,"
        cmd = cmd & " ratecamp                        char(6)               null,"
        cmd = cmd & " ratecampyr                      char(4)               null    ,"
        cmd = cmd & " rateaskamt                      " & str_money & "                 null    ,"
        cmd = cmd & " rateaskrat                      char(6)               null,"
        cmd = cmd & " ratecultiv                      char(6)               null,"
        cmd = cmd & " ratestatus                      char(6)               null,"
        cmd = cmd & " ratebegin                       " & str_date & "               null    ,"
        cmd = cmd & " rateend                         " & str_date & "               null    ,"
        cmd = cmd & " rateflag                        char(1)               null    ,"
        cmd = cmd & " ratesource                      char(6)               null,"
        ' numeric(10,0) stores integers of up to ten digits, for example 9999999999. A fractional
        ' value such as 12.7 cannot be stored with its fraction at scale 0.
        cmd = cmd & " ratepoint                       " & str_numeric & "(10,0)                   null    ,"
        cmd = cmd & " ratefnum                        char(2)               null    ,"
        cmd = cmd & " ratecrdate                      " & str_date & "               null    ,"
        ' Only the comment column is declared at width 4000; the other free-text columns stop at
        ' 255.
        cmd = cmd & " ratecomm                        " & str_varchar & "(4000)      null,"
        cmd = cmd & " ratedate1                        " & str_date & "      null,"
        cmd = cmd & " ratedate2                        " & str_date & "      null,"
        cmd = cmd & " ratemny1                         " & str_money & "     null,"
        cmd = cmd & " ratemny2                         " & str_money & "     null,"
        cmd = cmd & " ratenum1                         " & str_numeric & " (10,0) null,"
        cmd = cmd & " ratenum2                         " & str_numeric & " (10,0) null,"
        cmd = cmd & " rateyesno                        char(1)           null,"
        cmd = cmd & " ratelook1                        char(6)               null,"
        cmd = cmd & " ratelook2                        char(6)               null,"
        cmd = cmd & " ratelook3                        char(6)               null,"
        cmd = cmd & " ratetext                         " & str_varchar & " (255) null,   "
        cmd = cmd & " ratejntid                        char(10)              null,"
        ' ratejntkey and rateupkey use the same numeric(13,0) shape as ratekey, so either can hold
        ' any key value the identity column produces.
        cmd = cmd & " ratejntkey                       " & str_numeric & "(13,0)  null,"
        cmd = cmd & " ratepend         char(1)                    null,"
        cmd = cmd & " rateupkey        " & str_numeric & " (13,0) null,"

        ' From here the fragments begin with the column name and no leading space. The comma that
        ' ends the previous fragment is enough to separate them in SQL.
        cmd = cmd & "ratedate3    " & str_date & "   null,"
        cmd = cmd & "ratedate4    " & str_date & "   null,"
        cmd = cmd & "ratedate5    " & str_date & "   null,"
        cmd = cmd & "ratedate6    " & str_date & "   null,"
        cmd = cmd & "ratedate7    " & str_date & "   null,"
        cmd = cmd & "ratedate8    " & str_date & "   null,"
        cmd = cmd & "ratedate9    " & str_date & "   null,"
        ' The tenth to twelfth spare dates are spelled "dte", not "date". Queries and code that
        ' read these columns must use these exact names.
        cmd = cmd & "ratedte10    " & str_date & "   null,"
        cmd = cmd & "ratedte11    " & str_date & "   null,"
        cmd = cmd & "ratedte12    " & str_date & "   null,"
        cmd = cmd & "ratemny3     " & str_money & "   null,"
        cmd = cmd & "ratemny4     " & str_money & "   null,"
        cmd = cmd & "ratemny5     " & str_money & "   null,"
        cmd = cmd & "ratemny6     " & str_money & "   null,"
        cmd = cmd & "ratemny7     " & str_money & "   null,"
        cmd = cmd & "ratemny8     " & str_money & "   null,"
        cmd = cmd & "ratemny9     " & str_money & "   null,"
        cmd = cmd & "ratemny10    " & str_money & "   null,"
        cmd = cmd & "ratemny11    " & str_money & "   null,"
        cmd = cmd & "ratemny12    " & str_money & "   null,"
        cmd = cmd & "ratenum3     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "ratenum4     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "ratenum5     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "ratenum6     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "ratenum7     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "ratenum8     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "ratenum9     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "ratenum10    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "ratenum11    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "ratenum12    " & str_numeric & "(10,0)   null,"

        ' The check columns default to 'N' when an insert leaves them out. They stay nullable, so
        ' an explicit NULL is still stored as NULL.
        cmd = cmd & "ratechk1     char(1) default('N')     null,"
        cmd = cmd & "ratechk2     char(1) default('N')     null,"
        cmd = cmd & "ratechk3     char(1) default('N')     null,"
        cmd = cmd & "ratechk4     char(1) default('N')     null,"
        cmd = cmd & "ratechk5     char(1) default('N')     null,"
        cmd = cmd & "ratechk6     char(1) default('N')     null,"
        cmd = cmd & "ratechk7     char(1) default('N')     null,"
        cmd = cmd & "ratechk8     char(1) default('N')     null,"
        cmd = cmd & "ratechk9     char(1) default('N')     null,"
        cmd = cmd & "ratechk10    char(1) default('N')     null,"

        cmd = cmd & "ratetxt1     " & str_varchar & "(255)   null,"
        cmd = cmd & "ratetxt2     " & str_varchar & "(255)   null,"
        cmd = cmd & "ratetxt3     " & str_varchar & "(255)   null,"
        cmd = cmd & "ratetxt4     " & str_varchar & "(255)   null,"
        ' This fragment has no trailing comma; the next one supplies it as a leading comma. The
        ' SQL comes out the same, but the two must be edited together.
        cmd = cmd & "ratetxt5     " & str_varchar & "(255)   null"

        cmd = cmd & ",ratelook4    char(6)                   null,"
        cmd = cmd & "ratelook5    char(6)                    null,"
        cmd = cmd & "ratelook6    char(6)                    null,"

        ' A tab character separates the column name from its type here. SQL accepts a tab as
        ' whitespace, so the definition parses like the others.
        cmd = cmd & "rateadesrc" & vbTab & "char(30)    null,"

        ' Only rating_pending has ratecmpdiv and ratecmpdnm. The media and donor tables have no
        ' matching columns.
        cmd = cmd & "ratecmpdiv  char(12)       null,"
        ' The trailing comma is what separates the last column from the constraint clause that
        ' follows.
        cmd = cmd & "ratecmpdnm  " & str_varchar & "(120)  null, "

        ' The second closing parenthesis ends the column list. Anything added to a column list
        ' must come before this line.
        cmd = cmd & " constraint pk_rating_pending primary key (ratekey))"
        ' str_tablespdata is appended after the closing parenthesis, so it can only carry
        ' table-level options for the dialect, not column definitions.
        cmd = cmd & str_tablespdata
        ' The whole statement is sent in one call, with Len(cmd) as its length. The result lands
        ' in the shared retcode.
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        ' Only SQL_ERROR is treated as failure. Any other return code, including success with
        ' info, takes the grant path.
        If retcode = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            ' Option 0 is ODBC's SQL_CLOSE. It closes any pending results on ghstmt so the next
            ' sub can reuse the handle.
            retcode = SQLFreeStmt(ghstmt, 0)
            ' Grants run only after the table exists. The name passed must match the created table
            ' exactly.
            grant_default_tables("rating_pending")
        End If
    End Sub

    ''' <summary>
    ''' Creates media_pending in the same way as rating_pending. It has no joint id/key columns,
    ''' none of lookups 4 to 6, and no cmpdiv pair, and its fixed fields describe a reference,
    ''' issue, volume and page instead.
    ''' </summary>
    Public Sub media_pending_create()
        cmd = "create table media_pending("
        ' An identity numeric(13,0) key, the only not-null column and the primary key named in the
        ' constraint below.
        cmd = cmd & " mediakey                        " & str_numeric & "(13,0)         " & str_identity & " not null,"
        cmd = cmd & " mediaid                         char(10)              null,"
        cmd = cmd & " mediadoc                        char(1)               null    ,"
        cmd = cmd & " mediadate                       " & str_date & "               null    ,"
        ' Same placement of the dialect null keywords around the str_df_user default as in the
        ' other two tables.
        cmd = cmd & " mediauid                        " & str_varchar & "(30) " & str_SQLNull & " default(" & str_df_user & ") " & str_OracleNull & ","
        cmd = cmd & " mediaugrp                       char(1)               null    ,"
        cmd = cmd & " mediaref                        char(6)               null,"
        cmd = cmd & " mediarefdt                      " & str_date & "               null    ,"
        cmd = cmd & " mediarftyp                      char(6)               null,"
        cmd = cmd & " mediaissue                      char(10)              null    ,"
        cmd = cmd & " mediavol                        char(10)              null    ,"
        cmd = cmd & " mediapage                       char(10)              null    ,"
        cmd = cmd & " mediasourc                      char(6)               null,"
        cmd = cmd & " mediapoint                      " & str_numeric & "(10,0)                   null    ,"
        cmd = cmd & " mediafnum                       char(2)               null    ,"
        cmd = cmd & " mediacrdat                      " & str_date & "               null    ,"
        cmd = cmd & " mediacomm                       " & str_varchar & "(4000)      null,"
        cmd = cmd & " mediadate1                        " & str_date & "      null,"
        cmd = cmd & " mediadate2                        " & str_date & "      null,"
        cmd = cmd & " mediamny1                         " & str_money & "     null,"
        cmd = cmd & " mediamny2                         " & str_money & "     null,"
        cmd = cmd & " medianum1                         " & str_numeric & " (10,0) null,"
        cmd = cmd & " medianum2                         " & str_numeric & " (10,0) null,"
        cmd = cmd & " mediayesno                        char(1)           null,"
        cmd = cmd & " medialook1                        char(6)               null,"
        cmd = cmd & " medialook2                        char(6)               null,"
        cmd = cmd & " medialook3                        char(6)               null,"
        cmd = cmd & " mediatext                         " & str_varchar & " (255) null,   "
        ' mediaupkey matches the key's numeric(13,0) shape, so it can hold any mediakey value.
        cmd = cmd & " mediapend         char(1)                    null,"
        cmd = cmd & " mediaupkey        " & str_numeric & " (13,0) null,"

        cmd = cmd & "mediadate3    " & str_date & "   null,"
        cmd = cmd & "mediadate4    " & str_date & "   null,"
        cmd = cmd & "mediadate5    " & str_date & "   null,"
        cmd = cmd & "mediadate6    " & str_date & "   null,"
        cmd = cmd & "mediadate7    " & str_date & "   null,"
        cmd = cmd & "mediadate8    " & str_date & "   null,"
        cmd = cmd & "mediadate9    " & str_date & "   null,"
        ' As in the other tables, spare dates 10 to 12 are spelled "dte".
        cmd = cmd & "mediadte10    " & str_date & "   null,"
        cmd = cmd & "mediadte11    " & str_date & "   null,"
        cmd = cmd & "mediadte12    " & str_date & "   null,"
        cmd = cmd & "mediamny3     " & str_money & "   null,"
        cmd = cmd & "mediamny4     " & str_money & "   null,"
        cmd = cmd & "mediamny5     " & str_money & "   null,"
        cmd = cmd & "mediamny6     " & str_money & "   null,"
        cmd = cmd & "mediamny7     " & str_money & "   null,"
        cmd = cmd & "mediamny8     " & str_money & "   null,"
        cmd = cmd & "mediamny9     " & str_money & "   null,"
        cmd = cmd & "mediamny10    " & str_money & "   null,"
        cmd = cmd & "mediamny11    " & str_money & "   null,"
        cmd = cmd & "mediamny12    " & str_money & "   null,"
        cmd = cmd & "medianum3     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "medianum4     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "medianum5     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "medianum6     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "medianum7     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "medianum8     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "medianum9     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "medianum10    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "medianum11    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "medianum12    " & str_numeric & "(10,0)   null,"

        ' Defaults to 'N' when omitted on insert but remains nullable.
        cmd = cmd & "mediachk1     char(1) default('N')     null,"
        cmd = cmd & "mediachk2     char(1) default('N')     null,"
        cmd = cmd & "mediachk3     char(1) default('N')     null,"
        cmd = cmd & "mediachk4     char(1) default('N')     null,"
        cmd = cmd & "mediachk5     char(1) default('N')     null,"
        cmd = cmd & "mediachk6     char(1) default('N')     null,"
        cmd = cmd & "mediachk7     char(1) default('N')     null,"
        cmd = cmd & "mediachk8     char(1) default('N')     null,"
        cmd = cmd & "mediachk9     char(1) default('N')     null,"
        cmd = cmd & "mediachk10    char(1) default('N')     null,"

        cmd = cmd & "mediatxt1     " & str_varchar & "(255)   null,"
        cmd = cmd & "mediatxt2     " & str_varchar & "(255)   null,"
        cmd = cmd & "mediatxt3     " & str_varchar & "(255)   null,"
        cmd = cmd & "mediatxt4     " & str_varchar & "(255)   null,"
        ' Unlike the other two tables, the text block ends with its own comma because no lookup
        ' columns follow here.
        cmd = cmd & "mediatxt5     " & str_varchar & "(255)   null,"

        ' This column is named mediaadesr, while the rating and donor tables use ...adesrc. The
        ' name must be kept exactly as written.
        cmd = cmd & "mediaadesr" & vbTab & "char(30)    null,"

        ' The constraint name is unique per table, so running all three subs against one schema
        ' does not collide.
        cmd = cmd & " constraint pk_media_pending primary key (mediakey))"
        cmd = cmd & str_tablespdata
        ' Executes on the shared ghstmt after rating_pending's call has closed it on success.
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        ' Only SQL_ERROR counts as failure. The error is described using both the connection and
        ' statement handles.
        If retcode = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            retcode = SQLFreeStmt(ghstmt, 0)
            ' Default grants apply only once the create has not returned SQL_ERROR.
            grant_default_tables("media_pending")
        End If
    End Sub

    ''' <summary>
    ''' Creates donor_pending with the same layout: identity key, fixed fields, then the numbered
    ''' spare columns, lookups 4 to 6 and the adesrc column. Like rating_pending it has joint id/key
    ''' columns, but not the cmpdiv pair.
    ''' </summary>
    Public Sub donor_pending_create()
        cmd = "create table donor_pending("
        ' Identity key at numeric(13,0); it is the only not-null column and the primary key below.
        cmd = cmd & " donrkey                         " & str_numeric & "(13,0)   " & _
                    str_identity & " not null,"
        cmd = cmd & " donrid                          char(10)              null,"
        cmd = cmd & " donrdoc                         char(1)               null,"
        cmd = cmd & " donrdate                        " & str_date & "               null,"
        ' The user column keeps the same null-keyword placement and str_df_user default as
        ' rateuserid and mediauid.
        cmd = cmd & " donruid                         " & str_varchar & "(30) " & str_SQLNull & " default(" & str_df_user & ") " & str_OracleNull & ","
        cmd = cmd & " donrugrp                        char(1)               null,"
        cmd = cmd & " donrreslvl                      char(6)               null,"
        cmd = cmd & " donrresdt                       " & str_date & "               null    ,"
        ' donrcpcity uses the money type rather than numeric, so it can hold amounts with a
        ' fractional part.
        cmd = cmd & " donrcpcity                      " & str_money & "                 null,"
        cmd = cmd & " donrcrdate                      " & str_date & "               null,"
        cmd = cmd & " donrsource                      char(6)               null,"
        cmd = cmd & " donrpoint                       " & str_numeric & "(10,0)                   null    ,"
        cmd = cmd & " donrfnum                        char(2)               null,"
        cmd = cmd & " donrcomm                        " & str_varchar & "(4000)          null,"
        cmd = cmd & " donrlattr                       char(1)               null,"
        cmd = cmd & " donrlrel                        char(1)               null,"
        cmd = cmd & " donrtrack                       char(1)               null,"
        cmd = cmd & " donrresfl                       char(1)               null,"
        cmd = cmd & " donrdate1                        " & str_date & "      null,"
        cmd = cmd & " donrdate2                        " & str_date & "      null,"
        cmd = cmd & " donrmny1                         " & str_money & "     null,"
        cmd = cmd & " donrmny2                         " & str_money & "     null,"
        cmd = cmd & " donrnum1                         " & str_numeric & " (10,0) null,"
        cmd = cmd & " donrnum2                         " & str_numeric & " (10,0) null,"
        cmd = cmd & " donryesno                        char(1)           null,"
        cmd = cmd & " donrlook1                        char(6)               null,"
        cmd = cmd & " donrlook2                        char(6)               null,"
        cmd = cmd & " donrlook3                        char(6)               null,"
        cmd = cmd & " donrtext                         " & str_varchar & " (255) null,   "
        cmd = cmd & " donrjntid                        char(10)                   null,   "
        ' donrjntkey and donrupkey share the key's numeric(13,0) shape, so they can hold any
        ' donrkey value.
        cmd = cmd & " donrjntkey                       " & str_numeric & " (13,0) null,   "
        cmd = cmd & " donrpend                         char(1)                    null,"
        cmd = cmd & " donrupkey        " & str_numeric & " (13,0) null,"

        cmd = cmd & "donrdate3    " & str_date & "   null,"
        cmd = cmd & "donrdate4    " & str_date & "   null,"
        cmd = cmd & "donrdate5    " & str_date & "   null,"
        cmd = cmd & "donrdate6    " & str_date & "   null,"
        cmd = cmd & "donrdate7    " & str_date & "   null,"
        cmd = cmd & "donrdate8    " & str_date & "   null,"
        cmd = cmd & "donrdate9    " & str_date & "   null,"
        ' Spare dates 10 to 12 are spelled "dte" here as well.
        cmd = cmd & "donrdte10    " & str_date & "   null,"
        cmd = cmd & "donrdte11    " & str_date & "   null,"
        cmd = cmd & "donrdte12    " & str_date & "   null,"
        cmd = cmd & "donrmny3     " & str_money & "   null,"
        cmd = cmd & "donrmny4     " & str_money & "   null,"
        cmd = cmd & "donrmny5     " & str_money & "   null,"
        cmd = cmd & "donrmny6     " & str_money & "   null,"
        cmd = cmd & "donrmny7     " & str_money & "   null,"
        cmd = cmd & "donrmny8     " & str_money & "   null,"
        cmd = cmd & "donrmny9     " & str_money & "   null,"
        cmd = cmd & "donrmny10    " & str_money & "   null,"
        cmd = cmd & "donrmny11    " & str_money & "   null,"
        cmd = cmd & "donrmny12    " & str_money & "   null,"
        cmd = cmd & "donrnum3     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "donrnum4     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "donrnum5     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "donrnum6     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "donrnum7     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "donrnum8     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "donrnum9     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "donrnum10    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "donrnum11    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "donrnum12    " & str_numeric & "(10,0)   null,"

        ' Defaults to 'N' when omitted on insert; an explicit NULL is still allowed.
        cmd = cmd & "donrchk1     char(1) default('N')     null,"
        cmd = cmd & "donrchk2     char(1) default('N')     null,"
        cmd = cmd & "donrchk3     char(1) default('N')     null,"
        cmd = cmd & "donrchk4     char(1) default('N')     null,"
        cmd = cmd & "donrchk5     char(1) default('N')     null,"
        cmd = cmd & "donrchk6     char(1) default('N')     null,"
        cmd = cmd & "donrchk7     char(1) default('N')     null,"
        cmd = cmd & "donrchk8     char(1) default('N')     null,"
        cmd = cmd & "donrchk9     char(1) default('N')     null,"
        cmd = cmd & "donrchk10    char(1) default('N')     null,"

        cmd = cmd & "donrtxt1     " & str_varchar & "(255)   null,"
        cmd = cmd & "donrtxt2     " & str_varchar & "(255)   null,"
        cmd = cmd & "donrtxt3     " & str_varchar & "(255)   null,"
        cmd = cmd & "donrtxt4     " & str_varchar & "(255)   null,"
        ' As in rating_pending, the comma moves to the start of the next fragment. Both lines must
        ' change together.
        cmd = cmd & "donrtxt5     " & str_varchar & "(255)   null"

        cmd = cmd & ",donrlook4    char(6)                   null,"
        cmd = cmd & "donrlook5    char(6)                    null,"
        cmd = cmd & "donrlook6    char(6)                    null,"

        ' A tab separates the name and type here; it parses as ordinary whitespace.
        cmd = cmd & "donradesrc" & vbTab & "char(30)    null,"

        ' The trailing comma from the previous fragment separates the last column from this
        ' constraint. The second parenthesis closes the column list.
        cmd = cmd & " constraint pk_donor_pending primary key (donrkey))"
        ' The table-level dialect clause goes after the closing parenthesis, exactly as for the
        ' other two tables.
        cmd = cmd & str_tablespdata
        ' Same single execute on the shared handle. If rating_pending or media_pending failed
        ' earlier, this still runs, because the subs do not check each other's results.
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))
        If retcode = SQL_ERROR Then
            DescribeError(ghdbc, ghstmt)
        Else
            ' SQL_CLOSE (option 0) releases results on ghstmt so the handle is ready for whatever
            ' runs next.
            retcode = SQLFreeStmt(ghstmt, 0)
            ' The grant names donor_pending and runs only on the non-error path.
            grant_default_tables("donor_pending")
        End If
    End Sub
End Module
