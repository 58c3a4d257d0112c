Imports MelviTor

Module M_Tipus
    Friend Function Esborrar_Tipus(CODI1 As String) As Boolean
        Dim Comanda_SQL As OleDb.OleDbCommand   'Objecte que permetrà fer la següent comanda SQL:
        Dim SQL As String                       'Text de la comanda SQL
        Try
            'Borrem el tipus de la BdD:
            Comanda_SQL = BD.CreateCommand
            SQL = "DELETE * FROM CUPS_REALFICT WHERE CODI_CU = ?"
            Comanda_SQL.CommandText = SQL
            ' OLE DB binds ? by position, not by name; a Nothing code is sent as an empty string.
            Comanda_SQL.Parameters.AddWithValue("@CODI_CU", If(CODI1, ""))
            Comanda_SQL.ExecuteNonQuery()
            ' True even when no row matched.
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Module
