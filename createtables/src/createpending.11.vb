' Builds and runs the SQL that creates the attribute_pending table, and defines a small
' name-plus-number item class. The table statement is assembled into the shared cmd variable one
' column fragment at a time. Type names, the identity clause, nullability, the user default and
' the trailing storage clause come from module-level str_ tokens instead of being fixed in the
' text. The finished text is run through the ODBC handle ghstmt, any error is reported, the
' statement is closed, and default grants are applied to the new table.
Option Strict Off
Option Explicit On

Partial Module createpending

    ''' <summary>
    ''' The table is created in one pass: column fragments are appended in order, then the
    ''' primary-key constraint, then the storage clause, then the text is executed. It does not
    ''' check whether the table already exists, so that case is left to the database's error result.
    ''' </summary>
    Public Sub attribute_pending_create()

        cmd = "create table attribute_pending ("
        ' attrkey is the only column declared not null and takes the identity token, so the
        ' database supplies its value; it is also the primary key declared at the end of the
        ' statement.
        cmd = cmd & " attrkey      " & str_numeric & "(13,0)         " & str_identity & " not null,"
        cmd = cmd & " attrid       char(10)              null,"
        cmd = cmd & " attrdoc      char(1)               null,"
        cmd = cmd & " attrdate     " & str_date & "              null,"
        ' Nullability for attruserid comes from str_SQLNull before the default and str_OracleNull
        ' after it, so the tokens decide where that keyword lands relative to
        ' default(str_df_user).
        cmd = cmd & " attruserid   " & str_varchar & "(30) " & str_SQLNull & " default(" & str_df_user & ") " & str_OracleNull & ","
        cmd = cmd & " attrugroup   char(1)               null,"
        cmd = cmd & " attrtype     char(6)               null,"
        cmd = cmd & " attrgroup    char(6)               null,"
        cmd = cmd & " attrstrt     " & str_date & "              null    ,"
        cmd = cmd & " attrstop     " & str_date & "              null    ,"
        cmd = cmd & " attrsource   char(6)               null,"
        cmd = cmd & " attrpoint    " & str_numeric & "(10,0)         null    ,"
        cmd = cmd & " attrlnkfil   char(2)               null    ,"
        cmd = cmd & " attrlnkkey   " & str_numeric & "(13,0)         null,"
        cmd = cmd & " attrdescr1   char(6)               null,"
        cmd = cmd & " attrdescr2   char(6)               null,"
        cmd = cmd & " attrpositn   char(30)              null    ,"
        cmd = cmd & " attrfnum     char(2)               null,"
        cmd = cmd & " attrcrdate   " & str_date & "              null,"
        cmd = cmd & " attrcomm     " & str_varchar & "(4000)          null,"
        cmd = cmd & " attrtypenm   " & str_varchar & "(65)           null,"
        cmd = cmd & " attrdate1    " & str_date & "              null,"
        cmd = cmd & " attrdate2    " & str_date & "              null,"
        cmd = cmd & " attrmny1     " & str_money & "                 null,"
        cmd = cmd & " attrmny2     " & str_money & "                 null,"
        cmd = cmd & " attrnum1     " & str_numeric & "(10,0) null,"
        cmd = cmd & " attrnum2     " & str_numeric & "(10,0) null,"
        cmd = cmd & " attryesno     char(1)               null,"
        cmd = cmd & " attrlook1     char(6)               null,"
        cmd = cmd & " attrlook2     char(6)               null,"
        cmd = cmd & " attrlook3     char(6)               null,"
        cmd = cmd & " attrtext      " & str_varchar & "(255) null,"
        cmd = cmd & " attrpend      char(1)               null,"
        cmd = cmd & " attrpubfl     char(1)            null,"
        cmd = cmd & " attrjntid        char(10)            NULL,"
        cmd = cmd & " attrjntkey       " & str_numeric & "(13,0)  null,"
        cmd = cmd & " attrupkey    " & str_numeric & "(13,0)         null,"

        'add for 10g
        cmd = cmd & "attrdate3    " & str_date & "   null,"
        cmd = cmd & "attrdate4    " & str_date & "   null,"
        cmd = cmd & "attrdate5    " & str_date & "   null,"
        cmd = cmd & "attrdate6    " & str_date & "   null,"
        cmd = cmd & "attrdate7    " & str_date & "   null,"
        cmd = cmd & "attrdate8    " & str_date & "   null,"
        cmd = cmd & "attrdate9    " & str_date & "   null,"
        cmd = cmd & "attrdte10    " & str_date & "   null,"
        cmd = cmd & "attrdte11    " & str_date & "   null,"
        cmd = cmd & "attrdte12    " & str_date & "   null,"
        cmd = cmd & "attrmny3     " & str_money & "   null,"
        cmd = cmd & "attrmny4     " & str_money & "   null,"
        cmd = cmd & "attrmny5     " & str_money & "   null,"
        cmd = cmd & "attrmny6     " & str_money & "   null,"
        cmd = cmd & "attrmny7     " & str_money & "   null,"
        cmd = cmd & "attrmny8     " & str_money & "   null,"
        cmd = cmd & "attrmny9     " & str_money & "   null,"
        cmd = cmd & "attrmny10    " & str_money & "   null,"
        cmd = cmd & "attrmny11    " & str_money & "   null,"
        cmd = cmd & "attrmny12    " & str_money & "   null,"
        cmd = cmd & "attrnum3     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "attrnum4     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "attrnum5     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "attrnum6     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "attrnum7     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "attrnum8     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "attrnum9     " & str_numeric & "(10,0)   null,"
        cmd = cmd & "attrnum10    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "attrnum11    " & str_numeric & "(10,0)   null,"
        cmd = cmd & "attrnum12    " & str_numeric & "(10,0)   null,"
        ' The ten attrchk flags default to 'N', so a row inserted without them gets 'N' rather
        ' than null.
        cmd = cmd & "attrchk1     char(1) default('N')     null,"
        cmd = cmd & "attrchk2     char(1) default('N')     null,"
        cmd = cmd & "attrchk3     char(1) default('N')     null,"
        cmd = cmd & "attrchk4     char(1) default('N')     null,"
        cmd = cmd & "attrchk5     char(1) default('N')     null,"
        cmd = cmd & "attrchk6     char(1) default('N')     null,"
        cmd = cmd & "attrchk7     char(1) default('N')     null,"
        cmd = cmd & "attrchk8     char(1) default('N')     null,"
        cmd = cmd & "attrchk9     char(1) default('N')     null,"
        cmd = cmd & "attrchk10    char(1) default('N')     null,"
        cmd = cmd & "attrtxt1     " & str_varchar & "(255)   null,"
        cmd = cmd & "attrtxt2     " & str_varchar & "(255)   null,"
        cmd = cmd & "attrtxt3     " & str_varchar & "(255)   null,"
        cmd = cmd & "attrtxt4     " & str_varchar & "(255)   null,"
        ' This fragment has no trailing comma; the next one starts with its own comma, so the
        ' column list stays correctly separated.
        cmd = cmd & "attrtxt5     " & str_varchar & "(255)   null"
        cmd = cmd & ",attrlook4    char(6)                   null,"
        cmd = cmd & "attrlook5    char(6)                    null,"
        cmd = cmd & "attrlook6    char(6)                    null,"
        ' A tab, rather than spaces, separates the column name from its type here, which SQL
        ' treats as whitespace.
        cmd = cmd & "attradesrc" & vbTab & "char(30)    null,"

        ' The constraint is the last item in the column list, and the closing parenthesis of the
        ' create statement is written here.
        cmd = cmd & " constraint pk_attribute_pending primary key (attrkey) )"
        ' str_tablespdata is appended after the closing parenthesis, where a storage clause
        ' follows a create table statement.
        cmd = cmd & str_tablespdata
        ' Len(cmd) passes the statement length explicitly, and the ODBC return code is kept in the
        ' shared retcode.
        retcode = SQLExecDirect(ghstmt, cmd, Len(cmd))

        ' In ODBC, -1 is SQL_ERROR, so only a hard failure is sent to DescribeError, together with
        ' the connection and statement handles.
        If retcode = -1 Then DescribeError(ghdbc, ghstmt)
        ' Option 0 is SQL_CLOSE. It closes the statement but keeps the ghstmt handle for the next
        ' command, and it runs whether or not the create succeeded.
        retcode = SQLFreeStmt(ghstmt, 0)

        ' The grants run on every call, even when the create failed.
        grant_default_tables("attribute_pending")

    End Sub

End Module
''' <summary>
''' Holds a display name with an integer ID. Both default to an empty string and 0 when the
''' parameterless constructor is used.
''' </summary>
Public Class tableslist
    Dim sName As String = ""
    Dim iID As Integer = 0

    Public Sub New()
        'end sub of new
    End Sub

    Public Sub New(ByVal Name As String, ByVal ID As Integer)
        sName = Name
        iID = ID
    End Sub

    Public Property Name() As String
        Get
            Name = sName
        End Get
        Set(ByVal value As String)
            sName = value
        End Set
    End Property

    ''' <summary>
    ''' ItemData reads and writes the integer given as ID to the constructor.
    ''' </summary>
    Public Property ItemData() As Integer
        Get
            ItemData = iID
        End Get
        Set(ByVal value As Integer)
            iID = value
        End Set
    End Property

    ''' <summary>
    ''' Returns only the name, so any control or code that shows this object as text shows sName and
    ''' never the ID.
    ''' </summary>
    Public Overrides Function ToString() As String
        ToString = sName
    End Function

End Class
