Imports MelviTor

Module M_Perfils
    Friend Function Esborrar_Perfil(CODI1 As String) As Boolean
        Dim Comanda_SQL As OleDb.OleDbCommand   'Objecte que permetrà fer la següent comanda SQL:
        Try
            'Borrem el perfil de la BdD:
            Comanda_SQL = BD.CreateCommand
            Comanda_SQL.CommandText = "DELETE * FROM PERFILSCAP WHERE CODI_PERC = ?"
            Comanda_SQL.Parameters.AddWithValue("@CODI_PERC", If(CODI1, ""))
            Comanda_SQL.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Module
