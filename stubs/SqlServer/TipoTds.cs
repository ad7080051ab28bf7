// Part of the SQL Server stand-in (see Program.cs): the TDS data types it reads from parameters and
// writes in result sets and output parameters.
using System;
using System.Globalization;
using System.IO;
using System.Text;

namespace SqlServer
{
    /// <summary>
    /// Maps between TDS type codes and .NET values: it reads the declared types and values of RPC
    /// parameters, and writes column or parameter types and their values, keeping the length,
    /// precision and scale from the declaration.
    /// </summary>
    sealed class TipoTds
    {
        public const byte IntN = 0x26, BitN = 0x68, FltN = 0x6D, DecimalN = 0x6A, NumericN = 0x6C, MoneyN = 0x6E, DateTimeN = 0x6F,
            DateN = 0x28, DateTime2N = 0x2A, GuidN = 0x24, BigVarBinary = 0xA5, BigBinary = 0xAD, BigVarChar = 0xA7, BigChar = 0xAF,
            NVarChar = 0xE7, NChar = 0xEF;

        // SQL_Latin1_General_CP1_CI_AS
        public static readonly byte[] Intercalacion = { 0x09, 0x04, 0xD0, 0x00, 0x34 };
        private static readonly DateTime Base1900 = new DateTime(1900, 1, 1);

        public byte Id;
        public int Largo;
        public byte Precision, Escala;

        private bool Plp { get { return Largo == 0xFFFF; } }

        private bool ConIntercalacion { get { return Id == BigVarChar || Id == BigChar || Id == NVarChar || Id == NChar; } }

        private bool DeLargoCorto { get { return Id == BigVarBinary || Id == BigBinary || ConIntercalacion; } }

        /// <summary>
        /// The type a result column of this .NET type is sent as: strings and anything else as
        /// nvarchar(max).
        /// </summary>
        public static TipoTds Para(Type tipo, string nombreMariaDb, int precision, int escala)
        {
            if (tipo == typeof(bool) || nombreMariaDb == "BIT")
                return new TipoTds { Id = BitN, Largo = 1 };
            if (tipo == typeof(int) || tipo == typeof(short) || tipo == typeof(sbyte) || tipo == typeof(byte) || tipo == typeof(ushort))
                return new TipoTds { Id = IntN, Largo = 4 };
            if (tipo == typeof(long) || tipo == typeof(uint) || tipo == typeof(ulong))
                return new TipoTds { Id = IntN, Largo = 8 };
            if (tipo == typeof(decimal))
                return new TipoTds { Id = DecimalN, Largo = 17, Precision = (byte)(precision > 0 ? Math.Min(precision, 38) : 38), Escala = (byte)escala };
            if (tipo == typeof(double) || tipo == typeof(float))
                return new TipoTds { Id = FltN, Largo = 8 };
            // A DATE column goes out as datetime too, where SQL Server sends date.
            if (tipo == typeof(DateTime))
                return new TipoTds { Id = DateTimeN, Largo = 8 };
            if (tipo == typeof(byte[]))
                return new TipoTds { Id = BigVarBinary, Largo = 0xFFFF };
            // A column of any other .NET type, TimeSpan or Guid for instance, goes out as
            // nvarchar(max) text, where SQL Server would send time or uniqueidentifier.
            return new TipoTds { Id = NVarChar, Largo = 0xFFFF };
        }

        public static TipoTds Leer(BinaryReader r)
        {
            TipoTds t = new TipoTds { Id = r.ReadByte() };
            switch (t.Id)
            {
                case IntN: case BitN: case FltN: case MoneyN: case DateTimeN: case GuidN:
                    t.Largo = r.ReadByte();
                    break;
                case DecimalN: case NumericN:
                    t.Largo = r.ReadByte();
                    t.Precision = r.ReadByte();
                    t.Escala = r.ReadByte();
                    break;
                case DateN:
                    break;
                case DateTime2N:
                    t.Escala = r.ReadByte();
                    break;
                case BigVarBinary: case BigBinary: case BigVarChar: case BigChar: case NVarChar: case NChar:
                    t.Largo = r.ReadUInt16();
                    if (t.ConIntercalacion)
                        r.ReadBytes(5);
                    break;
                default:
                    // Types outside this list, time, datetimeoffset and table-valued ones among
                    // them, are refused, though SQL Server takes them.
                    throw new NotSupportedException("TDS type 0x" + t.Id.ToString("X2") + " is not supported by the stand-in.");
            }
            return t;
        }

        public void Escribir(BinaryWriter w)
        {
            w.Write(Id);
            if (Id == DecimalN)
            {
                w.Write((byte)Largo);
                w.Write(Precision);
                w.Write(Escala);
            }
            else if (DeLargoCorto)
            {
                w.Write((ushort)Largo);
                if (ConIntercalacion)
                    w.Write(Intercalacion);
            }
            else
            {
                w.Write((byte)Largo);
            }
        }

