Imports MelviTor

Module M_Usuaris
    Friend Function Esborrar_Usuari(CODI1 As String) As Boolean
        Dim Comanda_SQL As OleDb.OleDbCommand   'Objecte que permetrà fer la següent comanda SQL:
        Try
            'Borrem l'usuari de la BdD:
            Comanda_SQL = BD.CreateCommand
            Comanda_SQL.CommandText = "DELETE * FROM USUARIS WHERE CODI_USU = ?"
            Comanda_SQL.Parameters.AddWithValue("@CODI_USU", If(CODI1, ""))
            Comanda_SQL.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Module
