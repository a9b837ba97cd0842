using System;
using System.IO;

namespace TallaLia.mp3Toolbox.Library
{
   /// <summary>
   /// Reads the first MPEG audio frame header of a file (after its ID3v2 tag, when it starts with
   /// one) and the length that the file size and bit rate give.
   /// </summary>
   public class MP3Header
   {
      public string strFileName = "";
      public long   lngFileSize = 0;
      public int    intBitRate = 0;
      public int    intFrequency = 0;
      public string strMode = "";
      public int    intLength = 0;
      public string strLengthFormatted = "";

      // Bit rates in kbit/s by [version is MPEG 1 ? 0 : 1, layer 1 to 3 as 0 to 2, index].
      private static readonly int[,,] _aiBitRates = {
         { { 0, 32, 64, 96, 128, 160, 192, 224, 256, 288, 320, 352, 384, 416, 448 },
           { 0, 32, 48, 56, 64, 80, 96, 112, 128, 160, 192, 224, 256, 320, 384 },
           { 0, 32, 40, 48, 56, 64, 80, 96, 112, 128, 160, 192, 224, 256, 320 } },
         { { 0, 32, 48, 56, 64, 80, 96, 112, 128, 144, 160, 176, 192, 224, 256 },
           { 0, 8, 16, 24, 32, 40, 48, 56, 64, 80, 96, 112, 128, 144, 160 },
           { 0, 8, 16, 24, 32, 40, 48, 56, 64, 80, 96, 112, 128, 144, 160 } } };
      private static readonly int[] _aiFrequencies = { 44100, 48000, 32000 };
      private static readonly string[] _asModes = { "Stereo", "Joint Stereo", "Dual Channel", "Single Channel" };

      /// <summary>
      /// Returns false when checkExtension is set and the file does not end in .mp3, or when no
      /// valid frame header is found. strFileName is set in either case.
      /// </summary>
      public bool ReadMP3Information( string fileName, bool checkExtension )
      {
         FileInfo fiFile = new FileInfo( fileName );
         strFileName = fiFile.Name;

         if ( checkExtension && !fiFile.Extension.Equals( ".mp3", StringComparison.OrdinalIgnoreCase ) )
            return false;

         byte[] abData;
         using ( FileStream fsStream = fiFile.OpenRead() )
         {
            lngFileSize = fsStream.Length;
            abData = new byte[ Math.Min( fsStream.Length, 1 << 20 ) ];
            fsStream.Read( abData, 0, abData.Length );
         }

         long lStart = 0;
         // "ID3", version, revision, flags, then the tag size as four 7-bit bytes.
         if ( abData.Length >= 10 && abData[0] == 'I' && abData[1] == 'D' && abData[2] == '3' )
         {
            lStart = 10 + ( abData[6] << 21 | abData[7] << 14 | abData[8] << 7 | abData[9] );
            if ( ( abData[5] & 0x10 ) != 0 )
               lStart += 10;
         }

         for ( long i = lStart; i + 4 <= abData.Length; i++ )
         {
            if ( ReadFrameHeader( abData, (int)i ) )
            {
               intLength = intBitRate > 0 ? (int)( ( lngFileSize - i ) * 8 / ( intBitRate * 1000L ) ) : 0;
               strLengthFormatted = String.Format( "{0}:{1:00}", intLength / 60, intLength % 60 );
               return true;
            }
         }
         return false;
      }

      private bool ReadFrameHeader( byte[] abData, int i )
      {
         // Eleven sync bits, then version (2 bits), layer (2), protection (1); bit rate index (4),
         // frequency index (2), padding, private; mode (2) ...
         if ( abData[i] != 0xFF || ( abData[i + 1] & 0xE0 ) != 0xE0 )
            return false;
         int iVersion = ( abData[i + 1] >> 3 ) & 3;
         int iLayer = ( abData[i + 1] >> 1 ) & 3;
         int iBitRateIndex = abData[i + 2] >> 4;
         int iFrequencyIndex = ( abData[i + 2] >> 2 ) & 3;
         if ( iVersion == 1 || iLayer == 0 || iBitRateIndex == 15 || iFrequencyIndex == 3 )
            return false;

         intBitRate = _aiBitRates[ iVersion == 3 ? 0 : 1, 3 - iLayer, iBitRateIndex ];
         // MPEG 2 halves the MPEG 1 frequencies and MPEG 2.5 quarters them.
         intFrequency = _aiFrequencies[ iFrequencyIndex ] / ( iVersion == 3 ? 1 : iVersion == 2 ? 2 : 4 );
         strMode = _asModes[ abData[i + 3] >> 6 ];
         return true;
      }
   }
}
