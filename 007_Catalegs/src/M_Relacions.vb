Imports MelviTor

Module M_Relacions
    Friend Function Esborrar_Relacio(CODI1 As String) As Boolean
        Dim Comanda_SQL As OleDb.OleDbCommand   'Objecte que permetrà fer la següent comanda SQL:
        Dim SQL As String                       'Text de la comanda SQL
        Try
            'Borrem la relació de la BdD:
            Comanda_SQL = BD.CreateCommand
            SQL = "DELETE * FROM RELACIO_COMPTAEL WHERE CODI_REL = ?"
            Comanda_SQL.CommandText = SQL
            ' Bound by position; Nothing becomes an empty string.
            Comanda_SQL.Parameters.AddWithValue("@CODI_REL", If(CODI1, ""))
            Comanda_SQL.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            ' Any error ends here as False, with no detail kept.
            Return False
        End Try
    End Function
End Module
