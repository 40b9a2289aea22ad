' Holds radio unit settings (mode, channel, transmit power and system identifier) as properties
' with Description and Category attributes from System.ComponentModel, so a property grid can show
' them in one group. Each property reads and writes its backing field directly, and only the
' channel setter filters values.
Imports System.ComponentModel

<Serializable()> Public Class clsRF
  Private Modo_ As enuModo
  ''' <summary>
  ''' Starts at 1, the lowest value the CanalRF setter accepts.
  ''' </summary>
  Private CanalRF_ As Byte = 1
  Public IDSistema_ As Byte = 1

  Public PotenciaRF_ As enuPotencia
  Public Enum enuPotencia As Integer
    Baixa = 0
    Média_baixa = 1
    Média_alta = 2
    Alta = 3
  End Enum

  <Description("Determina se a unidade é Servidor (gera sincronismo) ou Cliente (sincroniza com sinal de um Servidor)."), Category("Geral")> _
  Public Property Modo() As enuModo
    Get
      Modo = Modo_
    End Get
    Set(ByVal value As enuModo)
      Modo_ = value
    End Set
  End Property

  <Description("Seleciona o número da rede à qual a unidade irá pertencer. Este número pode variar de 1 a 99."), Category("Geral")> _
  Public Property CanalRF() As Byte
    Get
      CanalRF = CanalRF_
    End Get
    Set(ByVal value As Byte)
      ' Values outside 1 to 99 are silently dropped and the previous channel is kept, so setting 0
      ' or 100 on a new instance leaves it at 1.
      If value <= 99 And value >= 1 Then CanalRF_ = value
    End Set
  End Property

  <Description("Seleciona a potência de transmissão de RF."), Category("Geral")> _
  Public Property Potência() As enuPotencia
    Get
      Potência = PotenciaRF_
    End Get
    Set(ByVal value As enuPotencia)
      PotenciaRF_ = value
    End Set
  End Property

  <Description("Um número entre 0 e 255 que permite aumentar o nível se segurança das redes. Este parâmetro é utilizado em conjunto com o Número do Canal e serve como uma senha que mantém a segurança das comunicações. Transceptores pertencentes a redes distintas dentro da mesma área de alcance, devem necessariamente ser programados com Número do Canal diferentes para evitar a inoperabilidade dos sistemas. O parâmetro Identificação do Sistema não evita a colisão de redes se o Número do Canal for o mesmo. Todas as unidades pertencentes a uma rede devem possuir Número do Canal e senha de rede idênticos."), Category("Geral")> _
  Public Property IDSistema() As Byte
    Get
      IDSistema = IDSistema_
    End Get
    Set(ByVal value As Byte)
      IDSistema_ = value
    End Set
  End Property

  Public Function Clone() As clsRF
    ' MemberwiseClone makes a shallow copy, so the Byte and enuPotencia fields are copied by
    ' value.
    Clone = MemberwiseClone()
  End Function

End Class