        public object LeerValor(BinaryReader r)
        {
            if (DeLargoCorto)
            {
                byte[] bytes = Plp ? LeerPlp(r) : LeerCorto(r);
                if (bytes == null)
                    return null;
                if (Id == NVarChar || Id == NChar)
                    return Encoding.Unicode.GetString(bytes);
                // Latin-1 here differs from code page 1252 of the collation sent, so bytes 0x80 to
                // 0x9F, the euro sign among them, come out as control characters.
                return ConIntercalacion ? (object)Encoding.Latin1.GetString(bytes) : bytes;
            }
            int n = r.ReadByte();
            if (n == 0)
                return null;
            byte[] v = r.ReadBytes(n);
            switch (Id)
            {
                case IntN: return n == 1 ? v[0] : n == 2 ? BitConverter.ToInt16(v, 0) : n == 4 ? BitConverter.ToInt32(v, 0) : (object)BitConverter.ToInt64(v, 0);
                case BitN: return v[0] != 0;
                case FltN: return n == 4 ? BitConverter.ToSingle(v, 0) : (object)BitConverter.ToDouble(v, 0);
                case MoneyN: return (n == 4 ? BitConverter.ToInt32(v, 0) : ((long)BitConverter.ToInt32(v, 0) << 32) | BitConverter.ToUInt32(v, 4)) / 10000m;
                case DecimalN: case NumericN:
                    byte[] magnitud = new byte[16];
                    Array.Copy(v, 1, magnitud, 0, n - 1);
                    return new decimal(BitConverter.ToInt32(magnitud, 0), BitConverter.ToInt32(magnitud, 4), BitConverter.ToInt32(magnitud, 8), v[0] == 0, Escala);
                case DateTimeN:
                    return n == 4 ? Base1900.AddDays(BitConverter.ToUInt16(v, 0)).AddMinutes(BitConverter.ToUInt16(v, 2))
                        : Base1900.AddDays(BitConverter.ToInt32(v, 0)).AddMilliseconds(BitConverter.ToUInt32(v, 4) * 10 / 3.0);
                case DateN: return DateTime.MinValue.AddDays(v[0] | v[1] << 8 | v[2] << 16);
                case DateTime2N:
                    long unidades = 0;
                    for (int i = n - 4; i >= 0; i--)
                        unidades = unidades << 8 | v[i];
                    return DateTime.MinValue.AddDays(v[n - 3] | v[n - 2] << 8 | v[n - 1] << 16).AddTicks(unidades * (long)Math.Pow(10, 7 - Escala));
                default: return new Guid(v);
            }
        }

        private static byte[] LeerCorto(BinaryReader r)
        {
            ushort n = r.ReadUInt16();
            return n == 0xFFFF ? null : r.ReadBytes(n);
        }

        private static byte[] LeerPlp(BinaryReader r)
        {
            if (r.ReadUInt64() == ulong.MaxValue)
                return null;
            MemoryStream datos = new MemoryStream();
            for (int n = r.ReadInt32(); n > 0; n = r.ReadInt32())
                datos.Write(r.ReadBytes(n), 0, n);
            return datos.ToArray();
        }

        public void EscribirValor(BinaryWriter w, object valor)
        {
            bool nulo = valor == null || valor is DBNull;
            if (DeLargoCorto)
            {
                byte[] bytes = nulo ? null : Id == NVarChar || Id == NChar ? Encoding.Unicode.GetBytes(Convert.ToString(valor, CultureInfo.InvariantCulture))
                    : ConIntercalacion ? Encoding.Latin1.GetBytes(Convert.ToString(valor, CultureInfo.InvariantCulture)) : (byte[])valor;
                if (Plp)
                {
                    w.Write(bytes == null ? ulong.MaxValue : (ulong)bytes.Length);
                    if (bytes != null)
                    {
                        if (bytes.Length > 0)
                        {
                            w.Write(bytes.Length);
                            w.Write(bytes);
                        }
                        w.Write(0);
                    }
                }
                else if (bytes == null)
                {
                    w.Write((ushort)0xFFFF);
                }
                else
                {
                    int largo = Math.Min(bytes.Length, Largo);
                    w.Write((ushort)largo);
                    w.Write(bytes, 0, largo);
                }
                return;
            }
            if (nulo)
            {
                w.Write((byte)0);
                return;
            }
            switch (Id)
            {
                case IntN:
                    w.Write((byte)Largo);
                    if (Largo == 8) w.Write(Convert.ToInt64(valor));
                    else if (Largo == 4) w.Write(Convert.ToInt32(valor));
                    else if (Largo == 2) w.Write(Convert.ToInt16(valor));
                    else w.Write(Convert.ToByte(valor));
                    break;
                case BitN:
                    w.Write((byte)1);
                    w.Write(Convert.ToBoolean(valor) ? (byte)1 : (byte)0);
                    break;
                case FltN:
                    w.Write((byte)Largo);
                    if (Largo == 4) w.Write(Convert.ToSingle(valor));
                    else w.Write(Convert.ToDouble(valor));
                    break;
                case DecimalN: case NumericN:
                    decimal d = Math.Round(Convert.ToDecimal(valor), Escala);
                    decimal entero = Math.Abs(d);
                    for (int i = 0; i < Escala; i++)
                        entero *= 10;
                    int[] partes = decimal.GetBits(decimal.Truncate(entero));
                    w.Write((byte)17);
                    w.Write(d < 0 ? (byte)0 : (byte)1);
                    w.Write(partes[0]);
                    w.Write(partes[1]);
                    w.Write(partes[2]);
                    w.Write(0);
                    break;
                case DateTimeN:
                    DateTime fecha = Convert.ToDateTime(valor);
                    w.Write((byte)8);
                    w.Write((fecha.Date - Base1900).Days);
                    w.Write((uint)Math.Round(fecha.TimeOfDay.TotalMilliseconds * 0.3));
                    break;
                default:
                    // Output parameters of money, date, datetime2 or uniqueidentifier type cannot
                    // be sent back, though they can be read.
                    throw new NotSupportedException("The stand-in does not send TDS type 0x" + Id.ToString("X2") + ".");
            }
        }
    }
}
