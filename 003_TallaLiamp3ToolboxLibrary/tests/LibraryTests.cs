/*
 * Runs xUnit tests on the library's MP3 header reader, directory walker and volume check, building
 * every input under the temp folder. The inputs are frame headers padded with zeros, a tree of
 * empty .mp3 files three folders deep, and a local path compared with a UNC share. Each test
 * compares the fields or the order of callbacks that the library gives, including the lengths it
 * works out from file size and bit rate.
 */
using System;
using System.Collections.Generic;
using System.IO;
using Xunit;

namespace TallaLia.mp3Toolbox.Library.Tests
{
   public class MP3HeaderTests
   {
      // Writes a file of a frame header (after an ID3v2 tag of tagSize bytes, when given) and
      // zeros up to fileSize bytes.
      private static string Write(string name, byte[] header, int fileSize, int tagSize = 0)
      {
         // The Guid prefix keeps the files of different cases apart, and the name still ends with
         // the extension that ReadMP3Information may check.
         string file = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") + name);
         var data = new byte[fileSize];
         if (tagSize > 0)
         {
            // Splits the tag size over the last two 7-bit size bytes, so it holds only sizes below
            // 16384; for example, 300 becomes 2 and 44, since 2 * 128 + 44 = 300. The flags byte
            // is zero, so the reader adds no footer.
            new byte[] { (byte)'I', (byte)'D', (byte)'3', 3, 0, 0, 0, 0, (byte)(tagSize >> 7), (byte)(tagSize & 0x7F) }.CopyTo(data, 0);
            header.CopyTo(data, 10 + tagSize);
         }
         else
            header.CopyTo(data, 0);
         File.WriteAllBytes(file, data);
         return file;
      }

      /// <summary>
      /// Take the first case: 0xFB gives version bits 3 (MPEG 1) and layer bits 1 (layer III), 0x90
      /// gives bit rate index 9 (128) and frequency index 0, and 0x40 &gt;&gt; 6 = 1 selects Joint
      /// Stereo. The length is 16000 * 8 / 128000 = 1 second, and in the MPEG 2 case 600000 * 8 /
      /// 64000 = 75.
      /// </summary>
      [Theory]
      // MPEG 1 layer III, 128 kbit/s, 44.1 kHz, joint stereo: 16,000 bytes are one second.
      [InlineData(new byte[] { 0xFF, 0xFB, 0x90, 0x40 }, 128, 44100, "Joint Stereo", 16000, 1)]
      // MPEG 1 layer II, 384 kbit/s, 48 kHz, stereo.
      [InlineData(new byte[] { 0xFF, 0xFD, 0xE4, 0x00 }, 384, 48000, "Stereo", 48000 * 3, 3)]
      // MPEG 1 layer I, 448 kbit/s, 32 kHz, dual channel.
      [InlineData(new byte[] { 0xFF, 0xFF, 0xE8, 0x80 }, 448, 32000, "Dual Channel", 56000, 1)]
      // MPEG 2 layer III, 64 kbit/s, 22.05 kHz, single channel: 75 seconds.
      [InlineData(new byte[] { 0xFF, 0xF3, 0x80, 0xC0 }, 64, 22050, "Single Channel", 600000, 75)]
      // MPEG 2.5 layer III, 8 kbit/s, 8 kHz.
      [InlineData(new byte[] { 0xFF, 0xE3, 0x18, 0xC0 }, 8, 8000, "Single Channel", 1000, 1)]
      public void ReadsTheFrameHeader(byte[] header, int bitRate, int frequency, string mode, int fileSize, int length)
      {
         var mp3 = new MP3Header();
         Assert.True(mp3.ReadMP3Information(Write("song.mp3", header, fileSize), true));
         // fileSize is cast to long because lngFileSize is a long, and the boxed values compare
         // equal only when their types match.
         Assert.Equal(new object[] { bitRate, frequency, mode, (long)fileSize, length },
                      new object[] { mp3.intBitRate, mp3.intFrequency, mp3.strMode, mp3.lngFileSize, mp3.intLength });
      }

      [Fact]
      public void ReadsTheFrameAfterAnID3v2TagAndFormatsTheLength()
      {
         var mp3 = new MP3Header();
         // The tag's bytes hold a false sync (zeros here), and its size counts in 7-bit bytes.
         string file = Write("Song.MP3", new byte[] { 0xFF, 0xFB, 0x90, 0x40 }, 10 + 300 + 16000 * 125, 300);
         // The frame starts at 310, so the length is 2,000,000 * 8 / 128000 = 125 seconds, shown
         // as "2:05". The extension ".MP3" still passes because the check ignores case.
         Assert.True(mp3.ReadMP3Information(file, true));
         Assert.Equal(new object[] { "2:05", 125, 128 }, new object[] { mp3.strLengthFormatted, mp3.intLength, mp3.intBitRate });
      }

