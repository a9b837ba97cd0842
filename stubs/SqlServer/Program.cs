// Stand-in for Microsoft SQL Server, which cannot be had here: a small server on 127.0.0.1 that
// speaks enough TDS 7.4 for the framework's SqlClient and keeps what the catalog needs in memory.
//   Pre-login without encryption, login with SQL authentication.
//   SQL batches are answered as done; USE (and so SqlConnection.ChangeDatabase) changes the
//   database; CREATE DATABASE starts that database empty; CREATE PROCEDURE remembers the name.
//   Remote procedure calls: sp_InsertSong keeps the row it is given; sp_SelectSongs returns the
//   kept rows with the columns of the Songs table; a procedure that was not created answers
//   error 2812.
// It prints each batch and call with its parameter values. Usage: SqlServer.exe PORT
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Text.RegularExpressions;
using System.Threading;

class Program
{
   // The Songs table: name, and whether the column is text (nvarchar) or a number of that many bytes.
   static readonly string[] Columns = { "FileName", "FileSize", "BitRate", "Frequency", "Mode", "LengthFormatted",
      "LengthInSeconds", "Artist", "Title", "Genre", "Directory" };
   static readonly int[] Sizes = { -255, 8, 4, 4, -15, -8, 4, -255, -255, 4, -1024 };
   static readonly byte[] Collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 };   // SQL_Latin1_General_CP1_CI_AS

   static readonly Dictionary<string, HashSet<string>> Procedures = new Dictionary<string, HashSet<string>>(StringComparer.OrdinalIgnoreCase);
   static readonly Dictionary<string, List<object[]>> Songs = new Dictionary<string, List<object[]>>(StringComparer.OrdinalIgnoreCase);

   static void Main(string[] args)
   {
      var listener = new TcpListener(IPAddress.Loopback, int.Parse(args[0]));
      listener.Start();
      Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" + args[0]);
      while (true)
      {
         TcpClient client = listener.AcceptTcpClient();
         new Thread(() =>
         {
            try { new Session(client.GetStream()).Run(); }
            catch (Exception ex) { if (!(ex is EndOfStreamException)) Console.WriteLine("error: " + ex.Message); }
            finally { client.Close(); }
         }) { IsBackground = true }.Start();
      }
   }

   class Session
   {
      readonly Stream _stream;
      int _packetSize = 4096;
      string _database = "master";

      public Session(Stream stream) { _stream = stream; }

      public void Run()
      {
         while (true)
         {
            byte type;
            byte[] message = ReadMessage(out type);
            var reply = new MemoryStream();
            var w = new BinaryWriter(reply, Encoding.Unicode);
            lock (Procedures)
            {
               switch (type)
               {
                  case 0x12: PreLogin(w); break;
                  case 0x10: Login(message, w); break;
                  case 0x01: Batch(message, w); break;
                  case 0x03: Call(message, w); break;
                  default: continue;   // attention and others need no answer here
               }
            }
            Send(reply.ToArray());
         }
      }

      byte[] ReadMessage(out byte type)
      {
         var message = new MemoryStream();
         byte[] header;
         do
         {
            header = ReadExactly(8);
            byte[] body = ReadExactly((header[2] << 8 | header[3]) - 8);
            message.Write(body, 0, body.Length);
         } while ((header[1] & 1) == 0);
         type = header[0];
         return message.ToArray();
      }

      byte[] ReadExactly(int count)
      {
         var data = new byte[count];
         for (int read = 0; read < count; )
         {
            int n = _stream.Read(data, read, count - read);
            if (n == 0) throw new EndOfStreamException();
            read += n;
         }
         return data;
      }

      // Sends one tabular result message, in packets no larger than the agreed size.
      void Send(byte[] data)
      {
         int offset = 0, id = 1;
         do
         {
            int length = Math.Min(_packetSize - 8, data.Length - offset);
            bool last = offset + length == data.Length;
            _stream.Write(new byte[] { 0x04, (byte)(last ? 1 : 0), (byte)((length + 8) >> 8), (byte)(length + 8), 0, 0, (byte)id++, 0 }, 0, 8);
            _stream.Write(data, offset, length);
            offset += length;
         } while (offset < data.Length);
      }

      void PreLogin(BinaryWriter w)
      {
         // Options VERSION, ENCRYPTION (not supported), INSTOPT, THREADID, MARS, then their data.
         byte[][] options = { new byte[] { 11, 0, 0, 0, 0, 0 }, new byte[] { 2 }, new byte[] { 0 }, new byte[0], new byte[] { 0 } };
         int offset = options.Length * 5 + 1;
         for (int i = 0; i < options.Length; i++)
         {
            w.Write((byte)i); w.Write((byte)(offset >> 8)); w.Write((byte)offset);
            w.Write((byte)0); w.Write((byte)options[i].Length);
            offset += options[i].Length;
         }
         w.Write((byte)0xFF);
         foreach (byte[] option in options) w.Write(option);
      }

      /// <summary>
      /// Takes any user name and password without checking them, whereas SQL Server refuses a login
      /// whose credentials are wrong.
      /// </summary>
      void Login(byte[] m, BinaryWriter w)
      {
         Func<int, string> field = at => Encoding.Unicode.GetString(m, BitConverter.ToUInt16(m, at), BitConverter.ToUInt16(m, at + 2) * 2);
         _packetSize = BitConverter.ToInt32(m, 8);
         string database = field(68);
         Console.WriteLine("login " + field(40) + (database.Length > 0 ? " to " + database : ""));
         // Takes any database name, even one that was never created. SQL Server refuses a login to
         // a missing database with error 4060, but here such a database only fails later, when a
         // procedure is called, with 2812.
         ChangeDatabase(w, database.Length > 0 ? database : "master");
         EnvChange(w, 7, new byte[] { 5 }.Concat(Collation).ToArray(), new byte[] { 0 });
         EnvChange(w, 4, Text(_packetSize.ToString()), Text(_packetSize.ToString()));
         byte[] name = Text("Microsoft SQL Server");
         w.Write((byte)0xAD); w.Write((short)(10 + name.Length));
         w.Write((byte)1); w.Write(new byte[] { 0x74, 0, 0, 4 }); w.Write(name); w.Write(new byte[] { 11, 0, 0, 0 });
         Done(w, 0xFD, 0, 0, 0);
      }

      void Batch(byte[] m, BinaryWriter w)
      {
         int headers = BitConverter.ToInt32(m, 0);
         string sql = Encoding.Unicode.GetString(m, headers, m.Length - headers);
         Console.WriteLine("batch in " + _database + ": " + sql);
         Match match;
         if ((match = Regex.Match(sql, @"^\s*use\s+\[?(\w+)", RegexOptions.IgnoreCase)).Success)
            ChangeDatabase(w, match.Groups[1].Value);
         else if ((match = Regex.Match(sql, @"CREATE\s+DATABASE\s+\[?(\w+)", RegexOptions.IgnoreCase)).Success)
         {
            // Empties a database that already has this name, whereas SQL Server refuses to create
            // a database that already exists.
            Procedures[match.Groups[1].Value] = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
            Songs[match.Groups[1].Value] = new List<object[]>();
         }
         else if ((match = Regex.Match(sql, @"CREATE\s+PROCEDURE\s+(\w+)", RegexOptions.IgnoreCase)).Success)
            ProceduresOf(_database).Add(match.Groups[1].Value);
         Done(w, 0xFD, 0, 0, 0);
      }

      void Call(byte[] m, BinaryWriter w)
      {
         var r = new BinaryReader(new MemoryStream(m), Encoding.Unicode);
         r.ReadBytes(r.ReadInt32() - 4);
         int nameLength = r.ReadUInt16();
         string procedure = Encoding.Unicode.GetString(r.ReadBytes(nameLength * 2));
         r.ReadUInt16();
         var values = new List<object>();
         var shown = new List<string>();
         while (r.BaseStream.Position < r.BaseStream.Length)
         {
            string name = Encoding.Unicode.GetString(r.ReadBytes(r.ReadByte() * 2));
            r.ReadByte();
            object value = ReadValue(r);
            values.Add(value);
            shown.Add(name + "=" + (value ?? "NULL"));
         }
         Console.WriteLine("call in " + _database + ": " + procedure + " " + string.Join(", ", shown));

         if (!ProceduresOf(_database).Contains(procedure))
         {
            Error(w, 2812, "Could not find stored procedure '" + procedure + "'.");
            Done(w, 0xFE, 2, 0, 0);
            return;
         }
         List<object[]> songs;
         if (!Songs.TryGetValue(_database, out songs))
            Songs[_database] = songs = new List<object[]>();
         if (procedure.Equals("sp_InsertSong", StringComparison.OrdinalIgnoreCase))
         {
            // Keeps the values in the order the client sent them and ignores the parameter names,
            // whereas SQL Server binds parameters by name. Here the values fill the Songs columns
            // by position.
            songs.Add(values.ToArray());
            Done(w, 0xFF, 0x11, 0xC3, 1);
         }
         else if (procedure.Equals("sp_SelectSongs", StringComparison.OrdinalIgnoreCase))
         {
            WriteSongs(w, songs.OrderBy(song => (string)song[0], StringComparer.OrdinalIgnoreCase));
            Done(w, 0xFF, 0x11, 0xC1, songs.Count);
         }
         w.Write((byte)0x79); w.Write(0);
         Done(w, 0xFE, 0, 0, 0);
      }

      static object ReadValue(BinaryReader r)
      {
         byte type = r.ReadByte();
         if (type == 0x26)   // INTN
         {
            r.ReadByte();
            int length = r.ReadByte();
            return length == 0 ? null : length == 8 ? r.ReadInt64() : length == 4 ? r.ReadInt32() : length == 2 ? (object)r.ReadInt16() : r.ReadByte();
         }
         if (type == 0xE7)   // NVARCHAR
         {
            bool max = r.ReadUInt16() == 0xFFFF;
            r.ReadBytes(5);
            if (!max)
            {
               int length = r.ReadUInt16();
               return length == 0xFFFF ? null : Encoding.Unicode.GetString(r.ReadBytes(length));
            }
            if (r.ReadUInt64() == ulong.MaxValue)
               return null;
            var text = new StringBuilder();
            for (int chunk = r.ReadInt32(); chunk > 0; chunk = r.ReadInt32())
               text.Append(Encoding.Unicode.GetString(r.ReadBytes(chunk)));
            return text.ToString();
         }
         throw new NotSupportedException("parameter type 0x" + type.ToString("X2"));
      }

      static void WriteSongs(BinaryWriter w, IEnumerable<object[]> songs)
      {
         w.Write((byte)0x81); w.Write((short)Columns.Length);
         for (int i = 0; i < Columns.Length; i++)
         {
            w.Write(0); w.Write((short)0x0009);
            if (Sizes[i] < 0) { w.Write((byte)0xE7); w.Write((short)(-Sizes[i] * 2)); w.Write(Collation); }
            else { w.Write((byte)0x26); w.Write((byte)Sizes[i]); }
            w.Write((byte)Columns[i].Length); w.Write(Encoding.Unicode.GetBytes(Columns[i]));
         }
         foreach (object[] song in songs)
         {
            w.Write((byte)0xD1);
            for (int i = 0; i < Columns.Length; i++)
            {
               if (Sizes[i] < 0)
               {
                  byte[] text = song[i] == null ? null : Encoding.Unicode.GetBytes((string)song[i]);
                  w.Write((ushort)(text == null ? 0xFFFF : text.Length));
                  if (text != null) w.Write(text);
               }
               else if (song[i] == null) w.Write((byte)0);
               else if (Sizes[i] == 8) { w.Write((byte)8); w.Write(Convert.ToInt64(song[i])); }
               else { w.Write((byte)4); w.Write(Convert.ToInt32(song[i])); }
            }
         }
      }

      void ChangeDatabase(BinaryWriter w, string database)
      {
         EnvChange(w, 1, Text(database), Text(_database));
         _database = database;
      }

      static HashSet<string> ProceduresOf(string database)
      {
         HashSet<string> procedures;
         if (!Procedures.TryGetValue(database, out procedures))
            Procedures[database] = procedures = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
         return procedures;
      }

      static byte[] Text(string text)
      {
         return new[] { (byte)text.Length }.Concat(Encoding.Unicode.GetBytes(text)).ToArray();
      }

      static void EnvChange(BinaryWriter w, byte type, byte[] newValue, byte[] oldValue)
      {
         w.Write((byte)0xE3); w.Write((short)(1 + newValue.Length + oldValue.Length));
         w.Write(type); w.Write(newValue); w.Write(oldValue);
      }

      static void Error(BinaryWriter w, int number, string message)
      {
         Console.WriteLine("error " + number + ": " + message);
         byte[] server = Text("TALLALIA");
         w.Write((byte)0xAA); w.Write((short)(4 + 1 + 1 + 2 + message.Length * 2 + server.Length + 1 + 4));
         w.Write(number); w.Write((byte)1); w.Write((byte)16);
         w.Write((short)message.Length); w.Write(Encoding.Unicode.GetBytes(message));
         w.Write(server); w.Write((byte)0); w.Write(1);
      }

      static void Done(BinaryWriter w, byte token, short status, short command, long count)
      {
         w.Write(token); w.Write(status); w.Write(command); w.Write(count);
      }
   }
}
