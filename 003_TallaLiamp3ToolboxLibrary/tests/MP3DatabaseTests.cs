using System;
using Xunit;

namespace TallaLia.mp3Toolbox.Library.Tests
{
   /// <summary>
   /// The errors of MP3Database that frmMain maps by their text, against the SQL Server stand-in
   /// that the test command starts (TOOLBOX_SQL_SERVER).
   /// </summary>
   public class MP3DatabaseTests
   {
      [Fact]
      public void AnEmptyConnectionStringIsRefused()
      {
         // frmMain leaves the connection string Nothing when the server or database name is empty.
         var ex = Assert.Throws<MP3DatabaseException>(() => new MP3Database(null, MP3DatabaseType.SqlServer));
         Assert.Equal("Connection string is empty!", ex.Message);
      }

      [Fact]
      public void ADatabaseWithoutTheProceduresIsCorrupt()
      {
         string connectionString = "Data Source=" + Environment.GetEnvironmentVariable("TOOLBOX_SQL_SERVER") +
            ";Initial Catalog=Empty" + Guid.NewGuid().ToString("N") + ";User ID=sa;Password=secret;";
         var ex = Assert.Throws<MP3DatabaseException>(() => new MP3Database(connectionString, MP3DatabaseType.SqlServer));
         Assert.Equal("Database is corrupt!", ex.Message);
      }
   }
}
