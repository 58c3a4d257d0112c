''' <summary>
''' Status window shown while the updater runs; Linia writes progress into its L_STATUS label.
''' </summary>
Public Class F_Status

End Class
