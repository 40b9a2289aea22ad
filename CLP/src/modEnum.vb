''' <summary>
''' Defines the numeric codes the program shares for communication settings, hardware module and CPU
''' types, ladder symbols, instruction opcodes, memory data kinds and protocol bytes. Most members
''' have explicit values, so each name maps to a fixed number. Enums without explicit values count
''' up from zero in declaration order, so reordering or inserting members changes the stored
''' numbers. Values that must fit in a byte, such as opcodes and protocol codes, stay below 256.
''' </summary>
Public Module modEnum
    Public Enum enuVelocidade
        BAUD_1200 = 1200
        BAUD_2400 = 2400
        BAUD_4800 = 4800
        BAUD_9600 = 9600
        BAUD_19200 = 19200
        BAUD_38400 = 38400
        BAUD_57600 = 57600
        ''' <summary>
        ''' For the members from here on, the value is a small code and not the rate, unlike the
        ''' members above. Converting BAUD_1200 gives 1200, but converting this member gives 1. No
        ''' member has the value 2.
        ''' </summary>
        BAUD_300_Pro_485_I_1 = 1
        BAUD_300_Pro_485_I_3 = 3
        BAUD_300_Pro_485_I_4 = 4
        BAUD_300_Pro_485_I_5 = 5
        BAUD_300_Pro_485_I_6 = 6
        BAUD_300_Pro_485_I_7 = 7
        ''' <summary>
        ''' Code 8 is separate from BAUD_57600, whose value is 57600.
        ''' </summary>
        BAUD_57600_Pro_485_I_8 = 8
    End Enum
    Public Enum enuMetodoIP
        ''' <summary>
        ''' Because Estático is 0, an enuMetodoIP variable that was never assigned reads as
        ''' Estático.
        ''' </summary>
        Estático = 0
        DHCP = 1
        PPPoE = 2
    End Enum
    Public Enum enuInterface
        Serial = 0
        Ethernet = 1
        USB = 2
    End Enum
    Public Enum enuModo
        Cliente = 0
        Servidor = 1
    End Enum
    Public Enum enuModoTCP
        Cliente = 0
        Servidor_Cliente = 1
        Servidor = 2
    End Enum
    Public Enum enuPortocolo
        ModBus_Mestre = 0
        Modbus_Escravo = 1
        Configurável = 2
    End Enum
    Public Enum enuDNS
        ''' <summary>
        ''' Because Utilizado is 0, an unset enuDNS reads as Utilizado.
        ''' </summary>
        Utilizado = 0
        Não_Utilizado = 1
    End Enum
    Public Enum enuInterface_Serial
        RS232 = 0
        RS485 = 1
    End Enum
    ''' <summary>
    ''' RS232 and RS485 keep values 0 and 1 here and in enuInterface_Serial_RF_ETH, so the same
    ''' number means the same interface in the serial-only enum.
    ''' </summary>
    Public Enum enuInterface_Serial_RF
        RS232 = 0
        RS485 = 1
        RF = 2
    End Enum
    Public Enum enuInterface_Serial_RF_ETH
        RS232 = 0
        RS485 = 1
        RF = 2
        ETHERNET = 3
    End Enum
    Public Enum enuTipoSaidaAnalogica
        Range_0_20mA = 0
        Range_4_a_20mA = 1
    End Enum
    ''' <summary>
    ''' Values are implicit: Nenhum is 0, ED01 is 1 and so on up to HIBRIDO_3 at 18. Inserting a
    ''' member shifts every later value.
    ''' </summary>
    Public Enum enuTipoDeModulo
        Nenhum
        ED01
        ED02
        SD01
        SD02
        EA01
        EA02
        SA01
        SA02
        ICO01
        ICO02
        ESA01
        ESA02
        HIBRIDO_1
        HIBRIDO_2
        HIBRIDO_FENTUM_I
        HIBRIDO_FENTUM_II
        HIBRIDO_FENTUM_III
        HIBRIDO_3
    End Enum
    ''' <summary>
    ''' Implicit values run from Símbolo at 0 to Ate_o_fim at 7.
    ''' </summary>
    Public Enum enuModo_Copiar
        Símbolo
        Circuito
        Uma_linha
        Duas_linhas
        Tres_linhas
        Quatro_linhas
        Cinco_linhas
        Ate_o_fim
    End Enum
    Public Enum enuTipoCPU
        ''' <summary>
        ''' Numbering starts at 1, so the default 0 of an enuTipoCPU variable matches no member.
        ''' </summary>
        ConnFLEX = 1
        Trinium_CPU1B = 2
        Trinium_CPU1A = 3
        Fentum_I = 4
        Fentum_II = 5
        Fentum_III = 6
        Acti = 7
    End Enum
    Public Enum enuTipos_De_Dados
        ' Utilizados para declarar tamanhos e quantidades na tela de alocação
        ' de memória, e também armazenar as informações do programa (opcode)...
        Entradas_Digitais = 1 '  1    Digitais
        Saidas_Digitais = 2 '  2        |
        Memorias_bits = 3 '  3          |
        Memorias_bits_retentivos = 4 '  4          |
        'A partir daqui são de 8 bits.
        Memorias_8_bits = 5 '  5
        Memorias_8_bits_retentivos = 6 '  6
        'A partir daqui são de 16 bits
        Memorias_16_bits = 7 '  7
        Memorias_retentivas_16_bits = 8 '  8
        Memorias_32_bits_unsigned = 9 '  9
        Memorias_retentivas_32_bits_unsigned = 10 ' 10
        'A partir daqui são variações de 16 bits...
        Acumulador_timers = 11 ' 11
        Acumulador_contador = 12 ' 12
        Entradas_Analogicas = 13 ' 13
        Saidas_Analogicas = 14 ' 14
        'A partir daqui são informações do sistema...
        Bits_do_sistema = 15 ' 15
        Bytes_do_sistema = 16 ' 16
        Texto = 17 ' 17
        Constante = 18 ' 18
        Rotina = 19 ' 19
        Const_Str = 20 ' 20
    End Enum
    ''' <summary>
    ''' These symbol-type numbers, 0 to 32, are distinct from the instruction opcodes in
    ''' enuInstrucoes, and only NOP has the same value in both.
    ''' </summary>
    Public Enum enuTipo_de_simbolo
        NOP = 0
        NA = 1
        NF = 2
        SAIDA = 3
        Linha_H = 4
        Linha_V_Down = 5
        Linha_V_Up = 6
        Comentario = 7
        Parte_De_Bloco = 8
        ADD = 9
        DIV = 10
        MUL = 11
        SUBB = 12
        MOVE = 13
        RS = 14
        EQ = 15
        GT = 16
        LT = 17
        CTU = 18
        TOF = 19
        TON = 20
        RSD = 21
        WSD = 22
        CTD = 23
        CAL = 24
        ENDD = 25
        PID = 26
        IHM = 27
        REDE = 28
        BIT = 29
        MOVX = 30
        PULSO = 31
        Conf_AD = 32
    End Enum
    Public Enum enuInstrucoes
        NOP = 0
        ''' <summary>
        ''' Opcodes other than NOP run from 129 (&amp;H81) to 165, so each one fits in a byte with
        ''' the high bit set.
        ''' </summary>
        ROT = 129
        CAL = 130
        ENDD = 131
        LD = 132
        LDI = 133
        ANDD = 134
        ANI = 135
        ORR = 136
        ORI = 137
        LPS = 138
        LRD = 139
        MPP = 140
        ANB = 141
        ORB = 142
        OUT = 143
        TON = 144
        TOFF = 145
        CTU = 146
        CTD = 147
        ADD = 148
        DIV = 149
        MUL = 150
        SUBD = 151
        MOV = 152
        RS = 153
        EQ = 154
        GT = 155
        LT = 156
        NET = 157
        CEA = 158
        PID = 159
        RSD = 160
        WSD = 161
        IHM = 162
        BIT = 163
        MOVEX = 164
        PULSO = 165
    End Enum
    Public Enum enuClasse_do_simbolo
        Linha = 0
        Contato = 1
        Saida = 2
        Bloco = 3
        Comentario = 4
        NOP = 5
    End Enum
    Public Enum enuTipoCoil
        ''' <summary>
        ''' The values 1, 2 and 4 each use a different single bit.
        ''' </summary>
        NA = 1
        Continuo = 2
        PB = 4
    End Enum
    Public Enum enuProtocolo
        ''' <summary>
        ''' All codes fit in one byte. They are not in numeric order: ConfiguraRF at 56 sits between
        ''' BytesProgH at 55 and the clock codes at 57 and 64, and SendProg is 67.
        ''' </summary>
        InicioFrame1 = 100
        InicioFrame2 = 170
        TipoCPU = 50
        ApagaFlash = 51
        ToRun = 52
        ToStop = 53
        BytesProgL = 54
        BytesProgH = 55
        SendProg = 67
        ConfiguraRF = 56
        SegundoMinuto = 57
        HoraDiaSemana = 64
        DiaMes = 65
        Ano = 66
        Check1 = 202
        Check2 = 204
    End Enum
    Public Enum enuProtocoloTCPUDP
        TCP = 0
        UDP = 1
    End Enum
End Module
