''' <summary>
''' DateTimePicker that shows its BackColor. The picker fills its date area with the system window
''' colour whatever BackColor is; when BackColor is another colour, its drawing is made on a bitmap
''' and put on screen with that window colour turned into BackColor.
''' </summary>
Public Class DateTimePickerBC
    Inherits DateTimePicker

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        If BackColor.ToArgb = SystemColors.Window.ToArgb Or ClientSize.Width <= 0 Or ClientSize.Height <= 0 Then
            MyBase.OnPaint(e)
            Exit Sub
        End If
        Using Imatge As New Bitmap(ClientSize.Width, ClientSize.Height)
            Using G As Graphics = Graphics.FromImage(Imatge)
                MyBase.OnPaint(New PaintEventArgs(G, e.ClipRectangle))
            End Using
            Using Atributs As New Imaging.ImageAttributes
                Atributs.SetRemapTable({New Imaging.ColorMap With {.OldColor = SystemColors.Window, .NewColor = BackColor}})
                e.Graphics.DrawImage(Imatge, ClientRectangle, 0, 0, Imatge.Width, Imatge.Height, GraphicsUnit.Pixel, Atributs)
            End Using
        End Using
    End Sub

End Class
