// Stand-in for SQL Server, not the real server: a small TDS listener on 127.0.0.1 that lets
// System.Data.SqlClient log in and hands each SQL batch to SQLite (Microsoft.Data.Sqlite), in the
// file <data>/<Initial Catalog>.db, attached to itself as dbo so that [dbo].[Name] resolves.
// Settings, as key=value arguments: port=1433 user=sa password=YOUR_PASSWORD data=data
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading.Tasks;
using Microsoft.Data.Sqlite;

namespace SqlServerStandIn
{
	static class Program
	{
		static readonly Dictionary<string, string> settings = new Dictionary<string, string>
		{ ["port"] = "1433", ["user"] = "sa", ["password"] = "YOUR_PASSWORD", ["data"] = "data" };

		static void Main(string[] args)
		{
			foreach (var pair in args.Select(arg => arg.Split('=', 2)))
				settings[pair[0]] = pair[1];
			Directory.CreateDirectory(settings["data"]);
			var listener = new TcpListener(IPAddress.Loopback, int.Parse(settings["port"]));
			listener.Start();
			Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" + settings["port"]);
			while (true)
			{
				var client = listener.AcceptTcpClient();
				Task.Run(() => Serve(client));
			}
		}

		static void Serve(TcpClient client)
		{
			SqliteConnection db = null;
			try
			{
				var stream = client.GetStream();
				while (true)
				{
					var (type, message) = Receive(stream);
					if (type == 0x12)
						Send(stream, PreLogin());
					else if (type == 0x10)
						db = Login(stream, message);
					else if (type == 0x01 && db != null)
					{
						int headers = BitConverter.ToInt32(message, 0);
						Send(stream, Batch(db, Encoding.Unicode.GetString(message, headers, message.Length - headers)));
					}
					else if (type == 0x06)
						Send(stream, Done(0x20, 0));
				}
			}
			catch (IOException) { }
			finally
			{
				db?.Dispose();
				client.Dispose();
			}
		}

		static (byte, byte[]) Receive(Stream stream)
		{
			var message = new MemoryStream();
			var header = new byte[8];
			do
			{
				stream.ReadExactly(header);
				var body = new byte[(header[2] << 8 | header[3]) - 8];
				stream.ReadExactly(body);
				message.Write(body);
			} while ((header[1] & 1) == 0);
			return (header[0], message.ToArray());
		}

		static void Send(Stream stream, byte[] message)
		{
			int length = message.Length + 8;
			stream.Write(new byte[] { 0x04, 0x01, (byte)(length >> 8), (byte)length, 0, 0, 1, 0 });
			stream.Write(message);
		}

		// PRELOGIN answer: VERSION 15.0.2000, ENCRYPTION not supported.
		static byte[] PreLogin() => new byte[] { 0x00, 0, 11, 0, 6, 0x01, 0, 17, 0, 1, 0xFF, 15, 0, 0x07, 0xD0, 0, 0, 0x02 };

		static SqliteConnection Login(Stream stream, byte[] login)
		{
			string Field(int at, bool password = false)
			{
				var bytes = login.Skip(BitConverter.ToUInt16(login, at)).Take(BitConverter.ToUInt16(login, at + 2) * 2);
				if (password)
					bytes = bytes.Select(b => (byte)((b ^ 0xA5) << 4 | (b ^ 0xA5) >> 4));
				return Encoding.Unicode.GetString(bytes.ToArray());
			}
			var user = Field(40);
			if (user != settings["user"] || Field(44, true) != settings["password"])
			{
				Send(stream, Error(18456, 14, "Login failed for user '" + user + "'.").Concat(Done(0x02, 0)).ToArray());
				return null;
			}
			// Any Initial Catalog name opens or creates a SQLite file of that name, whereas SQL
			// Server refuses a login to a database that does not exist.
			var db = new SqliteConnection("Pooling=False;Data Source=" + Path.Combine(settings["data"], Field(68) + ".db"));
			db.Open();
			db.CreateFunction("GetDate", () => DateTime.Now);
			using (var attach = new SqliteCommand("ATTACH DATABASE $file AS dbo", db))
			{
				attach.Parameters.AddWithValue("$file", db.DataSource);
				attach.ExecuteNonQuery();
			}
			var ack = Build(w =>
			{
				w.Write((byte)1);
				w.Write(new byte[] { 0x74, 0, 0, 0x04 });
				Text(w, "SQL Server stand-in", false);
				w.Write(new byte[] { 15, 0, 0x07, 0xD0 });
			});
			Send(stream, Build(w => { w.Write((byte)0xAD); w.Write((ushort)ack.Length); w.Write(ack); }).Concat(Done(0, 0)).ToArray());
			return db;
		}

		static byte[] Batch(SqliteConnection db, string sql)
		{
			try
			{
				using (var command = new SqliteCommand(sql, db))
				{
					// The batch runs through ExecuteNonQuery and gets only a DONE token back, so a
					// SELECT returns no rows here, whereas SQL Server streams column metadata and
					// row tokens for each result set.
					int rows = command.ExecuteNonQuery();
					return rows < 0 ? Done(0, 0) : Done(0x10, rows);
				}
			}
			catch (SqliteException e)
			{
				// The error number sent back is the SQLite result code, not the SQL Server error
				// number that a real server would report.
				return Error(e.SqliteErrorCode, 16, e.Message).Concat(Done(0x02, 0)).ToArray();
			}
		}

		static byte[] Done(ushort status, long rows) => Build(w =>
		{
			w.Write((byte)0xFD);
			w.Write(status);
			w.Write((ushort)0);
			w.Write(rows);
		});

		static byte[] Error(int number, byte severity, string message)
		{
			var error = Build(w =>
			{
				w.Write(number);
				w.Write((byte)1);
				w.Write(severity);
				Text(w, message, true);
				Text(w, "localhost", false);
				Text(w, "", false);
				w.Write(1);
			});
			return Build(w => { w.Write((byte)0xAA); w.Write((ushort)error.Length); w.Write(error); });
		}

		// A UCS-2 string behind its length in characters: two bytes when wide, else one.
		static void Text(BinaryWriter w, string text, bool wide)
		{
			if (wide)
				w.Write((ushort)text.Length);
			else
				w.Write((byte)text.Length);
			w.Write(Encoding.Unicode.GetBytes(text));
		}

		static byte[] Build(Action<BinaryWriter> write)
		{
			var buffer = new MemoryStream();
			using (var writer = new BinaryWriter(buffer))
				write(writer);
			return buffer.ToArray();
		}
	}
}
