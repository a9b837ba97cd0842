// Stand-in for Interop.ADOX, the COM interop assembly of ADO Extensions, whose Jet engine cannot
// be had here. Only the members the program calls: Create makes the file that the connection
// string's Data Source names, and Tables.Append writes each table's name and columns into it.
using System;
using System.Collections.Generic;
using System.Data.Common;
using System.IO;

namespace Interop.ADOX
{
   public enum DataTypeEnum
   {
      adInteger = 3,
      adVarWChar = 202,
      adLongVarWChar = 203
   }

   public class Catalog
   {
      private string _sFileName;

      public Tables Tables { get; private set; }

      public Catalog()
      {
         Tables = new Tables(this);
      }

      public object Create(string connectString)
      {
         var builder = new DbConnectionStringBuilder { ConnectionString = connectString };
         string fileName = (string)builder["Data Source"];
         if (File.Exists(fileName))
            throw new InvalidOperationException("Database already exists.");
         File.WriteAllText(fileName, "");
         _sFileName = fileName;
         return null;
      }

      internal void Write(Table table)
      {
         using (var writer = File.AppendText(_sFileName))
         {
            writer.WriteLine("TABLE " + table.Name);
            foreach (var column in table.Columns.Items)
               writer.WriteLine("  " + column);
         }
      }
   }

   public class Tables
   {
      private readonly Catalog _catalog;

      internal Tables(Catalog catalog)
      {
         _catalog = catalog;
      }

      public void Append(object item)
      {
         _catalog.Write((Table)item);
      }
   }

   public class Table
   {
      public string Name { get; set; }
      public Columns Columns { get; } = new Columns();
   }

   public class Columns
   {
      internal readonly List<string> Items = new List<string>();

      public void Append(object item, DataTypeEnum type, int definedSize)
      {
         Items.Add(item + " " + type + " " + definedSize);
      }
   }
}
