Imports System.IO
Imports Xunit

''' <summary>
''' L'actualitzador (001_Actualitzador): Main acaba amb End, que tancaria també el procés dels tests, i per això
''' cada prova executa el programa construït com a procés propi, amb el seu updater.ini, una base de dades nova
''' i carpetes temporals, i en mira els efectes.
''' </summary>
Public Class ActualitzadorTests
    Implements IDisposable

    Private ReadOnly Arrel As String = Path.Combine(Path.GetTempPath(), "actualitzador_" & Guid.NewGuid.ToString("N"))
    Private ReadOnly Programa As String = Path.Combine(Arrel, "programa")
    Private ReadOnly Origen As String = Path.Combine(Arrel, "origen")
    Private ReadOnly Desti As String = Path.Combine(Arrel, "desti")
    Private ReadOnly BBDD As String = Path.Combine(Arrel, "GalriVio.mdb")
    Private ReadOnly Equip As String = Environment.MachineName

    Public Sub New()
        Directory.CreateDirectory(Programa)
        For Each Fitxer As String In {"Actualitzador.exe", "OleDb.dll"}
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, Fitxer), Path.Combine(Programa, Fitxer))
        Next
        BasesNoves(BBDD, Path.Combine(Programa, "DadesLocals.mdb"))
        Directory.CreateDirectory(Path.Combine(Origen, "Idiomes"))
        File.WriteAllText(Path.Combine(Origen, "GalriVio.exe"), "nova")
        File.WriteAllText(Path.Combine(Origen, "Idiomes", "ca.txt"), "nova")
        ' Un "msiexec.exe" i un programa final que només deixen constància que s'han executat.
        Guio("msiexec.exe", "echo ""$@"" >> " & Path.Combine(Arrel, "installat.txt"))
        Guio("galrivio.sh", "echo iniciat >> " & Path.Combine(Arrel, "iniciat.txt"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Arrel, True)
    End Sub

    Private Sub Guio(ByVal Nom As String, ByVal Ordre As String)
        Dim Ruta As String = Path.Combine(Arrel, Nom)
        File.WriteAllText(Ruta, "#!/bin/sh" & vbLf & Ordre & vbLf)
        Process.Start("chmod", "+x " & Ruta).WaitForExit()
    End Sub

    ' Executa l'actualitzador amb updater.ini de cinc línies, com el llegeix Llegir_Fitxer_INI.
    Private Sub Executar(ByVal Instruccio_Installer As String, Optional ByVal Idioma As String = "C")
        File.WriteAllText(Path.Combine(Programa, "updater.ini"),
                          Origen & "/" & vbCrLf & Desti & vbCrLf & BBDD & vbCrLf & Instruccio_Installer & vbCrLf &
                          Path.Combine(Arrel, "galrivio.sh") & vbCrLf)
        Dim Inici As New ProcessStartInfo("mono", """" & Path.Combine(Programa, "Actualitzador.exe") & """") With {
            .UseShellExecute = False, .WorkingDirectory = Programa, .RedirectStandardError = True}
        Inici.EnvironmentVariables("MONO_IOMAP") = "all"
        Inici.EnvironmentVariables("LANG") = Idioma
        Using Proces As Process = Process.Start(Inici)
            Dim Errors = Proces.StandardError.ReadToEndAsync
            If Not Proces.WaitForExit(60000) Then
                Proces.Kill()
                Throw New TimeoutException("L'actualitzador no ha acabat (un missatge d'error obert?)")
            End If
            Assert.True(Proces.ExitCode = 0, "L'actualitzador ha sortit amb " & Proces.ExitCode & ": " & Errors.Result)
        End Using
    End Sub

    Private Sub Sql(ByVal Text As String)
        Using C As New OleDb.OleDbConnection("Data Source=" & BBDD)
            C.Open()
            Dim Ordre As OleDb.OleDbCommand = C.CreateCommand
            Ordre.CommandText = Text
            Ordre.ExecuteNonQuery()
        End Using
    End Sub

    ' Files de GALRIVIO_USERS per a aquest equip, com "VERSIO;tercera columna".
    Private Function Usuaris() As String()
        Dim Files As New List(Of String)
        Using C As New OleDb.OleDbConnection("Data Source=" & BBDD)
            C.Open()
            Dim Ordre As OleDb.OleDbCommand = C.CreateCommand
            Ordre.CommandText = "SELECT * FROM GALRIVIO_USERS WHERE EQUIP = ?"
            Ordre.Parameters.AddWithValue("@EQUIP", Equip)
            Dim R As OleDb.OleDbDataReader = Ordre.ExecuteReader
            While R.Read
                Files.Add(CDbl(R.Item(1)).ToString(Globalization.CultureInfo.InvariantCulture) & ";" & R.Item(2).ToString)
            End While
            R.Close()
        End Using
        Return Files.ToArray
    End Function

    ' El programa final s'inicia sense esperar-lo: se li dona un moment per deixar la seva línia.
    Private Function Linies(ByVal Fitxer As String, Optional ByVal Esperades As Integer = 0) As Integer
        Dim Ruta As String = Path.Combine(Arrel, Fitxer)
        Dim Fi As Date = Now.AddSeconds(10)
        Do
            Dim N As Integer = If(File.Exists(Ruta), File.ReadAllLines(Ruta).Length, 0)
            If N >= Esperades OrElse Now > Fi Then Return N
            Threading.Thread.Sleep(100)
        Loop
    End Function

    <Fact>
    Public Sub Main_CopiaIRegistraLaVersioNomesALEquipQueNoHiEsAlDia()
        Sql("INSERT INTO GALRIVIO_VERSIO (VERSIO) VALUES (2)")
        Dim Installer As String = Path.Combine(Arrel, "msiexec.exe") & " /i GalriVio.msi /qn"

        ' Equip desconegut: copia tot l'arbre, hi afegeix la fila, instal·la i inicia el programa.
        Executar(Installer)
        Assert.Equal("nova", File.ReadAllText(Path.Combine(Desti, "GalriVio.exe")))
        Assert.Equal("nova", File.ReadAllText(Path.Combine(Desti, "Idiomes", "ca.txt")))
        Assert.Equal({"2;"}, Usuaris())
        Assert.Equal("/i GalriVio.msi /qn", File.ReadAllText(Path.Combine(Arrel, "installat.txt")).Trim)
        Assert.Equal(1, Linies("iniciat.txt", 1))

        ' Equip endarrerit: torna a copiar, sobreescrivint, i n'actualitza la versió.
        Sql("UPDATE GALRIVIO_VERSIO SET VERSIO = 3")
        File.WriteAllText(Path.Combine(Desti, "GalriVio.exe"), "vella")
        File.Delete(Path.Combine(Desti, "Idiomes", "ca.txt"))
        Executar(Installer)
        Assert.Equal("nova", File.ReadAllText(Path.Combine(Desti, "GalriVio.exe")))
        Assert.True(File.Exists(Path.Combine(Desti, "Idiomes", "ca.txt")))
        Assert.Equal({"3;"}, Usuaris())
        Assert.Equal(2, Linies("installat.txt"))
        Assert.Equal(2, Linies("iniciat.txt", 2))

        ' Equip al dia: no copia ni instal·la res, però inicia el programa.
        File.WriteAllText(Path.Combine(Desti, "GalriVio.exe"), "vella")
        Executar(Installer)
        Assert.Equal("vella", File.ReadAllText(Path.Combine(Desti, "GalriVio.exe")))
        Assert.Equal({"3;"}, Usuaris())
        Assert.Equal(2, Linies("installat.txt"))
        Assert.Equal(3, Linies("iniciat.txt", 3))
    End Sub

    ' Amb coma decimal (ca-ES) la versió va a l'SQL amb punt: "2,5" partiria els VALUES i el SET.
    <Fact>
    Public Sub Main_VersioAmbDecimalsAmbComaDecimal()
        Sql("INSERT INTO GALRIVIO_VERSIO (VERSIO) VALUES (2.5)")
        Executar("", "ca_ES.UTF-8")
        Assert.Equal({"2.5;"}, Usuaris())
        Sql("UPDATE GALRIVIO_VERSIO SET VERSIO = 2.75")
        Executar("", "ca_ES.UTF-8")
        Assert.Equal({"2.75;"}, Usuaris())
    End Sub

    ' Sense base de dades (OFFLINE) no es copia ni s'instal·la res, però el programa s'inicia igualment.
    <Fact>
    Public Sub Main_SenseBaseDeDadesNomesIniciaElPrograma()
        File.Delete(BBDD)
        Executar(Path.Combine(Arrel, "msiexec.exe") & " /i GalriVio.msi")
        Assert.False(Directory.Exists(Desti))
        Assert.Equal(0, Linies("installat.txt"))
        Assert.Equal(1, Linies("iniciat.txt", 1))
    End Sub

End Class
