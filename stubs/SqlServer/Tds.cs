// Stand-in for SQL Server (stubs/SqlServer): TDS 7.4 packets and tokens, as Mono's managed
// SqlClient reads and writes them.
using System;
using System.Collections.Generic;
using System.IO;
using System.Net.Sockets;
using System.Numerics;
using System.Text;

namespace SqlServer
{
  /// <summary>Reads whole TDS messages and writes responses split into packets.</summary>
  class TdsStream
  {
    readonly Stream m_Stream;
    public int PacketSize = 4096;

    public TdsStream(Stream stream) { m_Stream = stream; }

    void ReadExactly(byte[] buffer, int count)
    {
      int read = 0;
      while (read < count)
      {
        int n = m_Stream.Read(buffer, read, count - read);
        if (n <= 0) throw new EndOfStreamException();
        read += n;
      }
    }

    /// <summary>One message: its type, the status of its first packet and the joined payload.</summary>
    public byte[] ReadMessage(out byte type, out byte status)
    {
      var payload = new MemoryStream();
      var header = new byte[8];
      type = 0; status = 0;
      bool first = true;
      while (true)
      {
        ReadExactly(header, 8);
        if (first) { type = header[0]; status = header[1]; first = false; }
        int length = (header[2] << 8) | header[3];
        var body = new byte[length - 8];
        ReadExactly(body, body.Length);
        payload.Write(body, 0, body.Length);
        if ((header[1] & 0x01) != 0) break;
      }
      return payload.ToArray();
    }

    public void WriteMessage(byte type, byte[] payload)
    {
      int max = PacketSize - 8;
      int offset = 0;
      byte packetId = 1;
      do
      {
        int n = Math.Min(max, payload.Length - offset);
        bool last = offset + n >= payload.Length;
        var packet = new byte[n + 8];
        packet[0] = type;
        packet[1] = (byte)(last ? 1 : 0);
        packet[2] = (byte)((n + 8) >> 8);
        packet[3] = (byte)(n + 8);
        // Bytes 4 and 5 of the header stay zero in this stub, whereas SQL Server puts the
        // session's SPID there in every packet it sends.
        packet[6] = packetId++;
        Buffer.BlockCopy(payload, offset, packet, 8, n);
        m_Stream.Write(packet, 0, packet.Length);
        offset += n;
      } while (offset < payload.Length);
      m_Stream.Flush();
    }
  }

  /// <summary>Little-endian reader over a message payload.</summary>
  class TdsReader
  {
    public readonly byte[] Data;
    public int Pos;
    public TdsReader(byte[] data) { Data = data; }
    public bool AtEnd => Pos >= Data.Length;
    public byte Byte() => Data[Pos++];
    public ushort UShort() { var v = BitConverter.ToUInt16(Data, Pos); Pos += 2; return v; }
    public int Int() { var v = BitConverter.ToInt32(Data, Pos); Pos += 4; return v; }
    public uint UInt() { var v = BitConverter.ToUInt32(Data, Pos); Pos += 4; return v; }
    public long Long() { var v = BitConverter.ToInt64(Data, Pos); Pos += 8; return v; }
    public ulong ULong() { var v = BitConverter.ToUInt64(Data, Pos); Pos += 8; return v; }
    public byte[] Bytes(int n) { var b = new byte[n]; Buffer.BlockCopy(Data, Pos, b, 0, n); Pos += n; return b; }
    public string Unicode(int chars) { var s = Encoding.Unicode.GetString(Data, Pos, chars * 2); Pos += chars * 2; return s; }
    public string BVarchar() => Unicode(Byte());
    public string UsVarchar() => Unicode(UShort());

