Imports System.IO
Imports Mono.Data.Sqlite
Imports MelviTor

''' <summary>
''' Bases de dades noves per a les proves, fetes amb els guions que acompanyen el programa
''' (008_GalriVio/db/GalriVio.sql i DadesLocals.sql), com les fa crear_bd.sh.
''' </summary>
Public Module BDProva

    Private Plantilles As String
    Private Carpeta As String

    ' Fa (o refà) la base de dades principal i DadesLocals als camins donats.
    Public Sub BasesNoves(ByVal RutaBD As String, ByVal RutaDL As String)
        If Plantilles Is Nothing Then
            Dim Arrel As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
            Do Until Arrel Is Nothing OrElse File.Exists(Path.Combine(Arrel.FullName, "008_GalriVio", "db", "GalriVio.sql"))
                Arrel = Arrel.Parent
            Loop
            If Arrel Is Nothing Then Throw New FileNotFoundException("No hi ha 008_GalriVio/db/GalriVio.sql sobre " & AppDomain.CurrentDomain.BaseDirectory)
            Dim Guions As String = Path.Combine(Arrel.FullName, "008_GalriVio", "db")
            Dim Nova As String = Path.Combine(Path.GetTempPath(), "galrivio_plantilles_" & Guid.NewGuid.ToString("N"))
            Directory.CreateDirectory(Nova)
            For Each Nom As String In {"GalriVio", "DadesLocals"}
                Using C As New SqliteConnection("Data Source=" & Path.Combine(Nova, Nom & ".mdb") & ";Version=3")
                    C.Open()
                    Using Ordre As New SqliteCommand("BEGIN;" & File.ReadAllText(Path.Combine(Guions, Nom & ".sql")) & vbLf & "COMMIT;", C)
                        Ordre.ExecuteNonQuery()
                    End Using
                End Using
            Next
            Plantilles = Nova
            AddHandler AppDomain.CurrentDomain.DomainUnload, AddressOf Netejar
            AddHandler AppDomain.CurrentDomain.ProcessExit, AddressOf Netejar
        End If
        File.Copy(Path.Combine(Plantilles, "GalriVio.mdb"), RutaBD, True)
        File.Copy(Path.Combine(Plantilles, "DadesLocals.mdb"), RutaDL, True)
    End Sub

    ' En acabar les proves s'esborren les carpetes temporals.
    Private Sub Netejar(ByVal sender As Object, ByVal e As EventArgs)
        For Each Ruta As String In {Plantilles, Carpeta}
            If Ruta IsNot Nothing AndAlso Directory.Exists(Ruta) Then Directory.Delete(Ruta, True)
        Next
    End Sub

    ''' <summary>
    ''' Tanca BD i DL de MelviTor, fa un parell de bases noves en una carpeta temporal nova i les hi obre,
    ''' sense transacció (TR Nothing). Torna la carpeta.
    ''' </summary>
    Public Function ObrirBasesNoves() As String
        M_Connexio.TR = Nothing
        If M_Connexio.BD.State <> ConnectionState.Closed Then M_Connexio.TancarBBDD()
        If M_Connexio.DL.State <> ConnectionState.Closed Then M_Connexio.DL.Close()
        If Carpeta IsNot Nothing Then Directory.Delete(Carpeta, True)
        Carpeta = Path.Combine(Path.GetTempPath(), "galrivio_prova_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Carpeta)
        BasesNoves(Path.Combine(Carpeta, "GalriVio.mdb"), Path.Combine(Carpeta, "DadesLocals.mdb"))
        M_Connexio.BBDD = Path.Combine(Carpeta, "GalriVio.mdb")
        M_Connexio.ObrirBBDD()
        M_Connexio.DL = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Path.Combine(Carpeta, "DadesLocals.mdb"))
        M_Connexio.DL.Open()
        Return Carpeta
    End Function

    ' Executa SQL (Access) en una connexió; torna les files afectades.
    Public Function Executar(ByVal Connexio As OleDb.OleDbConnection, ByVal Sql As String) As Integer
        Dim Ordre As OleDb.OleDbCommand = Connexio.CreateCommand
        Ordre.CommandText = Sql
        Return Ordre.ExecuteNonQuery
    End Function

    ' El primer valor que torna una consulta (Nothing si no hi ha cap fila).
    Public Function Valor(ByVal Connexio As OleDb.OleDbConnection, ByVal Sql As String) As Object
        Dim Ordre As OleDb.OleDbCommand = Connexio.CreateCommand
        Ordre.CommandText = Sql
        Return Ordre.ExecuteScalar
    End Function

End Module
