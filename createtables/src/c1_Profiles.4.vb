Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Data
Imports Microsoft.Win32


Partial Module c1_Profiles

    ''' <summary>
    ''' Builds one ALTER TABLE statement for the attribute table in the shared cmd string and runs
    ''' it through ODBC on the shared statement handle ghstmt. The ctype_Renamed code picks the
    ''' clause set: 3 adds foreign keys, 1 adds Y/N and fixed-value checks, 6 adds the primary key,
    ''' and 2 sets column defaults. For code 2, a radio option on Form1 decides whether the defaults
    ''' are named constraints or a MODIFY list. The function returns -1 when the statement runs, and
    ''' 0 when ODBC reports an error after DescribeError has handled it. Because cmd and retcode are
    ''' module-level, each call overwrites them.
    ''' </summary>
    Public Function attribute_constraints(ByRef ctype_Renamed As Short) As Short
        ' Assignment rather than append resets cmd, so text left by an earlier call on the shared
        ' variable does not carry into this statement.
        cmd = "Alter table attribute "
        If ctype_Renamed = 3 Then ' foreign keys
            cmd = cmd & str_nocheck
            ' Each foreign key ties one attribute column to the table_code column of its lookup
            ' table, except attrid, which references corebio(coreid), and attradesrc, which
            ' references ade_source(table_val).
            cmd = cmd & "  constraint fk_attrid     foreign key (attrid)     References corebio(coreid),"
            cmd = cmd & "  constraint fk_attrsource foreign key (attrsource) References source_types(table_code),"
            cmd = cmd & "  constraint fk_attrdescr1 foreign key (attrdescr1) References attribute_descriptors(table_code),"
            cmd = cmd & "  constraint fk_attrdescr2 foreign key (attrdescr2) References attribute_descriptors2(table_code),"
            cmd = cmd & " constraint fk_attrlook1 foreign  key (attrlook1)  References attribute_lookup1(table_code),"
            cmd = cmd & " constraint fk_attrlook2 foreign  key (attrlook2)  References attribute_lookup2(table_code),"
            cmd = cmd & " constraint fk_attrlook3 foreign  key (attrlook3)  References attribute_lookup3(table_code),"
            cmd = cmd & " constraint fk_attrlook4 foreign  key (attrlook4)  References attribute_lookup4(table_code),"
            cmd = cmd & " constraint fk_attrlook5 foreign  key (attrlook5)  References attribute_lookup5(table_code),"
            cmd = cmd & " constraint fk_attrlook6 foreign  key (attrlook6)  References attribute_lookup6(table_code),"
            cmd = cmd & " constraint fk_attradesrc foreign  key (attradesrc)  References ade_source(table_val),"
            ' The last clause has no trailing comma, so the comma-separated list ends here before
            ' paren is appended.
            cmd = cmd & "  constraint fk_attrtype   foreign key (attrtype)   References attribute_types(table_code)"
            cmd = cmd & paren
        ElseIf ctype_Renamed = 1 Then ' check constraints
            cmd = cmd & str_nocheck
            ' Each flag column is limited to 'Y' or 'N', and the 'N' defaults set under code 2
            ' fall inside these checks.
            cmd = cmd & " constraint ck_attryesno   CHECK (attryesno in ('Y','N')),"
            cmd = cmd & " constraint ck_attrpend   CHECK (attrpend  in ('Y','N')),"
            cmd = cmd & " constraint ck_attrpubfl  CHECK (attrpubfl in ('Y','N')),"
            cmd = cmd & " constraint ck_attrchk1  CHECK (attrchk1 in ('Y','N')),"
            cmd = cmd & " constraint ck_attrchk2  CHECK (attrchk2 in ('Y','N')),"
            cmd = cmd & " constraint ck_attrchk3  CHECK (attrchk3 in ('Y','N')),"
            cmd = cmd & " constraint ck_attrchk4  CHECK (attrchk4 in ('Y','N')),"
            cmd = cmd & " constraint ck_attrchk5  CHECK (attrchk5 in ('Y','N')),"
            cmd = cmd & " constraint ck_attrchk6  CHECK (attrchk6 in ('Y','N')),"
            cmd = cmd & " constraint ck_attrchk7  CHECK (attrchk7 in ('Y','N')),"
            cmd = cmd & " constraint ck_attrchk8  CHECK (attrchk8 in ('Y','N')),"
            cmd = cmd & " constraint ck_attrchk9  CHECK (attrchk9 in ('Y','N')),"
            cmd = cmd & " constraint ck_attrchk10 CHECK (attrchk10 in ('Y','N')),"
            ' attrfnum is pinned to the single value '03', which is also its default under code 2,
            ' so rows inserted without it still pass this check.
            cmd = cmd & " CONSTRAINT ck_attrfnum CHECK (attrfnum = '03') "
            cmd = cmd & paren
        ElseIf ctype_Renamed = 6 Then ' add primary key constraint
            cmd = cmd & str_nocheck
            ' The key covers attrkey alone, with str_nonclustered placed between the key clause
            ' and the column list; this branch is closed with paren2 rather than paren.
            cmd = cmd & " constraint pk_attribute primary key " & str_nonclustered & " (attrkey) "
            cmd = cmd & paren2
        ElseIf ctype_Renamed = 2 Then
            'set the defaults
            If Form1.DefInstance.Option1(3).Checked Then ' add new
                cmd = cmd & str_nocheck
                ' The date and user defaults come from str_df_date and str_df_user, so the SQL
                ' expressions held there decide what gets stored. The other defaults are a blank,
                ' 0 or 'N'.
                cmd = cmd & " CONSTRAINT df_attrdoc    DEFAULT ('N')  FOR attrdoc, "
                cmd = cmd & " CONSTRAINT df_attrdate   DEFAULT (" & str_df_date & ")    FOR attrdate, "
                cmd = cmd & " CONSTRAINT df_attruserid DEFAULT (" & str_df_user & ")     FOR attruserid, "
                cmd = cmd & " CONSTRAINT df_attrugroup DEFAULT (' ')  FOR attrugroup, "
                cmd = cmd & " CONSTRAINT df_attrtype   DEFAULT (' ')  FOR attrtype, "
                cmd = cmd & " CONSTRAINT df_attrgroup  DEFAULT (' ')  FOR attrgroup, "
                cmd = cmd & " CONSTRAINT df_attrsource DEFAULT (' ')  FOR attrsource, "
                cmd = cmd & " CONSTRAINT df_attrlnkkey DEFAULT (0)    FOR attrlnkkey, "
                cmd = cmd & " CONSTRAINT df_attrdescr1 DEFAULT (' ')  FOR attrdescr1, "
                cmd = cmd & " CONSTRAINT df_attrdescr2 DEFAULT (' ')  FOR attrdescr2, "
                cmd = cmd & " CONSTRAINT df_attrfnum   DEFAULT ('03') FOR attrfnum, "
                cmd = cmd & " constraint df_attryesno   DEFAULT ('N') for attryesno,"
                cmd = cmd & " constraint df_attrpend   DEFAULT ('N') for attrpend,"
                cmd = cmd & " constraint df_attrpubfl   DEFAULT ('N') for attrpubfl,"
                cmd = cmd & " constraint df_attrjntid   DEFAULT (' ')  for attrjntid,"
                cmd = cmd & " constraint df_attrjntkey  DEFAULT (0)    for attrjntkey,"
                cmd = cmd & " constraint df_attrchk1   DEFAULT ('N') for attrchk1,"
                cmd = cmd & " constraint df_attrchk2   DEFAULT ('N') for attrchk2,"
                cmd = cmd & " constraint df_attrchk3   DEFAULT ('N') for attrchk3,"
                cmd = cmd & " constraint df_attrchk4   DEFAULT ('N') for attrchk4,"
                cmd = cmd & " constraint df_attrchk5   DEFAULT ('N') for attrchk5,"
                cmd = cmd & " constraint df_attrchk6   DEFAULT ('N') for attrchk6,"
                cmd = cmd & " constraint df_attrchk7   DEFAULT ('N') for attrchk7,"
                cmd = cmd & " constraint df_attrchk8   DEFAULT ('N') for attrchk8,"
                cmd = cmd & " constraint df_attrchk9   DEFAULT ('N') for attrchk9,"
                cmd = cmd & " constraint df_attrchk10  DEFAULT ('N') for attrchk10,"
                ' No paren is appended in this branch, so the statement ends after this last FOR
                ' clause.
                cmd = cmd & " CONSTRAINT df_attrcrdate DEFAULT (" & str_df_date & ")    FOR attrcrdate "
            Else ' modify
                ' The MODIFY list opens its own parenthesis here and closes it on the final column
                ' entry.
                cmd = cmd & " MODIFY ("
                cmd = cmd & " attrdoc    DEFAULT ('N'),"
                cmd = cmd & " attrdate   DEFAULT (" & str_df_date & "),"
                cmd = cmd & " attruserid DEFAULT (" & str_df_user & "),"
                cmd = cmd & " attrugroup DEFAULT (' '),"
                cmd = cmd & " attrtype   DEFAULT (' '),"
                cmd = cmd & " attrgroup  DEFAULT (' '),"
                cmd = cmd & " attrsource DEFAULT (' '),"
                cmd = cmd & " attrlnkkey DEFAULT (0) ,"
                cmd = cmd & " attrdescr1 DEFAULT (' '),"
                cmd = cmd & " attrdescr2 DEFAULT (' '),"
                cmd = cmd & " attrfnum   DEFAULT ('03'),"
                cmd = cmd & " attryesno  DEFAULT ('N'),"
                cmd = cmd & " attrpend   DEFAULT ('N'),"
                cmd = cmd & " attrpubfl  DEFAULT ('N'),"
                cmd = cmd & " attrjntid   DEFAULT (' '),"
                cmd = cmd & " attrjntkey  DEFAULT (0),"
                cmd = cmd & " attrchk1   DEFAULT ('N'),"
                cmd = cmd & " attrchk2   DEFAULT ('N'),"
                cmd = cmd & " attrchk3   DEFAULT ('N'),"
                cmd = cmd & " attrchk4   DEFAULT ('N'),"
                cmd = cmd & " attrchk5   DEFAULT ('N'),"
                cmd = cmd & " attrchk6   DEFAULT ('N'),"
                cmd = cmd & " attrchk7   DEFAULT ('N'),"
                cmd = cmd & " attrchk8   DEFAULT ('N'),"
                cmd = cmd & " attrchk9   DEFAULT ('N'),"
                cmd = cmd & " attrchk10  DEFAULT ('N'),"
                cmd = cmd & " attrcrdate DEFAULT (" & str_df_date & ") )"
            End If
        End If
        ' Lets the form process pending messages before the blocking ODBC call.
        System.Windows.Forms.Application.DoEvents()
        ' The text is sent as-is, with its length taken from Len; a result of -1 is the ODBC
        ' SQL_ERROR code.
        retcode = ODBC32.SQLExecDirect(ghstmt, cmd, VB.Len(cmd))
        If retcode = -1 Then
            DescribeError(ghdbc, ghstmt)
            Return 0
        End If
        ' Option 0 is SQL_CLOSE, which closes any open cursor on ghstmt so the next statement can
        ' reuse the handle; the result is stored but not checked.
        retcode = ODBC32.SQLFreeStmt(ghstmt, 0)
        ' -1 signals success, matching the Visual Basic value of True, while 0 above signals
        ' failure.
        Return -1

    End Function

End Module
