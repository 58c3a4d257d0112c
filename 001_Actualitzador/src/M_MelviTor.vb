' Holds the updater's two OLE DB connections and the OFFLINE flag. DL opens the local Access file
' DadesLocals.mdb in the startup folder, and BD opens the shared database at the path from the INI
' file. OFFLINE marks a failed open and decides what Desconectar closes. A recursive folder copy
' that overwrites existing files is also kept here.
Imports OleDb
Imports System.Windows.Forms
Imports System.Data
Imports System.IO

Module M_MelviTor

	Public BD As New OleDbConnection
	Public DL As New OleDbConnection
	Public OFFLINE As Boolean = False

	Friend Sub Conectar()

		Try
			' If either open throws, OFFLINE is set and the error goes no further. When the local
			' file fails, BD is never opened.
			ObrirDadesLocals
			ObrirBBDD
		Catch ex As Exception
			OFFLINE = True
		End Try

	End Sub

	Friend Sub ObrirDadesLocals()

		DL = New OleDbConnection
		DL.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Persist Security Info=False;Data Source=" & RutaLocal & "DadesLocals.mdb"
		DL.Open

	End Sub

	Friend Sub ObrirBBDD()

		BD = New OleDbConnection
		BD.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Jet OLEDB:Database Password=DB_PASSWORD;Persist Security Info=False;Data Source=" & Ruta_BBDD
		BD.Open

	End Sub

	Public Sub Desconectar()

		If DL.State <> ConnectionState.Closed Then TancarDadesLocals
		If OFFLINE = False Then
			' This is skipped when offline, since BD may never have been opened.
			If BD.State <> ConnectionState.Closed Then TancarBBDD
		End If

	End Sub

	Public Sub DirectoryCopy(ByVal sourceDirName As String, ByVal destDirName As String, ByVal copySubDirs As Boolean)

		Dim dir As DirectoryInfo = New DirectoryInfo(sourceDirName), dirs As DirectoryInfo() = dir.GetDirectories

		If Not dir.Exists Then

			Throw New DirectoryNotFoundException("Source directory does not exist or could not be found: " & sourceDirName)

		End If

		If Not Directory.Exists(destDirName) Then

			Directory.CreateDirectory(destDirName)

		End If

		Dim files As FileInfo() = dir.GetFiles
		Dim file As FileInfo
		For Each file In files
			Dim temppath As String = Path.Combine(destDirName, file.Name)
			file.CopyTo(temppath, True)

		Next

		If copySubDirs Then
			Dim subdir As DirectoryInfo
			For Each subdir In dirs
				Dim temppath As String = Path.Combine(destDirName, subdir.Name)
				' Each subfolder repeats the same steps: its destination folder is created first,
				' then its files are copied with overwrite.
				DirectoryCopy(subdir.FullName, temppath, copySubDirs)

			Next

		End If

	End Sub

	Friend Sub TancarDadesLocals()

		DL.Close
		DL.Dispose

	End Sub

	Friend Sub TancarBBDD()

		BD.Close
		BD.Dispose

	End Sub

	End Module
