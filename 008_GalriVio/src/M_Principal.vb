Imports System.Windows.Forms
Imports MelviTor.M_Connexio
Imports MelviTor.M_Idiomes
Imports MelviTor.M_Permisos
Imports MelviTor.M_Comuns

Module M_Principal

    ''' <summary>
    ''' Starts False. Nothing in this module sets it.
    ''' </summary>
    Public Form_Hello As Boolean = False

    Friend EquipId As String
    Friend MachineID As String
    Friend Llicencia_calc As String
    Friend Llicencia_loc As String
    Friend Gracia_calc As String
    Friend Gracia_loc As String
    Friend Dies_Gracia As Long
    Friend Consulta_loc As Date
    Friend Resultat_loc As Boolean
    Friend Llicencia_Acceptada As Boolean
    Friend Intents_loc As Integer


    Friend MACaddress As String
    Friend DriveSerial As String
    Friend CPUId As String

    Friend Modus_En_Linia As Boolean

    Public AZ_5333883349634344 As Long
    Friend Data_Server As Date

    ''' <summary>
    ''' Runs the main window, the default instance F_Principal that M_Menus and F_Dock_Mestres
    ''' address, until it closes.
    ''' </summary>
    Public Sub Main()


        Dim F As F_Principal = F_Principal
        F.Tag = "1"
        Try
            Application.Run(F)
        Catch ex As ObjectDisposedException When F.IsDisposed
            ' Load closed the window (no login, or a failed start); under Mono Run then finds it disposed.
        End Try

    End Sub

End Module
