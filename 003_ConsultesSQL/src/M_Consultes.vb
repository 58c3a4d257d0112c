''' <summary>
''' State shared by the query forms: the text of the query being run, the connection it runs on
''' (CON for OLEDB, CON_O for ODBC, Connexio_Actual its CONNEXIONS code), the suffix lists of the
''' query and the criteria strings the criteria form builds.
''' </summary>
Public Module M_Consultes

    Public SQL_Consulta As String = ""

    Public CON As OleDb.OleDbConnection
    Public CON_O As Odbc.OdbcConnection
    Public Connexio_Actual As String = ""

    ' Comma-separated column-name fragments of the query (CONSULTES_SQL.SUFIXES_*_SQL), handed on
    ' by M_Criteris.GenerarSufixes_*.
    Public Sufixes_X As String = ""
    Public Sufixes_V As String = ""
    Public Sufixes_Having As String = ""
    Public Sufixes_Instr_Having As String = ""

    Public Criteris_Total As String = ""
    Public Criteris_X As String = ""
    Public Criteris_V As String = ""
    Public Having_Total As String = ""
    Public Instr_Having_Total As String = ""

End Module
