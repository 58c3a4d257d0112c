''' <summary>
''' Emmagatzema la informació relativa al llistat de camps que em d'obtenir emb les consultes.
''' workfile per a emmagatzemar la informació obtinguda de base de dades al component ListCamps.
''' </summary>
Public Structure FQL_Info
    ''' <summary>
    ''' Assigna un nou element FQL_Info.
    ''' </summary>
    Sub New(_lin_fql As Integer, _nom_fql As String, _text_fql As String, _camp_fql As String, _tipus_fql As String, _dades_fql As String, _consulta_fql As String, _valors_fql As Integer, _tipus_valors_fql As String, _valor_default1_fql As String, _valor_default2_fql As String, _condicio_fql As String, _tipus_calcul_fql As String, _calcul_fql As String, _gen_sql_camp_fql As Boolean, _tambe_having_fql As Boolean, _having_fql As String)
        ' As a Structure, each assignment copies all seventeen fields, so editing an item taken
        ' from a list changes only that copy. Arguments are positional and mostly String, so
        ' swapping two still compiles but fills the wrong fields.
        LIN_FQL = _lin_fql
        ' The implicit New FQL_Info() still compiles, leaving strings Nothing, both Integers 0 and
        ' both flags False.
        NOM_FQL = _nom_fql
        TEXT_FQL = _text_fql
        CAMP_FQL = _camp_fql
        TIPUS_FQL = _tipus_fql
        DADES_FQL = _dades_fql
        CONSULTA_FQL = _consulta_fql
        ' Stored unchecked, so zero or negative counts pass through.
        VALORS_FQL = _valors_fql
        TIPUS_VALORS_FQL = _tipus_valors_fql
        ' Nothing, empty and blank values are kept as given, and no default is put in their place
        ' here.
        VALOR_DEFAULT1_FQL = _valor_default1_fql
        VALOR_DEFAULT2_FQL = _valor_default2_fql
        CONDICIO_FQL = _condicio_fql
        TIPUS_CALCUL_FQL = _tipus_calcul_fql
        CALCUL_FQL = _calcul_fql
        GEN_SQL_CAMP_FQL = _gen_sql_camp_fql
        ' The flag and the HAVING text are independent: nothing here requires text when the flag
        ' is True, or clears it when False.
        TAMBE_HAVING_FQL = _tambe_having_fql
        HAVING_FQL = _having_fql
    End Sub
    ''' <summary>
    ''' Número de linea.
    ''' </summary>
    Public LIN_FQL As Integer
    ''' <summary>
    ''' Nom del camp a la consulta.
    ''' </summary>
    Public NOM_FQL As String
    ''' <summary>
    ''' Text que és mostra al llistat.
    ''' </summary>
    Public TEXT_FQL As String
    ''' <summary>
    ''' Nom del camp a la base de dades.
    ''' </summary>
    Public CAMP_FQL As String
    ''' <summary>
    ''' Tipus de camp.
    ''' </summary>
    Public TIPUS_FQL As String
    ''' <summary>
    ''' Indica si el camp conté dades.
    ''' </summary>
    Public DADES_FQL As String
    ''' <summary>
    ''' Consulta per a obtenir les dades.
    ''' </summary>
    Public CONSULTA_FQL As String
    ''' <summary>
    ''' Número de valors possibles que pot contenir el camp.
    ''' </summary>
    Public VALORS_FQL As Integer
    ''' <summary>
    ''' El tipus de valors que pot contenir el camp.
    ''' </summary>
    Public TIPUS_VALORS_FQL As String
    ''' <summary>
    ''' Contingut de la primera variable per defecte del test.
    ''' </summary>
    Public VALOR_DEFAULT1_FQL As String
    ''' <summary>
    ''' Contingut de la segona variable per defecte del test.
    ''' </summary>
    Public VALOR_DEFAULT2_FQL As String
    ''' <summary>
    ''' Condició ha d'aplicar-se a la base de dades.
    ''' </summary>
    Public CONDICIO_FQL As String
    ''' <summary>
    ''' Indica el tipus de càlcul que ha realitzar-se.
    ''' </summary>
    Public TIPUS_CALCUL_FQL As String
    ''' <summary>
    ''' Especifica la funció de càlcul que ha d'emprar-se.
    ''' </summary>
    Public CALCUL_FQL As String
    ''' <summary>
    ''' Varlor booleà que indica si ha generar-se la sentència SQL del camp.
    ''' </summary>
    Public GEN_SQL_CAMP_FQL As Boolean
    ''' <summary>
    ''' Va insertat en cas que hagi d'insertar-se una condició a la sentència having.
    ''' </summary>
    Public TAMBE_HAVING_FQL As Boolean
    ''' <summary>
    ''' Sentència having a inserir en cas que sigui una falta de la QBF.
    ''' </summary>
    Public HAVING_FQL As String
End Structure