    /// <summary>Skips ALL_HEADERS and returns the transaction descriptor found there, if any.</summary>
    public long SkipAllHeaders()
    {
      long descriptor = 0;
      int start = Pos;
      int total = Int();
      while (Pos < start + total)
      {
        int hstart = Pos;
        int len = Int();
        ushort htype = UShort();
        // Only header type 2 is read here, for its transaction descriptor. Every other header,
        // such as a query notification request, is skipped unread, whereas SQL Server acts on it.
        if (htype == 2) descriptor = Long();
        Pos = hstart + len;
      }
      Pos = start + total;
      return descriptor;
    }
  }

  /// <summary>The type of an RPC parameter as the client sent it, kept to send output values back.</summary>
  class TdsType
  {
    public byte Type;
    public int MaxLength;
    public byte Precision, Scale;
    public byte[] Collation;
    public bool Plp => MaxLength == 0xFFFF && (Type == 0xA5 || Type == 0xA7 || Type == 0xAD || Type == 0xAF || Type == 0xE7 || Type == 0xEF) || Type == 0xF1;

    public static TdsType Read(TdsReader r)
    {
      var t = new TdsType { Type = r.Byte() };
      switch (t.Type)
      {
        case 0x1F: case 0x30: case 0x32: case 0x34: case 0x38: case 0x3A: case 0x3B:
        case 0x3C: case 0x3D: case 0x3E: case 0x7A: case 0x7F:
          break;
        case 0x24: case 0x26: case 0x68: case 0x6D: case 0x6E: case 0x6F:
          t.MaxLength = r.Byte(); break;
        case 0x6A: case 0x6C:
          t.MaxLength = r.Byte(); t.Precision = r.Byte(); t.Scale = r.Byte(); break;
        case 0x28: break;
        case 0x29: case 0x2A: case 0x2B: t.Scale = r.Byte(); break;
        case 0xA5: case 0xAD: t.MaxLength = r.UShort(); break;
        case 0xA7: case 0xAF: case 0xE7: case 0xEF: t.MaxLength = r.UShort(); t.Collation = r.Bytes(5); break;
        case 0x22: case 0x62: t.MaxLength = r.Int(); break;
        case 0x23: case 0x63: t.MaxLength = r.Int(); t.Collation = r.Bytes(5); break;
        case 0xF1: if (r.Byte() != 0) { r.BVarchar(); r.BVarchar(); r.UsVarchar(); } break;
        default: throw new NotSupportedException("TDS type 0x" + t.Type.ToString("X2") + " is not supported.");
      }
      return t;
    }

    public void Write(TdsWriter w)
    {
      w.Byte(Type);
      switch (Type)
      {
        case 0x24: case 0x26: case 0x68: case 0x6D: case 0x6E: case 0x6F: w.Byte((byte)MaxLength); break;
        case 0x6A: case 0x6C: w.Byte((byte)MaxLength); w.Byte(Precision); w.Byte(Scale); break;
        case 0x29: case 0x2A: case 0x2B: w.Byte(Scale); break;
        case 0xA5: case 0xAD: w.UShort((ushort)MaxLength); break;
        case 0xA7: case 0xAF: case 0xE7: case 0xEF: w.UShort((ushort)MaxLength); w.Bytes(Collation); break;
        case 0x22: w.Int(MaxLength); break;
        case 0x23: case 0x63: w.Int(MaxLength); w.Bytes(Collation); break;
        case 0xF1: w.Byte(0); break;
      }
    }

    static readonly DateTime Base1900 = new DateTime(1900, 1, 1);

    Encoding AnsiEncoding()
    {
      // The code page is fixed at 1252 in this stub, with UTF-8 used when that encoding is not
      // available, and the collation bytes read with the type are never consulted. SQL Server
      // instead takes the code page from the value's collation.
      try { return Encoding.GetEncoding(1252); } catch { return Encoding.UTF8; }
    }

