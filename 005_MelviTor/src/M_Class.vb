' Windows Forms helpers: a key/text pair for list items, first-match row lookups in a
' DataGridView, a RichTextBox that data binding can bind through its Rtf property, and a ComboBox
' that completes typed text from its own items. The combo rejects typed keys that match no item.
Imports System.ComponentModel
Imports System.Windows.Forms

Public Module M_Class

    ''' <summary>
    ''' ToString returns DisplayValue, so a list control with no DisplayMember shows that text while
    ''' ItemValue carries the key.
    ''' </summary>
    Public Class Reg_CMB
        Private itemV As String = ""
        Private displayV As String = ""
        Public Overrides Function ToString() As String
            Return displayV
        End Function
        Public Property ItemValue() As String
            Get
                Return itemV
            End Get
            Set(ByVal value As String)
                itemV = value
            End Set
        End Property
        Public Property DisplayValue() As String
            Get
                Return displayV
            End Get
            Set(ByVal value As String)
                displayV = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Returns the first row whose cell text equals VALOR, or Nothing when no row matches. Null
    ''' cells and the grid's blank new-row line are skipped.
    ''' </summary>
    Public Function FindStringValue(ByRef dgv As DataGridView, ByVal CAMP As String, ByVal VALOR As String) As DataGridViewRow
        For Each row As DataGridViewRow In dgv.Rows
            If Not row.IsNewRow AndAlso Not IsDBNull(row.Cells(CAMP).Value) AndAlso CStr(row.Cells(CAMP).Value) = VALOR Then
                Return row
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Same search as FindStringValue, compared as Integer. CInt throws on a cell that cannot
    ''' convert and rounds a fractional value to the nearest even number, so 2.5 matches 2.
    ''' </summary>
    Public Function FindIntegerValue(ByRef dgv As DataGridView, ByVal CAMP As String, ByVal VALOR As Integer) As DataGridViewRow
        For Each row As DataGridViewRow In dgv.Rows
            If Not row.IsNewRow AndAlso Not IsDBNull(row.Cells(CAMP).Value) AndAlso CInt(row.Cells(CAMP).Value) = VALOR Then
                Return row
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' A RichTextBox control that works with a databinding.
    ''' </summary>
    <DefaultBindingProperty("Rtf")> _
    Friend Class MyRichTextBox
        Inherits RichTextBox

        ''' <summary>
        ''' The name is Rtf followed by Changed, so Windows Forms binding takes this event as the
        ''' change notice for Rtf and writes the new text back to the source.
        ''' </summary>
        Public Event RtfChanged As EventHandler

        ''' <summary>
        ''' The base call runs first, so TextChanged subscribers run before RtfChanged subscribers.
        ''' </summary>
        Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
            MyBase.OnTextChanged(e)
            OnRtfChanged(e)
        End Sub

        Protected Overridable Sub OnRtfChanged(ByVal e As EventArgs)
            RaiseEvent RtfChanged(Me, e)
        End Sub

        ''' <summary>
        ''' Shadowed only to carry these attributes: the designer neither lists nor serializes the
        ''' property, and get and set go straight to the base Rtf.
        ''' </summary>
        <Browsable(False)> <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Shadows Property Rtf() As String
            Get
                Return MyBase.Rtf
            End Get
            Set(ByVal value As String)
                MyBase.Rtf = value
            End Set
        End Property
    End Class
    Public Class MyCombo : Inherits System.Windows.Forms.ComboBox

        ''' <summary>
        ''' Every key press goes through AutoComplete with the list limit on.
        ''' </summary>
        Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
            AutoComplete(e, True)
        End Sub

        Sub AutoComplete(ByVal e As KeyPressEventArgs, _
                         Optional ByVal blnLimitToList As Boolean = False)
            Dim strSOFarString As String = ""
            Dim intListIndex As Int32 = -1

            ' With text "Barcelona" and "celona" selected (SelectionStart 4), Backspace builds
            ' "Bar"; with nothing selected it drops the last character. A caret at position 0 or 1
            ' clears the whole text.
            If AscW(e.KeyChar) = 8 Then  'Backspace
                If Me.SelectionStart <= 1 Then
                    Me.Text = ""
                    Exit Sub
                End If

                If Me.SelectionLength = 0 Then
                    strSOFarString = Me.Text.Substring(0, Me.Text.Length - 1)
                Else
                    strSOFarString = Me.Text.Substring(0, Me.SelectionStart - 1)
                End If
            Else
                ' Typing "c" over "Barcelona" with SelectionStart 3 gives "Barc", which is the
                ' text before the selection plus the key.
                If Me.SelectionLength = 0 Then
                    strSOFarString = Me.Text & e.KeyChar
                Else
                    strSOFarString = Me.Text.Substring(0, Me.SelectionStart) & e.KeyChar
                End If
            End If

            intListIndex = -1
            ' FindString returns the first item that starts with the prefix, ignoring case, or -1
            ' when none does.
            intListIndex = Me.FindString(strSOFarString)

            ' On a match the item is selected and the part past the typed prefix is highlighted,
            ' so the next key replaces it. Handled stops the key from being inserted a second
            ' time.
            If intListIndex <> -1 Then
                Me.SelectedText = ""
                Me.SelectedIndex = intListIndex
                Me.SelectionStart = (strSOFarString.Length)
                Me.SelectionLength = Me.Text.Length
                e.Handled = True
            Else
                If blnLimitToList = True Then
                    e.Handled = True
                Else
                    e.Handled = False
                End If
            End If
        End Sub

    End Class
End Module
