''' <summary>
''' Holds globals shared across the conversion together with membership table creation functions.
''' The str_ variables carry dialect-specific SQL fragments that other modules splice into generated
''' statements, and the C_ constants give distinct Short codes 0 through 12. Every creation function
''' here only returns 0, without touching its argument or issuing SQL.
''' </summary>
Module Membership

    ' *** GLOBAL *** 
    Public filenum As Short
    Public stopprog As Boolean

    ' HERE ARE ALL OF THE UNIQUE FUNCTIONS AND VARIABLES USED SPECIFICALLY TO
    ' CONVERT FROM ORACLE TO SQL.

    Public index As Short
    Public str_nonclustered As String = ""

    '------------------------------------------------------------------
    '------------------------------------------------------------------
    Public Function benefits_create(ByRef ctype_Renamed As Short) As Short

    End Function

    '------------------------------------------------------------------
    '------------------------------------------------------------------
    ' this specific version of these vars only works with SQL
    Public str_tablespdata, str_tablespindex, str_tablespreports As String
    Public str_varchar, str_numeric, str_date As String
    Public str_money, str_identity As String
    ''' <summary>
    ''' str_nocheck is inserted right after the table name in the SQL Server ALTER built by
    ''' pending_constraints, ahead of the DEFAULT clauses.
    ''' </summary>
    Public str_nocheck As String
    ''' <summary>
    ''' str_df_user is pasted inside DEFAULT (...) by pending_constraints on both platforms, so it
    ''' must be an expression valid for the target database.
    ''' </summary>
    Public str_SQLNull, str_OracleNull, str_df_user, str_df_date As String
    Public millreports As String
    ''' <summary>
    ''' Bounds are inclusive, giving 101 rows of two strings each.
    ''' </summary>
    Private ltable(100, 1) As String


    ''' <summary>
    ''' Each value is distinct; 8 to 12 are the DROP counterparts of CHECK, DEFAULT, FKEYS, INDEX
    ''' and PKEYS, while TABLE, TRIGGER and PROC have none.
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

    Public holdvalue As Short

    Public Function benefitlevel_create(ByRef ctype_Renamed As Short) As Short

        benefitlevel_create = 0
    End Function

    Public Function membership_benefits_create(ByRef ctype_Renamed As Short) As Short

        membership_benefits_create = 0

    End Function

    Public Function membership_publications_create(ByRef ctype_Renamed As Short) As Short

        membership_publications_create = 0

    End Function

    Public Function membership_classification_create(ByRef ctype_Renamed As Short) As Short

        membership_classification_create = 0
    End Function

    Public Function publication_name_create(ByRef ctype_Renamed As Short) As Short

        publication_name_create = 0
    End Function

    Public Function subscriptionlevel_create(ByRef ctype_Renamed As Short) As Short

        subscriptionlevel_create = 0
    End Function

    Public Function membership_type_create(ByRef ctype_Renamed As Short) As Short
        membership_type_create = 0
    End Function

    Public Function benefit_type_create(ByRef ctype_Renamed As Short) As Short

        benefit_type_create = 0
    End Function

    Public Function subscription_create(ByRef ctype_Renamed As Short) As Short

        subscription_create = 0
    End Function

    Public Function membershipcards_create(ByRef ctype_Renamed As Short) As Short

        membershipcards_create = 0
    End Function

    Public Function membership_create(ByRef ctype_Renamed As Short) As Short

        membership_create = 0

    End Function

End Module