    /// <summary>Reads one value of this type; DBNull for NULL.</summary>
    public object ReadValue(TdsReader r)
    {
      switch (Type)
      {
        case 0x1F: return DBNull.Value;
        case 0x30: return r.Byte();
        case 0x32: return r.Byte() != 0;
        case 0x34: return (short)r.UShort();
        case 0x38: return r.Int();
        case 0x7F: return r.Long();
        case 0x3B: return BitConverter.ToSingle(r.Bytes(4), 0);
        case 0x3E: return BitConverter.ToDouble(r.Bytes(8), 0);
        case 0x3A: return ReadFixed(r, 0x6F, 4);
        case 0x3D: return ReadFixed(r, 0x6F, 8);
        case 0x3C: return ReadFixed(r, 0x6E, 8);
        case 0x7A: return ReadFixed(r, 0x6E, 4);
      }
      if (Plp)
      {
        ulong total = r.ULong();
        if (total == ulong.MaxValue) return DBNull.Value;
        var ms = new MemoryStream();
        while (true)
        {
          int chunk = (int)r.UInt();
          if (chunk == 0) break;
          ms.Write(r.Data, r.Pos, chunk);
          r.Pos += chunk;
        }
        return Decode(ms.ToArray());
      }
      int len;
      switch (Type)
      {
        case 0xA5: case 0xAD: case 0xA7: case 0xAF: case 0xE7: case 0xEF:
          len = r.UShort(); if (len == 0xFFFF) return DBNull.Value; break;
        case 0x22: case 0x23: case 0x63:
          len = r.Int(); if (len == -1) return DBNull.Value; break;
        default:
          len = r.Byte(); if (len == 0) return DBNull.Value; break;
      }
      if (Type == 0xA5 || Type == 0xAD || Type == 0xA7 || Type == 0xAF || Type == 0xE7 || Type == 0xEF || Type == 0x22 || Type == 0x23 || Type == 0x63)
        return Decode(r.Bytes(len));
      return ReadFixed(r, Type, len);
    }

    object Decode(byte[] b)
    {
      switch (Type)
      {
        case 0xE7: case 0xEF: case 0x63: case 0xF1: return Encoding.Unicode.GetString(b);
        case 0xA7: case 0xAF: case 0x23: return AnsiEncoding().GetString(b);
        default: return b;
      }
    }

    static object ReadFixed(TdsReader r, byte type, int len)
    {
      switch (type)
      {
        case 0x26:
          switch (len) { case 1: return r.Byte(); case 2: return (short)r.UShort(); case 4: return r.Int(); default: return r.Long(); }
        case 0x68: return r.Byte() != 0;
        case 0x6D: return len == 4 ? (object)BitConverter.ToSingle(r.Bytes(4), 0) : BitConverter.ToDouble(r.Bytes(8), 0);
        case 0x6E:
          if (len == 4) return r.Int() / 10000m;
          { long hi = r.Int(); long lo = r.UInt(); return ((hi << 32) | lo) / 10000m; }
        case 0x6F:
          if (len == 4) { int days = r.UShort(); int mins = r.UShort(); return Base1900.AddDays(days).AddMinutes(mins); }
          { int days = r.Int(); uint ticks = r.UInt(); return Base1900.AddDays(days).AddMilliseconds(Math.Round(ticks * 10 / 3.0)); }
        case 0x24: return new Guid(r.Bytes(16));
        case 0x6A: case 0x6C:
          {
            byte sign = r.Byte();
            var mag = new BigInteger(Concat(r.Bytes(len - 1), new byte[] { 0 }));
            return mag;   // scaled by the caller
          }
        case 0x28: { var b = r.Bytes(3); return new DateTime(1, 1, 1).AddDays(b[0] | b[1] << 8 | b[2] << 16); }
        default: throw new NotSupportedException("TDS type 0x" + type.ToString("X2"));
      }
    }

    static byte[] Concat(byte[] a, byte[] b) { var c = new byte[a.Length + b.Length]; a.CopyTo(c, 0); b.CopyTo(c, a.Length); return c; }

