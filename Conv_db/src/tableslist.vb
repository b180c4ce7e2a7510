''' <summary>
''' Pairs a name with an integer ID; ToString returns only the name, so anything showing the object
''' as text displays the name while ItemData keeps the ID.
''' </summary>
Public Class tableslist
    Private sName As String
    Private iID As Integer

    ''' <summary>
    ''' Starts with an empty name and ID 0, so ToString gives "" until Name is set.
    ''' </summary>
    Public Sub New()
        MyBase.new()
        sName = ""
        iID = 0

    End Sub

    'constructor for the class
    Public Sub New(ByVal Name As String, ByVal ID As Integer)
        MyBase.new()
        sName = Name
        iID = ID
    End Sub

    Public Property Name() As String

        Get
            Return sName
        End Get

        Set(ByVal value As String)
            sName = value
        End Set
    End Property

    Public Property ItemData() As Integer
        Get
            Return iID
        End Get

        Set(ByVal value As Integer)
            iID = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return sName
    End Function
End Class
