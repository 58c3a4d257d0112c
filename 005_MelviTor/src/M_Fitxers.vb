' File helpers built on the VB runtime file functions and System.IO. They check for, find, copy,
' move and delete files, delete the files in a folder, take the file name from a path, and copy a
' folder tree.
Imports System.Data.SqlClient
Imports System.IO

Public Module M_Fitxers
    Public Sub CopiarFitxer(ByVal origen As String, ByVal desti As String)
        FileCopy(origen, desti)
    End Sub

    Public Function FitxerExisteix(ByVal fitxer As String) As Boolean
        Dim NomFitxer As String
        ' Dir returns the first matching file name or an empty string, so wildcards are accepted
        ' and a folder path on its own does not count as an existing file.
        NomFitxer = Dir(fitxer, FileAttribute.Normal)
        If NomFitxer <> "" Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function Fitxer(ByVal Patro As String) As String
        Dim NomFitxer As String
        NomFitxer = Dir(Patro, FileAttribute.Normal)
        Return NomFitxer
    End Function

    Public Sub EsborrarDirectori(ByVal directori As String)
        Dim X As String
        ' directori must end with a backslash, since each name Dir returns is appended to it for
        ' Kill. Calling Dir() with no argument continues the same search, and subfolders are left
        ' in place.
        X = Dir(directori, FileAttribute.Normal)

        Do While X <> ""
            Kill(directori & X)
            X = Dir()
        Loop

    End Sub

    Public Sub MoureFitxer(ByVal origen As String, ByVal desti As String)
        ' The source is deleted only if the copy succeeds, because an error in FileCopy stops
        ' before Kill.
        FileCopy(origen, desti)
        Kill(origen)
    End Sub

    Public Function NomArxiu(ByVal Ruta_Sencera As String) As String
        ' With no backslash, InStrRev gives 0, so the whole string is returned; the name is capped
        ' at 255 characters.
        Dim PosUltimaBarraInvertida = InStrRev(Ruta_Sencera, "\")
        Return Mid(Ruta_Sencera, PosUltimaBarraInvertida + 1, 255)
    End Function

    Public Sub EsborrarArxiu(ByVal Ruta_Sencera As String)
        ' Any failure, including a missing file, is ignored.
        Try
            My.Computer.FileSystem.DeleteFile(Ruta_Sencera)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Copies every file of the source into the destination, overwriting files with the same name.
    ''' When copySubDirs is set, it recurses into each subfolder, creating destination folders as
    ''' needed.
    ''' </summary>
    Public Sub DirectoryCopy(ByVal sourceDirName As String, ByVal destDirName As String, ByVal copySubDirs As Boolean)
        Dim dir As DirectoryInfo = New DirectoryInfo(sourceDirName)
        Dim dirs() As DirectoryInfo = dir.GetDirectories()

        If Not dir.Exists Then
            Throw New DirectoryNotFoundException("Source directory does not exist or could not be found: " & sourceDirName)
        End If

        If Not Directory.Exists(destDirName) Then
            Directory.CreateDirectory(destDirName)
        End If

        Dim files As FileInfo() = dir.GetFiles()
        For Each file As FileInfo In files
            Dim temppath As String = Path.Combine(destDirName, file.Name)
            file.CopyTo(temppath, True)
        Next file

        If copySubDirs Then
            For Each subdir As DirectoryInfo In dirs
                Dim temppath As String = Path.Combine(destDirName, subdir.Name)
                DirectoryCopy(subdir.FullName, temppath, copySubDirs)
            Next subdir
        End If
    End Sub

End Module