    /// <summary>Reads a value, completing the types whose layout needs the type info (decimal, time).</summary>
    public object ReadFullValue(TdsReader r)
    {
      if (Type == 0x62)
      {
        // sql_variant (DbType.Object): length, base type, property bytes, then the value as that type
        int len = r.Int();
        if (len == 0) return DBNull.Value;
        int end = r.Pos + len;
        var inner = new TdsType { Type = r.Byte() };
        int props = r.Byte();
        if (inner.Type == 0x6A || inner.Type == 0x6C) { inner.Precision = r.Byte(); inner.Scale = r.Byte(); }
        else if (inner.Type == 0x29 || inner.Type == 0x2A || inner.Type == 0x2B) inner.Scale = r.Byte();
        r.Pos = end - len + 2 + props;
        var data = r.Bytes(end - r.Pos);
        switch (inner.Type)
        {
          case 0xA5: case 0xAD: case 0xA7: case 0xAF: case 0xE7: case 0xEF: return inner.Decode(data);
          case 0x24: case 0x28: case 0x6A: case 0x6C: case 0x29: case 0x2A: case 0x2B:
            return inner.ReadFullValue(new TdsReader(Concat(new[] { (byte)data.Length }, data)));
          default: return inner.ReadValue(new TdsReader(data));
        }
      }
      if (Type == 0x6A || Type == 0x6C)
      {
        int len = r.Byte();
        if (len == 0) return DBNull.Value;
        byte sign = r.Byte();
        var mag = new BigInteger(Concat(r.Bytes(len - 1), new byte[] { 0 }));
        decimal d = (decimal)mag;
        for (int i = 0; i < Scale; i++) d /= 10;
        return sign == 0 ? -d : d;
      }
      if (Type == 0x29 || Type == 0x2A || Type == 0x2B)
      {
        int len = r.Byte();
        if (len == 0) return DBNull.Value;
        int timeLen = Scale <= 2 ? 3 : Scale <= 4 ? 4 : 5;
        var tb = r.Bytes(timeLen);
        long units = 0;
        for (int i = timeLen - 1; i >= 0; i--) units = units * 256 + tb[i];
        for (int i = Scale; i < 7; i++) units *= 10;
        var time = new TimeSpan(units);
        if (Type == 0x29) return time;
        var db = r.Bytes(3);
        var date = new DateTime(1, 1, 1).AddDays(db[0] | db[1] << 8 | db[2] << 16) + time;
        if (Type == 0x2B) { short offset = (short)r.UShort(); return new DateTimeOffset(date, TimeSpan.Zero).ToOffset(TimeSpan.FromMinutes(offset)); }
        return date;
      }
      return ReadValue(r);
    }