      [Fact]
      public void RefusesAFileWithoutAFrameOrWithAnotherExtension()
      {
         var mp3 = new MP3Header();
         // The byte 0xF0 after 0xFF gives layer bits 0, which are reserved, and the zeros after it
         // hold no sync, so no frame is found.
         string text = Write("notes.mp3", new byte[] { (byte)'a', 0xFF, 0xF0 }, 100);
         Assert.False(mp3.ReadMP3Information(text, false));
         Assert.Equal(Path.GetFileName(text), mp3.strFileName);

         // Reserved version, layer, bit rate and frequency do not make a header.
         foreach (var header in new[] { new byte[] { 0xFF, 0xEB, 0x90 }, new byte[] { 0xFF, 0xF9, 0x90 }, new byte[] { 0xFF, 0xFB, 0xF0 }, new byte[] { 0xFF, 0xFB, 0x9C } })
            Assert.False(mp3.ReadMP3Information(Write("x.mp3", header, 100), false));

         string wav = Write("song.wav", new byte[] { 0xFF, 0xFB, 0x90, 0x40 }, 16000);
         // The same valid header is refused only while the extension check is on.
         Assert.False(mp3.ReadMP3Information(wav, true));
         Assert.True(mp3.ReadMP3Information(wav, false));
      }
   }

   public class DirectoryWalkerTests
   {
      private readonly string _root = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"));

      public DirectoryWalkerTests()
      {
         Directory.CreateDirectory(Path.Combine(_root, "b", "c"));
         File.WriteAllText(Path.Combine(_root, "1.mp3"), "");
         File.WriteAllText(Path.Combine(_root, "b", "2.mp3"), "");
         File.WriteAllText(Path.Combine(_root, "b", "c", "3.mp3"), "");
      }

      private List<string> Walk(bool recurse, string cancelAt = null)
      {
         var seen = new List<string>();
         // Each callback records the name and level it gets and sets cancel once the name equals
         // cancelAt.
         var walker = new DirectoryWalker(recurse,
            (DirectoryInfo dir, int level, ref bool cancel) => { seen.Add("dir " + dir.Name + " " + level); cancel = dir.Name == cancelAt; },
            (FileInfo file, int level, ref bool cancel) => { seen.Add(file.Name + " " + level); cancel = file.Name == cancelAt; },
            () => seen.Add("done"), _root);
         walker.Walk();
         return seen;
      }

      [Fact]
      public void WalksFilesThenSubfoldersWithTheirLevels()
      {
         // A folder's files come before its subfolders. A subfolder is reported at its parent's
         // level, and its files at the next level down.
         Assert.Equal(new[] { "1.mp3 0", "dir b 0", "2.mp3 1", "dir c 1", "3.mp3 2", "done" }, Walk(true));
         Assert.Equal(new[] { "1.mp3 0", "done" }, Walk(false));
         // NumberOfFiles counts every level, whatever the walker's recursion.
         Assert.Equal(3, new DirectoryWalker(false, null, null).NumberOfFiles(_root));
      }

      [Fact]
      public void EitherCallbackCancelsTheRestOfTheWalk()
      {
         // Cancelling still calls the completion callback, yet no further folder or file is
         // visited.
         Assert.Equal(new[] { "1.mp3 0", "dir b 0", "2.mp3 1", "done" }, Walk(true, "2.mp3"));
         Assert.Equal(new[] { "1.mp3 0", "dir b 0", "done" }, Walk(true, "b"));
      }
   }

   public class VolumeInfoTests
   {
      [Fact]
      public void TellsALocalFolderFromANetworkShare()
      {
         var local = new VolumeInfo(new Uri(Path.GetTempPath()));
         Assert.Equal(VolumeTypes.Local, local.VolumeType);
         Assert.Throws<InvalidVolumeTypeException>(() => local.UncPath);

         var share = new VolumeInfo(new Uri(@"\\server\share\my music\"));
         Assert.Equal(VolumeTypes.UNC, share.VolumeType);
         // The Uri keeps the space escaped, and UncPath turns it back into a space.
         Assert.Equal(@"\\server\share\my music\", share.UncPath);
      }
   }
}
