// Stand-in for the PLC device (the CPU the program writes and monitors). It is NOT the PLC: it runs
// no ladder. It listens on TCP at 127.0.0.1 and answers, on the same port,
//  - the 8-byte commands of CLP ProtocoloSerial: 64 AA address function d0 d1 CA CC;
//    a write is acknowledged 64 AA address function 00 01 CA CC, the model read (TipoCPU) answers
//    64 AA address 32 00 model CA CC; after SendProg every byte is echoed, then the XOR BCC is
//    checked and answered FA;
//  - Modbus RTU requests (01, 02, 03, 05, 06, CRC-16 low byte first); coils and inputs share one
//    bit memory, so a forced coil reads back through 01 and 02.
// It keeps what it received and prints one line per command.
// Start: mono PlcStandIn.exe <port> <model code> <address>    e.g. mono PlcStandIn.exe 5020 1 1
using System;
using System.Net;
using System.Net.Sockets;
using System.Threading;

static class PlcStandIn
{
    static byte Modelo, Endereco;
    static readonly object Trava = new object();

    // What the PLC keeps.
    internal static int Segundo, Minuto, Hora, DiaSemana, Dia, Mes, Ano;
    internal static readonly byte[] Tamanho = new byte[4];    // program size, most significant byte first
    internal static byte[] Programa = new byte[0];            // configuration then program bytes, as received
    internal static readonly bool[] Bits = new bool[65536];   // Modbus coils and inputs
    internal static readonly ushort[] Registros = new ushort[65536];

    static int Main(string[] args)
    {
        int porta;
        if (args.Length != 3 || !int.TryParse(args[0], out porta) || !byte.TryParse(args[1], out Modelo) || !byte.TryParse(args[2], out Endereco))
        {
            Console.Error.WriteLine("usage: mono PlcStandIn.exe <port> <model code> <address>   (e.g. 5020 1 1)");
            return 2;
        }
        var ouvinte = new TcpListener(IPAddress.Loopback, porta);
        ouvinte.Start();
        Console.WriteLine("LISTENING 127.0.0.1:{0} model {1} address {2}", porta, Modelo, Endereco);
        while (true)
        {
            Socket s = ouvinte.AcceptSocket();
            s.NoDelay = true;
            new Thread(() => Atender(s)) { IsBackground = true }.Start();
        }
    }

    // One connection: 8-byte frames until the program closes it.
    static void Atender(Socket s)
    {
        var f = new byte[8];
        try
        {
            while (true)
            {
                int r = Ler(s, f, 0, 1, -1);
                if (r == 1) r = Ler(s, f, 1, 8, 500);   // a gap inside a frame drops it
                if (r < 0) break;
                if (r == 0) continue;
                if (f[0] == 0x64 && f[1] == 0xAA) Comando(s, f); else Modbus(s, f);
            }
        }
        catch (SocketException) { }
        s.Close();
    }

    // Reads b[de..ate); 1 when complete, 0 after espera ms of silence, -1 when the peer closed.
    static int Ler(Socket s, byte[] b, int de, int ate, int espera)
    {
        while (de < ate)
        {
            if (!s.Poll(espera < 0 ? -1 : espera * 1000, SelectMode.SelectRead)) return 0;
            int n = s.Receive(b, de, ate - de, SocketFlags.None);
            if (n == 0) return -1;
            de += n;
        }
        return 1;
    }

    static void Comando(Socket s, byte[] f)
    {
        string hex = BitConverter.ToString(f);
        if (f[6] != 0xCA || f[7] != 0xCC) { Console.WriteLine("IGNORED {0} (check bytes)", hex); return; }
        if (f[2] != Endereco) { Console.WriteLine("IGNORED {0} (address {1})", hex, f[2]); return; }
        byte d0 = f[4], d1 = f[5];
        lock (Trava)
        {
            switch (f[3])
            {
                case 50: // TipoCPU: the model goes in byte 5
                    Console.WriteLine("READ MODEL -> {0}", Modelo);
                    Responder(s, f, 0, Modelo);
                    return;
                case 51: Programa = new byte[0]; Console.WriteLine("ERASE FLASH"); break;
                case 52: Console.WriteLine("RUN"); break;
                case 53: Console.WriteLine("STOP"); break;
                case 54: Tamanho[2] = d0; Tamanho[3] = d1; Console.WriteLine("SIZE LOW {0} {1} -> {2} bytes", d0, d1, TamanhoTotal()); break;
                case 55: Tamanho[0] = d0; Tamanho[1] = d1; Console.WriteLine("SIZE HIGH {0} {1} -> {2} bytes", d0, d1, TamanhoTotal()); break;
                case 56: Console.WriteLine("CONFIGURE RF"); break;
                case 57: Segundo = d0; Minuto = d1; Relogio(); break;
                case 64: Hora = d0; DiaSemana = d1; Relogio(); break;
                case 65: Dia = d0; Mes = d1; Relogio(); break;
                case 66: Ano = d0 * 256 + d1; Relogio(); break;
                case 67: Console.WriteLine("TRANSFER START, expecting {0} bytes and BCC", TamanhoTotal()); break;
                default: Console.WriteLine("IGNORED {0} (function {1})", hex, f[3]); return;
            }
            Responder(s, f, 0, 1);
        }
        if (f[3] == 67) Transferir(s);
    }