    /// <summary>Writes a value in this type (for RETURNVALUE), converting it as needed.</summary>
    public void WriteValue(TdsWriter w, object value)
    {
      bool isNull = value == null || value is DBNull;
      switch (Type)
      {
        case 0x26:
          if (isNull) { w.Byte(0); return; }
          w.Byte((byte)MaxLength);
          switch (MaxLength)
          {
            case 1: w.Byte(Convert.ToByte(value)); break;
            case 2: w.UShort((ushort)Convert.ToInt16(value)); break;
            case 4: w.Int(Convert.ToInt32(value)); break;
            default: w.Long(Convert.ToInt64(value)); break;
          }
          return;
        case 0x68: if (isNull) w.Byte(0); else { w.Byte(1); w.Byte((byte)(Convert.ToBoolean(value) ? 1 : 0)); } return;
        case 0x6D:
          if (isNull) { w.Byte(0); return; }
          w.Byte((byte)MaxLength);
          if (MaxLength == 4) w.Bytes(BitConverter.GetBytes(Convert.ToSingle(value))); else w.Bytes(BitConverter.GetBytes(Convert.ToDouble(value)));
          return;
        case 0x6E:
          if (isNull) { w.Byte(0); return; }
          {
            long money = (long)Math.Round(Convert.ToDecimal(value) * 10000m);
            w.Byte((byte)MaxLength);
            if (MaxLength == 4) w.Int((int)money); else { w.Int((int)(money >> 32)); w.Int((int)money); }
          }
          return;
        case 0x6F: if (isNull) w.Byte(0); else TdsWriter.WriteDateTime(w, Convert.ToDateTime(value)); return;
        case 0x24: if (isNull) w.Byte(0); else { w.Byte(16); w.Bytes((value is Guid g ? g : new Guid(value.ToString())).ToByteArray()); } return;
        case 0x6A: case 0x6C: if (isNull) w.Byte(0); else TdsWriter.WriteDecimal(w, Convert.ToDecimal(value), Scale); return;
        case 0x28: if (isNull) w.Byte(0); else TdsWriter.WriteDate(w, Convert.ToDateTime(value)); return;
        case 0x29: case 0x2A: case 0x2B:
          if (isNull) { w.Byte(0); return; }
          {
            var dt = value is TimeSpan ts ? new DateTime(1, 1, 1) + ts : value is DateTimeOffset dto ? dto.UtcDateTime : Convert.ToDateTime(value);
            int timeLen = Scale <= 2 ? 3 : Scale <= 4 ? 4 : 5;
            long units = dt.TimeOfDay.Ticks;
            for (int i = Scale; i < 7; i++) units /= 10;
            int total = timeLen + (Type == 0x29 ? 0 : 3) + (Type == 0x2B ? 2 : 0);
            w.Byte((byte)total);
            for (int i = 0; i < timeLen; i++) { w.Byte((byte)units); units >>= 8; }
            if (Type != 0x29) { int days = (int)(dt.Date - new DateTime(1, 1, 1)).TotalDays; w.Byte((byte)days); w.Byte((byte)(days >> 8)); w.Byte((byte)(days >> 16)); }
            if (Type == 0x2B) w.UShort((ushort)(value is DateTimeOffset o ? (short)o.Offset.TotalMinutes : 0));
          }
          return;
      }
      byte[] bytes = null;
      if (!isNull)
      {
        switch (Type)
        {
          case 0xE7: case 0xEF: case 0x63: case 0xF1: bytes = Encoding.Unicode.GetBytes(TdsWriter.ToText(value)); break;
          case 0xA7: case 0xAF: case 0x23: bytes = AnsiEncoding().GetBytes(TdsWriter.ToText(value)); break;
          default: bytes = value as byte[] ?? Encoding.UTF8.GetBytes(value.ToString()); break;
        }
      }
      if (Plp) { TdsWriter.WritePlp(w, bytes); return; }
      if (Type == 0x22 || Type == 0x23 || Type == 0x63)
      {
        if (bytes == null) { w.Int(-1); return; }
        w.Int(bytes.Length); w.Bytes(bytes); return;
      }
      if (bytes == null) { w.UShort(0xFFFF); return; }
      w.UShort((ushort)bytes.Length); w.Bytes(bytes);
    }
  }

  /// <summary>Builds a response payload token by token.</summary>
  class TdsWriter
  {
    readonly MemoryStream m_Buffer = new MemoryStream();
    public static readonly byte[] Collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 };   // SQL_Latin1_General_CP1_CI_AS

    public int Length => (int)m_Buffer.Length;
    public byte[] ToArray() => m_Buffer.ToArray();
    public void Byte(byte b) => m_Buffer.WriteByte(b);
    public void Bytes(byte[] b) => m_Buffer.Write(b, 0, b.Length);
    public void UShort(ushort v) => Bytes(BitConverter.GetBytes(v));
    public void Int(int v) => Bytes(BitConverter.GetBytes(v));
    public void Long(long v) => Bytes(BitConverter.GetBytes(v));
    public void BVarchar(string s) { s = s ?? ""; Byte((byte)s.Length); Bytes(Encoding.Unicode.GetBytes(s)); }
    public void UsVarchar(string s) { s = s ?? ""; UShort((ushort)s.Length); Bytes(Encoding.Unicode.GetBytes(s)); }

