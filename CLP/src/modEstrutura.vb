Public Module modEstrutura
    ''' <summary>
    ''' Since this is a structure, a copy still shares the same Operandos collection with the
    ''' original.
    ''' </summary>
    <Serializable()> Public Structure Simbolo
        'Conexões com os nós (Fios)
        Dim No1, No2 As Short
        'Não conecta se...
        Dim NaoConecta As Boolean
        'Tipo do Símbolo
        Dim Tipo As enuTipo_de_simbolo
        'Classe
        Dim Classe As enuClasse_do_simbolo
        'Operandos
        Dim Operandos As Collection
        'Valor de exibição
        Dim Valor As String
        'Altura do bloco
        Dim Altura As Byte
        Dim OrOp As Boolean
    End Structure
    <Serializable()> Public Structure MesmoNó
        Dim No1 As Short
        Dim No2 As Short
        Dim Ref As String
    End Structure
End Module
