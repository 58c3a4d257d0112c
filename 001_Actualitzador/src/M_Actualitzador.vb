' Checks a shared database for a newer version of a program and copies that version's files when
' needed. When this computer's recorded version is older, or it has no record, the source folder
' tree is copied over the destination and the latest version is stored for the computer name.
' Settings come from the first five lines of updater.ini beside the executable. Afterwards an
' optional installer command is run and awaited, and then an optional program is launched.
' Progress text reaches the F_Status window through Linia.
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Windows.Forms

Module	M_Actualitzador

    Dim Ruta_Origen, Ruta_Desti, Ruta_PostExe, Equip, SQL As String, VersioUltima As Double, HiHaNovaVersio As Boolean
    Friend Arxiu_INI As String = "updater.ini"
    Friend RutaLocal, Ruta_BBDD As String
    Dim Instruccio_Installer As String = ""

    Dim F_Status_I As New F_Status

	Public Sub Main()

		Try
			F_Status_I.show
			Linia("Comprovant si hi ha nova versió...")
			' Must come before Conectar, which builds its connection paths from RutaLocal and
			' Ruta_BBDD set here.
			Llegir_Fitxer_INI
			Equip = My.computer.name
			Conectar()
			' If either database failed to open, the check and copy are skipped and HiHaNovaVersio
			' stays False, so only the launch step below can still run.
			If OFFLINE = False Then

				Dim DBC As OleDb.OleDbCommand
				Dim DBR As OleDb.OleDbDataReader
				DBC = BD.CreateCommand
				SQL = "SELECT VERSIO FROM GALRIVIO_VERSIO"
				DBC.CommandText = SQL
				DBR = DBC.ExecuteReader
				' With no row, VersioUltima keeps 0, so a recorded version of 0 or more never
				' counts as older.
				If DBR.Read Then
					VersioUltima = DBR.Item("VERSIO")
				End If
				DBR.Close
                DBR = Nothing
				DBC.Dispose
				DBC = BD.CreateCommand
				SQL = "SELECT * FROM GALRIVIO_USERS WHERE EQUIP = ?"
				DBC.CommandText = SQL
				DBC.Parameters.AddWithValue("@EQUIP", Equip)
				DBR = DBC.ExecuteReader
				If DBR.Read = True Then
					If CDbl(DBR.Item("VERSIO")) < VersioUltima Then
						Linia("Actualitzant arxius...")
						ActualitzarVersio()
						HiHaNovaVersio = True
					End If
					Dim DBC_Update As OleDb.OleDbCommand
					DBC_Update = BD.CreateCommand
					' This runs even when nothing was copied. Replace swaps a comma decimal
					' separator for a dot in the SQL literal, e.g. 2.5 formatted as "2,5" becomes
					' "2.5".
					SQL = "UPDATE GALRIVIO_USERS SET VERSIO = " & Replace(VersioUltima, ",", ".") & " WHERE EQUIP = ?"
					DBC_Update.CommandText = SQL
					DBC_Update.Parameters.AddWithValue("@EQUIP", Equip)
					DBC_Update.ExecuteNonQuery
					DBC_Update.Dispose
                    DBC_Update = Nothing

                Else
					Linia("Actualitzant arxius...")
					ActualitzarVersio()
					HiHaNovaVersio = True

                    Dim DBC_Insert As OleDb.OleDbCommand
                    DBC_Insert = BD.CreateCommand
					SQL = "INSERT INTO GALRIVIO_USERS VALUES(?," & Replace(VersioUltima, ",", ".") & ",'')"
					DBC_Insert.CommandText = SQL
					DBC_Insert.Parameters.AddWithValue("@EQUIP", Equip)
					DBC_Insert.ExecuteNonQuery
					DBC_Insert.Dispose
                    DBC_Insert = Nothing
                End If
				DBR.Close
                DBR = Nothing
				DBC.Dispose
                DBC = Nothing
			End If
			Desconectar()
            If Instruccio_Installer <> "" And HiHaNovaVersio = True Then
                Linia("Instal·lant nova versió...")
                ' The installer (msiexec.exe or another) ends at the first ".exe", found in any letter case; a line
                ' with none is the installer alone. E.g. "C:\W\msiexec.exe /i a.msi": insp 17, FileName
                ' "C:\W\msiexec.exe", Args "/i a.msi".
                Dim insp As Integer = InStr(1, Instruccio_Installer, ".exe", CompareMethod.Text) + 4
                If insp = 4 Then insp = Len(Instruccio_Installer) + 1
                Dim FileName As String = Mid(Instruccio_Installer, 1, insp - 1)
                Dim Args As String = Mid(Instruccio_Installer, insp + 1)
                'AppInstall
                Dim procAppInstall As System.Diagnostics.Process
                Dim myprocAPPInstall As New ProcessStartInfo
                myprocAPPInstall.FileName = FileName
                myprocAPPInstall.Arguments = Args
                myprocAPPInstall.UseShellExecute = True
                procAppInstall = Process.Start(myprocAPPInstall)
                ' Waiting here makes the program below start only after the installer has exited.
                procAppInstall.WaitForExit()
            End If

            ' This runs whether or not an update happened, including when offline.
            If Ruta_PostExe <> "" Then
                Linia("Iniciant el programa...")
                Dim MyProcAPP As New ProcessStartInfo
                MyProcAPP.FileName = Ruta_PostExe
                MyProcAPP.UseShellExecute = True
                Process.Start(MyProcAPP)
            End If
            F_Status_I.Close
            End
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Updater", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

	End Sub

    ''' <summary>
    ''' Reads the first five lines in fixed order: source folder, destination folder, database path,
    ''' installer command and program to launch. Camp(0) stays unused. A file with fewer lines makes
    ''' LineInput throw, and Main reports the error.
    ''' </summary>
    Friend Sub Llegir_Fitxer_INI()

        Dim Camp(5) As String, idx As Short
        RutaLocal = Application.StartupPath & "\"

        FileOpen(1, RutaLocal & Arxiu_INI, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)

        For idx = 1 To 5
            Camp(idx) = LineInput(1)
        Next

        FileClose(1)

        Ruta_Origen = Camp(1)
        Ruta_Desti = Camp(2)
        Ruta_BBDD = Camp(3)
        Instruccio_Installer = Camp(4)
        Ruta_PostExe = Camp(5)

    End Sub

    ''' <summary>
    ''' Copies only the top-level entries of Ruta_Origen, skipping "." and "..". Names are appended
    ''' directly, so both paths need a trailing separator.
    ''' </summary>
    Friend Sub ActualitzarVersio_Abans()

        Dim fitxer As String = Dir(Ruta_Origen, FileAttribute.Directory)
        While fitxer = "." Or fitxer = ".."
            fitxer = Dir()
        End While
        While Len(fitxer) > 0

            FileCopy(Ruta_Origen & fitxer, Ruta_Desti & fitxer)
            fitxer = Dir()

        End While
        MessageBox.Show("Actualització del Programari a la versió " & VersioUltima, "Actualització Automàtica a la última Versió", MessageBoxButtons.OK)

    End Sub

    Friend Sub ActualitzarVersio()
        Linia("Actualitzant arxius a la versió " & VersioUltima)
        ' Copies every subfolder too and overwrites existing files.
        DirectoryCopy(Ruta_Origen, Ruta_Desti, True)

    End Sub

    Sub Linia(ByVal texte As String)

        F_Status_I.L_STATUS.Text = texte
        F_Status_I.Refresh
        ' Main runs no message loop, so Refresh and DoEvents are what let the label repaint
        ' between blocking steps.
        Application.DoEvents
    End Sub

End Module