    static int TamanhoTotal()
    {
        return Tamanho[0] << 24 | Tamanho[1] << 16 | Tamanho[2] << 8 | Tamanho[3];
    }

    static void Relogio()
    {
        Console.WriteLine("CLOCK {0:0000}-{1:00}-{2:00} {3:00}:{4:00}:{5:00} weekday {6}", Ano, Mes, Dia, Hora, Minuto, Segundo, DiaSemana);
    }

    static void Responder(Socket s, byte[] f, byte d0, byte d1)
    {
        s.Send(new byte[] { 0x64, 0xAA, f[2], f[3], d0, d1, 0xCA, 0xCC });
    }

    // EnviarProgama: configuration and program bytes, one at a time, each echoed at once (the program
    // waits 400 ms per echo); then the XOR of them all, answered FA.
    static void Transferir(Socket s)
    {
        int total;
        lock (Trava) total = TamanhoTotal();
        var dados = new byte[total];
        var um = new byte[1];
        byte bcc = 0;
        for (int i = 0; i < total; i++)
        {
            if (Ler(s, um, 0, 1, 5000) != 1) { Console.WriteLine("PROGRAM aborted after {0} of {1} bytes", i, total); return; }
            dados[i] = um[0];
            bcc ^= um[0];
            s.Send(um);
        }
        if (Ler(s, um, 0, 1, 5000) != 1) { Console.WriteLine("PROGRAM aborted after {0} of {0} bytes, no BCC", total); return; }
        if (um[0] != bcc) { Console.WriteLine("PROGRAM {0} bytes BCC wrong (received {1:X2}, computed {2:X2})", total, um[0], bcc); return; }
        lock (Trava) Programa = dados;
        Console.WriteLine("PROGRAM {0} bytes BCC ok", total);
        Console.WriteLine("DATA {0}", BitConverter.ToString(dados));
        s.Send(new byte[] { 0xFA });
    }

    static void Modbus(Socket s, byte[] f)
    {
        string hex = BitConverter.ToString(f);
        if (Crc(f, 6) != (f[6] | f[7] << 8))
        {
            Console.WriteLine("IGNORED {0} (Modbus CRC)", hex);
            while (s.Poll(50000, SelectMode.SelectRead) && s.Available > 0) s.Receive(new byte[s.Available]);
            return;
        }
        if (f[0] != Endereco) { Console.WriteLine("IGNORED {0} (Modbus address {1})", hex, f[0]); return; }
        int fn = f[1], a = f[2] << 8 | f[3], q = f[4] << 8 | f[5];
        byte[] r;
        lock (Trava)
        {
            switch (fn)
            {
                case 1:
                case 2:
                    if (q < 1 || q > 2000) { r = Excecao(fn, 3); break; }
                    if (a + q > 65536) { r = Excecao(fn, 2); break; }
                    r = new byte[3 + (q + 7) / 8 + 2];
                    r[2] = (byte)((q + 7) / 8);
                    for (int i = 0; i < q; i++) if (Bits[a + i]) r[3 + i / 8] |= (byte)(1 << (i % 8));
                    break;
                case 3:
                    if (q < 1 || q > 125) { r = Excecao(fn, 3); break; }
                    if (a + q > 65536) { r = Excecao(fn, 2); break; }
                    r = new byte[3 + 2 * q + 2];
                    r[2] = (byte)(2 * q);
                    for (int i = 0; i < q; i++) { r[3 + 2 * i] = (byte)(Registros[a + i] >> 8); r[4 + 2 * i] = (byte)Registros[a + i]; }
                    break;
                case 5:
                    if (q != 0xFF00 && q != 0) { r = Excecao(fn, 3); break; }
                    Bits[a] = q == 0xFF00;
                    Console.WriteLine("MODBUS WRITE COIL {0} = {1}", a, Bits[a] ? 1 : 0);
                    r = (byte[])f.Clone();
                    break;
                case 6:
                    Registros[a] = (ushort)q;
                    Console.WriteLine("MODBUS WRITE REGISTER {0} = {1}", a, q);
                    r = (byte[])f.Clone();
                    break;
                default:
                    r = Excecao(fn, 1);
                    break;
            }
        }
        r[0] = Endereco;
        if (r.Length > 5) r[1] = (byte)fn;
        int crc = Crc(r, r.Length - 2);
        r[r.Length - 2] = (byte)crc;
        r[r.Length - 1] = (byte)(crc >> 8);
        s.Send(r);
    }

    static byte[] Excecao(int fn, byte codigo)
    {
        return new byte[] { 0, (byte)(fn | 0x80), codigo, 0, 0 };
    }

    // CRC-16/Modbus of b[0..n): polynomial A001 (reflected), start FFFF.
    static int Crc(byte[] b, int n)
    {
        int crc = 0xFFFF;
        for (int i = 0; i < n; i++)
        {
            crc ^= b[i];
            for (int j = 0; j < 8; j++) crc = (crc & 1) != 0 ? (crc >> 1) ^ 0xA001 : crc >> 1;
        }
        return crc;
    }
}
