// Stand-in for Interop.ID3COM, the COM interop assembly of the ID3 tag component, which cannot
// be had here. Only the members the program calls; the tags are read and written by TagLibSharp.
using System;
using TagLib;

namespace Interop.ID3COM
{
   public interface ID3ComTag
   {
      void Link(string path);
      bool HasV1Tag { get; }
      bool HasV2Tag { get; }
      string Artist { get; set; }
      string Title { get; set; }
      string Album { get; set; }
      string Comment { get; set; }
      byte Track { get; set; }
      byte Genre { get; }
      void SaveV1Tag();
      void SaveV2Tag();
      void StripV1Tag();
   }

   public class ID3ComTagClass : ID3ComTag
   {
      private File _file;
      private bool _bV1, _bV2;

      public string Artist { get; set; }
      public string Title { get; set; }
      public string Album { get; set; }
      public string Comment { get; set; }
      public byte Track { get; set; }
      /// <summary>The ID3v1 genre number, 255 for none.</summary>
      public byte Genre { get; private set; }
      public bool HasV1Tag { get { return _bV1; } }
      public bool HasV2Tag { get { return _bV2; } }

      /// <summary>
      /// Reads the tags of the file; a file TagLib cannot read counts as one without tags.
      /// </summary>
      public void Link(string path)
      {
         Tag tag = null;
         _file = null;
         _bV1 = _bV2 = false;
         try
         {
            _file = File.Create(path, "taglib/mp3", ReadStyle.None);
            _bV1 = (_file.TagTypesOnDisk & TagTypes.Id3v1) != 0;
            _bV2 = (_file.TagTypesOnDisk & TagTypes.Id3v2) != 0;
            tag = _file.Tag;
         }
         catch (Exception)
         {
         }
         Artist = tag == null ? "" : tag.FirstPerformer ?? "";
         Title = tag == null ? "" : tag.Title ?? "";
         Album = tag == null ? "" : tag.Album ?? "";
         Comment = tag == null ? "" : tag.Comment ?? "";
         Track = tag == null ? (byte)0 : (byte)Math.Min(tag.Track, 255u);
         Genre = tag == null ? (byte)255 : Genres.AudioToIndex(tag.FirstGenre ?? "");
      }

      public void SaveV1Tag()
      {
         _bV1 = true;
         Save(TagTypes.Id3v1);
      }

      public void SaveV2Tag()
      {
         _bV2 = true;
         Save(TagTypes.Id3v2);
      }

      public void StripV1Tag()
      {
         _bV1 = false;
         Save(TagTypes.None);
      }

      // Writes the values into the tag of that type; tags the file does not keep are left out.
      private void Save(TagTypes type)
      {
         if (_file == null)
            return;
         _file.RemoveTags((_bV1 ? TagTypes.None : TagTypes.Id3v1) | (_bV2 ? TagTypes.None : TagTypes.Id3v2) | TagTypes.Ape);
         if (type != TagTypes.None)
         {
            Tag tag = _file.GetTag(type, true);
            tag.Title = Title;
            tag.Performers = string.IsNullOrEmpty(Artist) ? new string[0] : new[] { Artist };
            tag.Album = Album;
            tag.Comment = Comment;
            tag.Track = Track;
         }
         _file.Save();
      }
   }
}
