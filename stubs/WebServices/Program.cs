// Stand-in for the vendor's two SOAP 1.1 web services, which cannot be had here: one small HTTP
// server on 127.0.0.1 that answers /WebServices/mp3ToolboxWSV1.asmx (the licence server) and
// /WebServices/BugReporting.asmx. The program reaches it as its HTTP proxy (http_proxy), so the
// proxies' URLs stay as written.
//   Licence: Init answers true; UserLogin always refuses (-1); UserExists answers whether this run
//   was asked to create that address; UserCreateFreeVersion records it; UserFreeVersionCounter and
//   UserLogout answer 0.
//   Bug reports: Init answers true; ReportBug and ReportSuggestion append what they receive to the
//   report file, print it, and answer true.
// Usage: WebServices.exe PORT REPORTFILE
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Xml.Linq;

class Program
{
   static readonly XNamespace Service = "http://www.tallalia.example/WebServices";
   static readonly HashSet<string> CreatedUsers = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
   static string ReportFile;

   static void Main(string[] args)
   {
      ReportFile = args[1];
      var listener = new TcpListener(IPAddress.Loopback, int.Parse(args[0]));
      listener.Start();
      Console.WriteLine("Web-service stand-in listening on 127.0.0.1:" + args[0]);
      while (true)
      {
         using (TcpClient client = listener.AcceptTcpClient())
         {
            try { Serve(client.GetStream()); }
            catch (Exception ex) { Console.WriteLine("error: " + ex.Message); }
         }
      }
   }

   static void Serve(NetworkStream stream)
   {
      string requestLine = ReadLine(stream);
      var headers = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
      for (string line = ReadLine(stream); line.Length > 0; line = ReadLine(stream))
      {
         int colon = line.IndexOf(':');
         headers[line.Substring(0, colon).Trim()] = line.Substring(colon + 1).Trim();
      }
      if (headers.ContainsKey("Expect"))
         Write(stream, "HTTP/1.1 100 Continue\r\n\r\n");
      string length;
      var body = new byte[headers.TryGetValue("Content-Length", out length) ? int.Parse(length) : 0];
      for (int read = 0; read < body.Length; )
         read += stream.Read(body, read, body.Length - read);

      XElement call = XDocument.Parse(Encoding.UTF8.GetString(body)).Descendants().First(e => e.Name.LocalName == "Body").Elements().First();
      Func<string, string> arg = name => (string)call.Element(Service + name) ?? "";
      string operation = call.Name.LocalName;
      string result;
      switch (operation)
      {
         case "Init": result = "true"; break;
         case "UserExists": result = CreatedUsers.Contains(arg("sEmailAddress")) ? "true" : "false"; break;
         case "UserCreateFreeVersion": CreatedUsers.Add(arg("sEmailAddress")); result = "0"; break;
         case "UserLogin": result = "-1"; break;
         case "UserFreeVersionCounter":
         case "UserLogout": result = "0"; break;
         case "ReportBug":
         case "ReportSuggestion":
            string report = operation + "\t" + arg("sSerialNumber") + "\t" + arg("sSeverity") + "\t" + arg("sTitle") + "\t" + arg("sDescription").Replace("\r", "").Replace("\n", " ");
            File.AppendAllText(ReportFile, report + Environment.NewLine);
            Console.WriteLine(report);
            result = "true";
            break;
         default:
            Write(stream, "HTTP/1.1 404 Not Found\r\nContent-Length: 0\r\nConnection: close\r\n\r\n");
            return;
      }
      Console.WriteLine(requestLine.Split(' ')[1] + " " + operation + " -> " + result);

      var answer = new XElement(Service + (operation + "Response"), new XElement(Service + (operation + "Result"), result));
      XNamespace soap = "http://schemas.xmlsoap.org/soap/envelope/";
      byte[] xml = Encoding.UTF8.GetBytes(new XDocument(new XElement(soap + "Envelope", new XAttribute(XNamespace.Xmlns + "soap", soap), new XElement(soap + "Body", answer))).ToString());
      Write(stream, "HTTP/1.1 200 OK\r\nContent-Type: text/xml; charset=utf-8\r\nContent-Length: " + xml.Length + "\r\nConnection: close\r\n\r\n");
      stream.Write(xml, 0, xml.Length);
   }

   static string ReadLine(Stream stream)
   {
      var line = new StringBuilder();
      for (int b = stream.ReadByte(); b != '\n' && b != -1; b = stream.ReadByte())
         if (b != '\r')
            line.Append((char)b);
      return line.ToString();
   }

   static void Write(Stream stream, string text)
   {
      byte[] bytes = Encoding.ASCII.GetBytes(text);
      stream.Write(bytes, 0, bytes.Length);
   }
}
