''' <summary>
''' Holds the current session's values: the user, the database connection details, the licence
''' flags, the ini file path, the sector access string and the company in use. Each property reads
''' or writes its own backing field directly, with no validation and no link between properties. A
''' new instance starts as an unlicensed demo session, with user level 0 and every string empty,
''' until a caller assigns values.
''' </summary>
Public Class cl_sessao
    Private myUserId As String = String.Empty
    Private myUserName As String = String.Empty
    Private myUserNivel As Integer = 0
    ''' <summary>
    ''' Stored on its own: setting Servidor, NomeBaseDados, SqlUser or SqlPassword does not rebuild
    ''' this string.
    ''' </summary>
    Private myConnectionString As String = String.Empty
    Private myLicenciado As Boolean = False
    ''' <summary>
    ''' Starts as True while Licenciado starts as False, so an untouched instance reads as an
    ''' unlicensed demo.
    ''' </summary>
    Private myVersaoDemo As Boolean = True
    Private myServidor As String = String.Empty
    Private mySqlUser As String = String.Empty
    Private mySqlPassword As String = String.Empty
    Private myNomeBaseDados As String = String.Empty
    Private myFicheiroIni As String = String.Empty
    ''' <summary>
    ''' Kept as one raw string; this class does not parse or check its format.
    ''' </summary>
    Private myAcessoSectores As String = String.Empty
    Private myEmpresa As String = String.Empty
    Private myEmpresa_Nome As String = String.Empty

    Public Property User_Id() As String
        Get
            Return myUserId
        End Get
        Set(ByVal value As String)
            myUserId = value
        End Set
    End Property

    Public Property User_Name() As String
        Get
            Return myUserName
        End Get
        Set(ByVal value As String)
            myUserName = value
        End Set
    End Property

    ''' <summary>
    ''' Any integer is accepted, including negatives; no range is enforced here.
    ''' </summary>
    Public Property User_Nivel() As Integer
        Get
            Return myUserNivel
        End Get
        Set(ByVal value As Integer)
            myUserNivel = value
        End Set
    End Property

    Public Property ConnectionString() As String
        Get
            Return myConnectionString
        End Get
        Set(ByVal value As String)
            myConnectionString = value
        End Set
    End Property

    ''' <summary>
    ''' Licenciado and VersaoDemo are independent, so a caller that sets only one can leave both
    ''' True or both False.
    ''' </summary>
    Public Property Licenciado() As Boolean
        Get
            Return myLicenciado
        End Get
        Set(ByVal value As Boolean)
            myLicenciado = value
        End Set
    End Property

    Public Property VersaoDemo() As Boolean
        Get
            Return myVersaoDemo
        End Get
        Set(ByVal value As Boolean)
            myVersaoDemo = value
        End Set
    End Property

    Public Property Servidor() As String
        Get
            Return myServidor
        End Get
        Set(ByVal value As String)
            myServidor = value
        End Set
    End Property

    Public Property NomeBaseDados() As String
        Get
            Return myNomeBaseDados
        End Get
        Set(ByVal value As String)
            myNomeBaseDados = value
        End Set
    End Property

    Public Property SqlUser() As String
        Get
            Return mySqlUser
        End Get
        Set(ByVal value As String)
            mySqlUser = value
        End Set
    End Property

    ''' <summary>
    ''' Returned exactly as assigned; nothing here encodes or clears the value.
    ''' </summary>
    Public Property SqlPassword() As String
        Get
            Return mySqlPassword
        End Get
        Set(ByVal value As String)
            mySqlPassword = value
        End Set
    End Property

    Public Property FicheiroIni() As String
        Get
            Return myFicheiroIni
        End Get
        Set(ByVal value As String)
            myFicheiroIni = value
        End Set
    End Property

    Public Property AcessoSectores() As String
        Get
            Return myAcessoSectores
        End Get
        Set(ByVal value As String)
            myAcessoSectores = value
        End Set
    End Property

    ''' <summary>
    ''' Backed by myEmpresa, not by a field named after the property, and Empresa_Uso_Nome is
    ''' likewise backed by myEmpresa_Nome.
    ''' </summary>
    Public Property Empresa_Uso() As String
        Get
            Return myEmpresa
        End Get
        Set(ByVal value As String)
            myEmpresa = value
        End Set
    End Property

    Public Property Empresa_Uso_Nome() As String
        Get
            Return myEmpresa_Nome
        End Get
        Set(ByVal value As String)
            myEmpresa_Nome = value
        End Set
    End Property

End Class
