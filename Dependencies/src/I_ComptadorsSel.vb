''' <summary>
''' Exposes one function that takes any Windows Forms form and answers with a Boolean.
''' </summary>
Public Interface I_ComptadorsSel
    Function Classe_F_ComptadorsSel(ByVal Formulari As System.Windows.Forms.Form) As Boolean
End Interface
