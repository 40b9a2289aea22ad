// Stands for the Modbus.Device RTU master library that ClassLibrary1/src/clsModbus.cs calls
// (no registry here serves it). Only what clsModbus uses: CreateRtu over a SerialPort or a TcpClient,
// Transport.ReadTimeout/WriteTimeout in ms, and functions 01, 02, 03, 05 and 06.
// Frames are RTU (address, function, data, CRC-16 low byte first) on the port's or the socket's stream.
using System;
using System.IO;
using System.IO.Ports;
using System.Net.Sockets;

namespace Modbus.Device
{
    public interface IModbusSerialMaster
    {
        ModbusRtuTransport Transport { get; }
        bool[] ReadCoils(byte slaveAddress, ushort startAddress, ushort numberOfPoints);
        bool[] ReadInputs(byte slaveAddress, ushort startAddress, ushort numberOfPoints);
        ushort[] ReadHoldingRegisters(byte slaveAddress, ushort startAddress, ushort numberOfPoints);
        void WriteSingleCoil(byte slaveAddress, ushort coilAddress, bool value);
        void WriteSingleRegister(byte slaveAddress, ushort registerAddress, ushort value);
    }

    /// <summary>The stream a master talks on; the timeouts (ms) go to that stream.</summary>
    public class ModbusRtuTransport
    {
        internal readonly Stream Stream;

        internal ModbusRtuTransport(Stream stream)
        {
            Stream = stream;
        }

        public int ReadTimeout
        {
            get { return Stream.ReadTimeout; }
            set { Stream.ReadTimeout = value; }
        }

        public int WriteTimeout
        {
            get { return Stream.WriteTimeout; }
            set { Stream.WriteTimeout = value; }
        }
    }

    public class ModbusSerialMaster : IModbusSerialMaster
    {
        private readonly ModbusRtuTransport transport;

        private ModbusSerialMaster(Stream stream)
        {
            transport = new ModbusRtuTransport(stream);
        }

        /// <summary>The port must be open.</summary>
        public static ModbusSerialMaster CreateRtu(SerialPort serialPort)
        {
            return new ModbusSerialMaster(serialPort.BaseStream);
        }

        /// <summary>The client must be connected; RTU frames go on the socket as they are.</summary>
        public static ModbusSerialMaster CreateRtu(TcpClient tcpClient)
        {
            return new ModbusSerialMaster(tcpClient.GetStream());
        }

        public ModbusRtuTransport Transport
        {
            get { return transport; }
        }

        public bool[] ReadCoils(byte slaveAddress, ushort startAddress, ushort numberOfPoints)
        {
            return ReadBits(1, slaveAddress, startAddress, numberOfPoints);
        }

        public bool[] ReadInputs(byte slaveAddress, ushort startAddress, ushort numberOfPoints)
        {
            return ReadBits(2, slaveAddress, startAddress, numberOfPoints);
        }

        public ushort[] ReadHoldingRegisters(byte slaveAddress, ushort startAddress, ushort numberOfPoints)
        {
            byte[] data = Request(slaveAddress, 3, startAddress, numberOfPoints, 1 + 2 * numberOfPoints);
            ushort[] values = new ushort[numberOfPoints];
            for (int i = 0; i < numberOfPoints; i++)
                values[i] = (ushort)((data[3 + 2 * i] << 8) | data[4 + 2 * i]);
            return values;
        }

        public void WriteSingleCoil(byte slaveAddress, ushort coilAddress, bool value)
        {
            Request(slaveAddress, 5, coilAddress, (ushort)(value ? 0xFF00 : 0x0000), 4);
        }

        public void WriteSingleRegister(byte slaveAddress, ushort registerAddress, ushort value)
        {
            Request(slaveAddress, 6, registerAddress, value, 4);
        }

        private bool[] ReadBits(byte function, byte slaveAddress, ushort startAddress, ushort numberOfPoints)
        {
            byte[] data = Request(slaveAddress, function, startAddress, numberOfPoints, 1 + (numberOfPoints + 7) / 8);
            bool[] bits = new bool[numberOfPoints];
            for (int i = 0; i < numberOfPoints; i++)
                bits[i] = (data[3 + i / 8] & (1 << (i % 8))) != 0;
            return bits;
        }

        /// <summary>
        /// Sends address, function, two 16-bit words and the CRC; returns the whole reply frame,
        /// whose data part (after address and function) is dataLength bytes long.
        /// For reads the first data byte is the byte count, for writes the reply echoes the request.
        /// One request at a time per master, so threads sharing it do not mix their frames.
        /// </summary>
        private byte[] Request(byte slaveAddress, byte function, ushort word1, ushort word2, int dataLength)
        {
            lock (transport)
                return Exchange(slaveAddress, function, word1, word2, dataLength);
        }

        private byte[] Exchange(byte slaveAddress, byte function, ushort word1, ushort word2, int dataLength)
        {
            byte[] frame = new byte[8];
            frame[0] = slaveAddress;
            frame[1] = function;
            frame[2] = (byte)(word1 >> 8);
            frame[3] = (byte)word1;
            frame[4] = (byte)(word2 >> 8);
            frame[5] = (byte)word2;
            AppendCrc(frame, 6);
            Stream stream = transport.Stream;
            stream.Write(frame, 0, frame.Length);
            stream.Flush();

            byte[] head = ReadExactly(stream, 2);
            if (head[1] == (function | 0x80))
            {
                byte[] error = Join(head, ReadExactly(stream, 3));
                CheckCrc(error);
                throw new IOException("Modbus exception reply " + error[2] + " to function " + function + ".");
            }
            byte[] reply = Join(head, ReadExactly(stream, dataLength + 2));
            CheckCrc(reply);
            if (reply[0] != slaveAddress || reply[1] != function || (function <= 3 && reply[2] != dataLength - 1))
                throw new IOException("Unexpected Modbus reply to function " + function + ".");
            return reply;
        }

        private static byte[] ReadExactly(Stream stream, int count)
        {
            byte[] buffer = new byte[count];
            int done = 0;
            while (done < count)
            {
                int n = stream.Read(buffer, done, count - done);
                if (n <= 0)
                    throw new IOException("Modbus link closed while reading a reply.");
                done += n;
            }
            return buffer;
        }

        private static byte[] Join(byte[] a, byte[] b)
        {
            byte[] all = new byte[a.Length + b.Length];
            Buffer.BlockCopy(a, 0, all, 0, a.Length);
            Buffer.BlockCopy(b, 0, all, a.Length, b.Length);
            return all;
        }

        private static void CheckCrc(byte[] frame)
        {
            int n = frame.Length - 2;
            ushort crc = Crc16(frame, n);
            if (frame[n] != (byte)crc || frame[n + 1] != (byte)(crc >> 8))
                throw new IOException("Modbus reply with a bad CRC.");
        }

        private static void AppendCrc(byte[] frame, int length)
        {
            ushort crc = Crc16(frame, length);
            frame[length] = (byte)crc;
            frame[length + 1] = (byte)(crc >> 8);
        }

        /// <summary>Modbus CRC-16: start 0xFFFF, reflected polynomial 0xA001.</summary>
        private static ushort Crc16(byte[] data, int length)
        {
            int crc = 0xFFFF;
            for (int i = 0; i < length; i++)
            {
                crc ^= data[i];
                for (int bit = 0; bit < 8; bit++)
                    crc = (crc & 1) != 0 ? (crc >> 1) ^ 0xA001 : crc >> 1;
            }
            return (ushort)crc;
        }
    }
}