    /// <summary>Writes a token whose body is prefixed with its USHORT length.</summary>
    public void Token(byte token, Action<TdsWriter> body)
    {
      var inner = new TdsWriter();
      body(inner);
      Byte(token);
      UShort((ushort)inner.Length);
      Bytes(inner.ToArray());
    }

    public void EnvChange(byte type, string newValue, string oldValue) =>
      Token(0xE3, t => { t.Byte(type); t.BVarchar(newValue); t.BVarchar(oldValue); });

    public void EnvChangeBytes(byte type, byte[] newValue, byte[] oldValue) =>
      Token(0xE3, t => { t.Byte(type); t.Byte((byte)newValue.Length); t.Bytes(newValue); t.Byte((byte)oldValue.Length); t.Bytes(oldValue); });

    public void Done(byte token, ushort status, ushort curCmd, long count)
    {
      Byte(token); UShort(status); UShort(curCmd); Long(count);
    }

    public void Error(int number, byte state, byte severity, string message, string procName = "", int line = 1)
    {
      Token(0xAA, t =>
      {
        t.Int(number); t.Byte(state); t.Byte(severity);
        t.UsVarchar(message.Length > 4000 ? message.Substring(0, 4000) : message);
        // The server name field is a fixed string in this stub, whereas SQL Server sends the name
        // of its own instance.
        t.BVarchar("TELTEVEX"); t.BVarchar(procName); t.Int(line);
      });
    }

    public static string ToText(object value)
    {
      if (value is DateTime dt) return dt.ToString("yyyy-MM-dd HH:mm:ss.fff", System.Globalization.CultureInfo.InvariantCulture);
      if (value is bool b) return b ? "1" : "0";
      return Convert.ToString(value, System.Globalization.CultureInfo.InvariantCulture);
    }

    public static void WriteDateTime(TdsWriter w, DateTime dt)
    {
      var basis = new DateTime(1900, 1, 1);
      int days = (int)Math.Floor((dt - basis).TotalDays);
      double ms = (dt - basis.AddDays(days)).TotalMilliseconds;
      long ticks = (long)Math.Round(ms * 0.3);
      if (ticks >= 25920000) { days++; ticks -= 25920000; }
      w.Byte(8); w.Int(days); w.Int((int)ticks);
    }

    public static void WriteDate(TdsWriter w, DateTime dt)
    {
      int days = (int)(dt.Date - new DateTime(1, 1, 1)).TotalDays;
      w.Byte(3); w.Byte((byte)days); w.Byte((byte)(days >> 8)); w.Byte((byte)(days >> 16));
    }

    public static void WriteDecimal(TdsWriter w, decimal value, int scale)
    {
      value = Math.Round(value, scale);
      var bits = decimal.GetBits(value);
      int own = (bits[3] >> 16) & 0xFF;
      var mag = new BigInteger((uint)bits[0]) | (new BigInteger((uint)bits[1]) << 32) | (new BigInteger((uint)bits[2]) << 64);
      mag *= BigInteger.Pow(10, scale - own);
      var raw = mag.ToByteArray();
      var b16 = new byte[16];
      Buffer.BlockCopy(raw, 0, b16, 0, Math.Min(16, raw.Length));
      // This stub always sends length 17 with a 16-byte magnitude, whatever the precision, whereas
      // SQL Server sends 5, 9, 13 or 17 bytes according to the precision. The stub also never
      // checks the value against the precision, where SQL Server reports an arithmetic overflow.
      w.Byte(17); w.Byte((byte)(value < 0 ? 0 : 1)); w.Bytes(b16);
    }

    public static void WritePlp(TdsWriter w, byte[] bytes)
    {
      if (bytes == null) { w.Long(-1); return; }
      w.Long(bytes.Length);
      if (bytes.Length > 0) { w.Int(bytes.Length); w.Bytes(bytes); }
      w.Int(0);
    }
  }
}
