using System;

namespace TallaLia.mp3Toolbox.Library
{
   public enum VolumeTypes
   {
      Local,
      UNC
   }

   /// <summary>
   /// Tells whether a folder lies on a local volume or on a network share reached by a UNC path.
   /// </summary>
   public class VolumeInfo
   {
      private readonly Uri _uriPath;

      public VolumeInfo( Uri path )
      {
         _uriPath = path;
      }

      public VolumeTypes VolumeType
      {
         get { return _uriPath.IsUnc ? VolumeTypes.UNC : VolumeTypes.Local; }
      }

      /// <summary>
      /// The path as \\server\share\folder\; only a network volume has one.
      /// </summary>
      public string UncPath
      {
         get
         {
            if ( VolumeType != VolumeTypes.UNC )
               throw new InvalidVolumeTypeException();
            return @"\\" + _uriPath.Host + Uri.UnescapeDataString( _uriPath.AbsolutePath ).Replace( '/', '\\' );
         }
      }
   }
}
