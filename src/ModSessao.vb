Module ModSessao
    ' The session that every query of Cl_Dados reads; the program's start fills its
    ' ConnectionString from My.Settings.
    Public mySession As New cl_sessao
End Module
