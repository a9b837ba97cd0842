using System;
using System.Data;
using System.Data.Common;
using System.Data.OleDb;
using System.Data.SqlClient;

namespace TallaLia.mp3Toolbox.Library
{
   public enum MP3DatabaseType
   {
      Access,
      SqlServer
   }

   // Summary: Exception thrown when the catalog database cannot be used.
   public class MP3DatabaseException : ApplicationException
   {
      public MP3DatabaseException( string message ) : base( message )
      {
      }
   }

   /// <summary>
   /// The Songs table of the catalog that the Options dialog creates. AddRow keeps a song in
   /// memory and UpdateDB writes the songs added since, through sp_InsertSong on SQL Server and an
   /// INSERT on Access.
   /// </summary>
   public class MP3Database
   {
      private static readonly string[] _asColumns = { "FileName", "FileSize", "BitRate", "Frequency", "Mode",
         "LengthFormatted", "LengthInSeconds", "Artist", "Title", "Genre", "Directory" };
      // The parameters of sp_InsertSong, in the order of the columns.
      private static readonly string[] _asParameters = { "@sFileName", "@lFileSize", "@iBitRate", "@iFrequency", "@sMode",
         "@sLengthFormatted", "@iLengthInSeconds", "@sArtist", "@sTitle", "@iGenre", "@sDirectory" };

      private readonly DbDataAdapter _daSongs;
      private readonly DataTable _dtSongs = new DataTable( "Songs" );

      /// <summary>
      /// Opens the database and reads its songs. Throws MP3DatabaseException with "Connection
      /// string is empty!", "Database is corrupt!" when the Songs table or the stored procedures
      /// are missing, or the provider's message.
      /// </summary>
      public MP3Database( string connectionString, MP3DatabaseType databaseType )
      {
         if ( connectionString == null || connectionString.Trim().Length == 0 )
            throw new MP3DatabaseException( "Connection string is empty!" );

         try
         {
            DbCommand insert;
            if ( databaseType == MP3DatabaseType.SqlServer )
            {
               var connection = new SqlConnection( connectionString );
               _daSongs = new SqlDataAdapter( new SqlCommand( "sp_SelectSongs", connection ) { CommandType = CommandType.StoredProcedure } );
               insert = new SqlCommand( "sp_InsertSong", connection ) { CommandType = CommandType.StoredProcedure };
            }
            else
            {
               var connection = new OleDbConnection( connectionString );
               connection.Open();
               DataTable dtTables = connection.GetOleDbSchemaTable( OleDbSchemaGuid.Tables, new object[] { null, null, "Songs", "TABLE" } );
               connection.Close();
               if ( dtTables.Rows.Count == 0 )
                  throw new MP3DatabaseException( "Database is corrupt!" );
               _daSongs = new OleDbDataAdapter( new OleDbCommand( "SELECT * FROM Songs", connection ) );
               insert = new OleDbCommand( "INSERT INTO Songs (" + String.Join( ", ", _asColumns ) + ") VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", connection );
            }
            for ( int i = 0; i < _asColumns.Length; i++ )
            {
               DbParameter parameter = insert.CreateParameter();
               parameter.ParameterName = _asParameters[i];
               parameter.SourceColumn = _asColumns[i];
               insert.Parameters.Add( parameter );
            }
            _daSongs.InsertCommand = insert;
            _daSongs.Fill( _dtSongs );
         }
         catch ( SqlException ex )
         {
            // 208: invalid object name, 2812: stored procedure not found, 4060: database not found.
            if ( ex.Number == 208 || ex.Number == 2812 || ex.Number == 4060 )
               throw new MP3DatabaseException( "Database is corrupt!" );
            throw new MP3DatabaseException( ex.Message );
         }
         catch ( MP3DatabaseException )
         {
            throw;
         }
         catch ( Exception ex )
         {
            throw new MP3DatabaseException( ex.Message );
         }
      }

      public void AddRow( string fileName, int fileSize, int bitRate, int frequency, string mode, string lengthFormatted,
                          int lengthInSeconds, string artist, string title, int genre, string directory )
      {
         _dtSongs.Rows.Add( fileName, fileSize, bitRate, frequency, mode, lengthFormatted, lengthInSeconds, artist, title, genre, directory );
      }

      public void UpdateDB()
      {
         try
         {
            _daSongs.Update( _dtSongs );
         }
         catch ( Exception ex )
         {
            throw new MP3DatabaseException( ex.Message );
         }
      }
   }
}
