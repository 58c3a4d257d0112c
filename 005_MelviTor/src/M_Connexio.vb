''' <summary>
''' Holds the shared connection state: BD for the main database, DL for the local DadesLocals.mdb
''' file beside the executable, and TR for a transaction that other modules attach to their
''' commands. Conectar must run first. It reads the INI file, which supplies the main database path
''' and the font size, then opens DL and BD, and any failure along the way sets OFFLINE instead of
''' being raised. Desconectar closes whatever is still open and skips BD when offline.
''' </summary>
Public Module M_Connexio
    Public BD As New OleDb.OleDbConnection
    Public DL As New OleDb.OleDbConnection
    Public TR As OleDb.OleDbTransaction
    Public OFFLINE As Boolean = False
    Friend Const INI As String = "galrivio.ini"
    Public RutaLocal As String = Application.StartupPath & "\"
    Public RutaINI As String = RutaLocal & INI
    Public BBDD As String
    Public GalriVioFontSize As Single
    ' Lletra per defecte fins que es llegeix el fitxer INI (també si no es pot llegir)
    Public MyFont As New System.Drawing.Font("Microsoft Sans Serif", 8.25F)

    Public Sub Conectar()
        Dim Y As Exception

        Try
            Llegir_Fitxer_INI()
            MyFont = New System.Drawing.Font("Microsoft Sans Serif", GalriVioFontSize)
            ObrirDadesLocals()
            ObrirBBDD()
        Catch Y
            OFFLINE = True
        End Try
    End Sub

    Public Sub Desconectar()
        If DL.State <> ConnectionState.Closed Then
            TancarDadesLocals()
        End If
        If OFFLINE = False Then
            If BD.State <> ConnectionState.Closed Then
                TancarBBDD()
            End If
        End If
    End Sub

    Friend Sub Llegir_Fitxer_INI()
        Dim linies(3) As String
        Dim i As Int16

        RutaLocal = Application.StartupPath & "\"

        ' File number 1 is fixed, so no other open file may hold that number. A missing file, or
        ' one with fewer than two lines, throws here, and Conectar turns that into OFFLINE.
        FileOpen(1, RutaLocal & INI, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)

        Try
            For i = 1 To 2
                linies(i) = LineInput(1)
            Next
        Finally
            FileClose(1)
        End Try
        BBDD = linies(1)
        GalriVioFontSize = 8.25
        If IsNumeric(linies(2)) Then
            GalriVioFontSize = linies(2)
        End If
    End Sub

    Friend Sub ObrirDadesLocals()
        DL = New OleDb.OleDbConnection()
        DL.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Persist Security Info=False;Data Source=" & RutaLocal & "DadesLocals.mdb"
        DL.Open()
    End Sub

    Public Sub ObrirBBDD()
        BD = New OleDb.OleDbConnection()
        BD.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;Persist Security Info=False;Data Source=" & BBDD
        BD.Open()
    End Sub

    Friend Sub TancarDadesLocals()
        DL.Close()
        DL.Dispose()
    End Sub

    Public Sub TancarBBDD()
        BD.Close()
        BD.Dispose()
    End Sub

End Module
