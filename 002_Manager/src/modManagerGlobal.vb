Module modManagerGlobal

    Public IfDb As DAO.Database 'Renlavik db

End Module
