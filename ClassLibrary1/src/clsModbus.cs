/*
 * Keeps one Modbus master that talks to a slave device over either a serial port or a TCP
 * connection, together with the transport it runs on and the slave address. One of the two open
 * methods must succeed before any read or write, because only they create the master and set the
 * slave address that every later request uses. Each read or write handles one coil, input or
 * holding register. Failures come back as a return value instead of an exception, and the close
 * method shuts down whichever transports are open.
 */
using System;
using System.IO.Ports;
using System.Net.Sockets;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace ClassLibrary1
{
    public class clsModbus
    {
        /// <summary>
        /// Created by either open method and null until one succeeds; a read or write before that
        /// throws NullReferenceException, which its catch turns into -1 or false.
        /// </summary>
        private Modbus.Device.IModbusSerialMaster ModMaster;

        /// <summary>
        /// Slave address sent with every request; it stays 0 until an open succeeds.
        /// </summary>
        private byte EndCLP;

        private SerialPort PortaCom;

        private TcpClient tcpClient;

        /// <summary>
        /// Both transports are created up front, so the state queries and FecharPorta can test them
        /// without null checks.
        /// </summary>
        public clsModbus()
        {
            PortaCom   = new SerialPort();
            tcpClient   = new TcpClient();
        }

        public bool PortaSerialAberta()
        {
            return PortaCom.IsOpen;
        }

        public bool PortaEthernetAberta()
        {
            return tcpClient.Connected;
        }

        public bool AbrirPotaSerial(byte EnderecoCLP, string Porta, int BaudRate, int Timeout)
        {
            ProjectData.ClearProjectError();

            bool returnValue;

            try
            {
                // Name and baud rate are assigned before the IsOpen test, so they change even when
                // the port is already open and the call returns false.
                PortaCom.PortName = Porta;
                PortaCom.BaudRate = BaudRate;

                if (!PortaCom.IsOpen)
                {
                    PortaCom.Open();
                    // The RTU master is built on the port only after it opens, and the timeouts
                    // are in milliseconds on its transport.
                    ModMaster = Modbus.Device.ModbusSerialMaster.CreateRtu(PortaCom);
                    ModMaster.Transport.ReadTimeout = Timeout;
                    ModMaster.Transport.WriteTimeout = Timeout;
                    EndCLP = EnderecoCLP;
                    returnValue = true;
                }
                else
                {
                    Interaction.MsgBox("A porta serial não pode ser utilizada", MsgBoxStyle.OkOnly);
                    returnValue = false;
                }
            }
            catch (Exception ex)
            {
                // SetProjectError records the exception so that Err().Description on the next line
                // gives its message; ClearProjectError then resets the Visual Basic error state.
                ProjectData.SetProjectError(ex);
                Interaction.MsgBox(Information.Err().Description, MsgBoxStyle.OkOnly, "Erro de conexão");
                returnValue = false;
                ProjectData.ClearProjectError();
            }
            return returnValue;
        }

        public bool AbrirPotaEthernet(byte EnderecoCLP, ushort Porta, string IP, int Timeout)
        {
            ProjectData.ClearProjectError();

            bool returnValue;

            try
            {
                // Each call replaces the stored client, so FecharPorta and PortaEthernetAberta act
                // on the most recent one.
                tcpClient= new TcpClient();
                if (!tcpClient.Connected)
                {
                    tcpClient.Connect(IP, Porta);
                    // RTU framing is used over the TCP stream, so requests are framed the same way
                    // as on the serial path.
                    ModMaster = Modbus.Device.ModbusSerialMaster.CreateRtu(tcpClient);
                    ModMaster.Transport.ReadTimeout = Timeout;
                    ModMaster.Transport.WriteTimeout = Timeout;
                    EndCLP = EnderecoCLP;
                    returnValue = true;
                }
                else
                {
                    Interaction.MsgBox("A porta Ethernet não pode ser utilizada.", MsgBoxStyle.Critical, "Erro de conexão");
                    returnValue = false;
                }
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Interaction.MsgBox(Information.Err().Description, MsgBoxStyle.Critical, "Erro de conexão");
                returnValue = false;
                ProjectData.ClearProjectError();
            }
            return returnValue;
        }

        public bool FecharPorta()
        {
            ProjectData.ClearProjectError();

            bool returnValue;

            try
            {
                if (PortaCom.IsOpen)
                {
                    PortaCom.Close();
                }
                // The two transports are checked independently, so one call closes whichever was
                // opened, or both.
                if (tcpClient.Connected)
                {
                    tcpClient.Client.Shutdown(SocketShutdown.Both);
                    tcpClient.Client.Disconnect(true);
                    tcpClient.Client.Close();
                    tcpClient.Close();
                }
                returnValue = true;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Interaction.MsgBox(Information.Err().Description, MsgBoxStyle.Critical, "Erro de conexão");
                returnValue = false;
                ProjectData.ClearProjectError();
            }
            return returnValue;
        }

        /// <summary>
        /// Reads one coil and returns 1 for on, 0 for off, or -1 for any failure such as no open
        /// connection, a timeout or a slave exception.
        /// </summary>
        public int LerSaidaDigital(ushort endereco)
        {
            ProjectData.ClearProjectError();
            int returnValue;
            try
            {
                ushort NumReg = 1;
                bool[] SaidRead = ModMaster.ReadCoils(EndCLP, endereco, NumReg);
                if (SaidRead[0])
                {
                    returnValue = 1;
                }
                else
                {
                    returnValue = 0;
                }
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                returnValue = -1;
                ProjectData.ClearProjectError();
            }
            return returnValue;
        }

        /// <summary>
        /// Works like LerSaidaDigital but reads a discrete input instead of a coil, with the same
        /// 1, 0 and -1 results.
        /// </summary>
        public int LerEntradaDigital(ushort endereco)
        {
            ProjectData.ClearProjectError();
            int returnValue;
            try
            {
                ushort NumReg = 1;
                bool[] SaidRead = ModMaster.ReadInputs(EndCLP, endereco, NumReg);
                if (SaidRead[0])
                {
                    returnValue = 1;
                }
                else
                {
                    returnValue = 0;
                }
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                returnValue = -1;
                ProjectData.ClearProjectError();
            }
            return returnValue;
        }

        /// <summary>
        /// A register holds 0 to 65535 and is widened to int, so the -1 failure value cannot
        /// collide with a real reading; for example, a register holding 65535 returns 65535.
        /// </summary>
        public int LerWord(ushort endereco)
        {
            int returnValue;

            ProjectData.ClearProjectError();

            try
            {
                ushort NumReg = 1;
                ushort[] LeituraWord = ModMaster.ReadHoldingRegisters(EndCLP, endereco, NumReg);
                returnValue = LeituraWord[0];
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                returnValue = -1;
                ProjectData.ClearProjectError();
            }
            return returnValue;
        }

        /// <summary>
        /// Writes one coil at the stored slave address; true only means that no exception was
        /// thrown, and false covers every failure, including no open connection.
        /// </summary>
        public bool EscreverBit(ushort endereco, bool valor)
        {
            ProjectData.ClearProjectError();

            bool returnValue;

            try
            {
                ModMaster.WriteSingleCoil(EndCLP, endereco, valor);
                returnValue = true;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                returnValue = false;
                ProjectData.ClearProjectError();
            }
            return returnValue;
        }

        /// <summary>
        /// Writes one holding register with the same true or false convention as EscreverBit; the
        /// ushort parameter limits values to 0 through 65535.
        /// </summary>
        public bool EscreverWord(ushort endereco, ushort valor)
        {
            ProjectData.ClearProjectError();

            bool returnValue;

            try
            {
                ModMaster.WriteSingleRegister(EndCLP, endereco, valor);
                returnValue = true;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                returnValue = false;
                ProjectData.ClearProjectError();
            }
            return returnValue;
        }
    }
}
