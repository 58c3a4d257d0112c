''' <summary>
''' Declares a single member, a function that receives a Windows Forms form and returns a Boolean.
''' </summary>
Public Interface I_InstSel
    Function Classe_F_InstSel(ByVal Formulari As System.Windows.Forms.Form) As Boolean
End Interface
