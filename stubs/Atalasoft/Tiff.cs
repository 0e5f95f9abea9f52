// Stand-in for Atalasoft.Imaging.Codec.Tiff (TiffFile, TiffDirectory) and Atalasoft.Imaging.Metadata
// (TiffTag) of the Atalasoft DotImage SDK: a TIFF container reader and writer. Directories are read
// with their tags and image data and written again unchanged, so pages move between files without
// being decoded; a directory made from an image is encoded by the encoder given.
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Atalasoft.Imaging.Metadata;

namespace Atalasoft.Imaging.Metadata
{
    /// <summary>
    /// In this stub the enum names only Byte. The library's enum also names the other TIFF field
    /// types, so here any other type code read from a file reaches Type only as an unnamed number.
    /// </summary>
    public enum TiffTagDataType { Byte = 1 }

    public class TiffTag
    {
        // sizes of the TIFF field types 1..13 (index = type)
        internal static readonly int[] TypeSize = { 0, 1, 1, 2, 4, 8, 1, 1, 2, 4, 8, 4, 8, 4 };

        internal int TypeCode;
        internal int Count;
        internal byte[] Raw; // values in little-endian order

        public TiffTag(int id, object data, TiffTagDataType type)
        {
            Id = id;
            TypeCode = (int)type;
            Raw = data as byte[] ?? new byte[0];
            Count = Raw.Length / Math.Max(1, TypeSize[Math.Min(TypeCode, 13)]);
        }

        internal TiffTag(int id, int typeCode, int count, byte[] raw)
        {
            Id = id; TypeCode = typeCode; Count = count; Raw = raw;
        }

        public int Id { get; }

        public TiffTagDataType Type { get { return (TiffTagDataType)TypeCode; } }

        /// <summary>The values: a Byte() for byte tags, a String for text, else an array of numbers.</summary>
        public object Data
        {
            get
            {
                switch (TypeCode)
                {
                    case 2: return System.Text.Encoding.ASCII.GetString(Raw).TrimEnd('\0');
                    case 3: case 4: case 8: case 9: case 13: return Numbers();
                    default: return Raw;
                }
            }
        }

        internal long[] Numbers()
        {
            int size = TypeSize[TypeCode];
            var values = new long[Count];
            for (int i = 0; i < Count; i++)
                values[i] = size == 2 ? BitConverter.ToUInt16(Raw, i * 2) : (long)BitConverter.ToUInt32(Raw, i * 4);
            return values;
        }

        internal static TiffTag Short(int id, params int[] values)
        {
            return new TiffTag(id, 3, values.Length, values.SelectMany(v => BitConverter.GetBytes((ushort)v)).ToArray());
        }

        internal static TiffTag Long(int id, params long[] values)
        {
            return new TiffTag(id, 4, values.Length, values.SelectMany(v => BitConverter.GetBytes((uint)v)).ToArray());
        }

        internal static TiffTag Rational(int id, double value)
        {
            var raw = BitConverter.GetBytes((uint)Math.Round(value * 100)).Concat(BitConverter.GetBytes(100u)).ToArray();
            return new TiffTag(id, 5, 1, raw);
        }
    }

    /// <summary>A directory's tags in ascending id order, as a TIFF file stores them.</summary>
    public class TiffTagCollection : IEnumerable
    {
        private readonly List<TiffTag> tags = new List<TiffTag>();

        public int Count { get { return tags.Count; } }

        public TiffTag this[int index] { get { return tags[index]; } }

        /// <summary>Adds the tag, replacing one with the same id.</summary>
        public void Add(TiffTag tag)
        {
            tags.RemoveAll(t => t.Id == tag.Id);
            int i = tags.FindIndex(t => t.Id > tag.Id);
            tags.Insert(i < 0 ? tags.Count : i, tag);
        }

        public void Remove(TiffTag tag) { tags.Remove(tag); }

        internal TiffTag Find(int id) { return tags.FirstOrDefault(t => t.Id == id); }

        internal long Value(int id, long fallback)
        {
            var t = Find(id);
            return t == null || t.Count == 0 ? fallback : t.Numbers()[0];
        }

        public IEnumerator GetEnumerator() { return tags.GetEnumerator(); }
    }
}

namespace Atalasoft.Imaging.Codec.Tiff
{
    public class TiffDirectory
    {
        internal const int StripOffsets = 273, StripByteCounts = 279, TileOffsets = 324, TileByteCounts = 325;
        private static readonly int[] Dropped = { 288, 289, 330, 513, 514, 34665, 34853, 40965 };

        internal List<byte[]> Blocks = new List<byte[]>();

        internal TiffDirectory() { }

        /// <summary>Encodes the image with the encoder's compression into a new directory.</summary>
        public TiffDirectory(AtalaImage image, TiffEncoder encoder)
        {
            encoder.Fill(this, image);
        }

        public TiffTagCollection Tags { get; } = new TiffTagCollection();

        internal bool Tiled { get { return Tags.Find(TileOffsets) != null; } }

        internal static TiffDirectory Parse(byte[] file, long offset, bool big, out long next)
        {
            var dir = new TiffDirectory();
            int n = U16(file, offset, big);
            var offsets = new long[0];
            var counts = new long[0];
            for (int i = 0; i < n; i++)
            {
                long e = offset + 2 + 12 * i;
                int id = U16(file, e, big), type = U16(file, e + 2, big);
                int count = (int)U32(file, e + 4, big);
                if (type < 1 || type > 13 || Array.IndexOf(Dropped, id) >= 0) continue;
                int size = TiffTag.TypeSize[type];
                long at = size * (long)count <= 4 ? e + 8 : U32(file, e + 8, big);
                var raw = new byte[size * count];
                Array.Copy(file, at, raw, 0, raw.Length);
                if (big) Swap(raw, type == 5 || type == 10 ? 4 : size);
                var tag = new TiffTag(id, type, count, raw);
                if (id == StripOffsets || id == TileOffsets) offsets = tag.Numbers();
                else if (id == StripByteCounts || id == TileByteCounts) counts = tag.Numbers();
                dir.Tags.Add(tag);
            }
            for (int i = 0; i < offsets.Length && i < counts.Length; i++)
            {
                var block = new byte[counts[i]];
                Array.Copy(file, offsets[i], block, 0, block.Length);
                dir.Blocks.Add(block);
            }
            next = U32(file, offset + 2 + 12 * n, big);
            return dir;
        }

        private static void Swap(byte[] raw, int size)
        {
            if (size > 1) for (int i = 0; i + size <= raw.Length; i += size) Array.Reverse(raw, i, size);
        }

        internal static int U16(byte[] b, long at, bool big)
        {
            return big ? (b[at] << 8) | b[at + 1] : b[at] | (b[at + 1] << 8);
        }

        internal static long U32(byte[] b, long at, bool big)
        {
            return big ? ((long)b[at] << 24) | ((long)b[at + 1] << 16) | ((long)b[at + 2] << 8) | b[at + 3]
                       : b[at] | ((long)b[at + 1] << 8) | ((long)b[at + 2] << 16) | ((long)b[at + 3] << 24);
        }
    }

    public class TiffDirectoryCollection : IEnumerable
    {
        private readonly List<TiffDirectory> list = new List<TiffDirectory>();

        public int Count { get { return list.Count; } }

        public TiffDirectory this[int index] { get { return list[index]; } }

        public void Add(TiffDirectory directory) { list.Add(directory); }

        public void Clear() { list.Clear(); }

        public IEnumerator GetEnumerator() { return list.GetEnumerator(); }
    }

    public class TiffFile
    {
        public TiffDirectoryCollection Images { get; } = new TiffDirectoryCollection();

        /// <summary>Reads every directory of the file, replacing the directories held.</summary>
        public void Read(Stream stream) { Load(stream, -1); }

        /// <summary>Reads the one directory at the index; throws CodecException past the last one.</summary>
        public void Read(Stream stream, int index) { Load(stream, index); }

        /// <summary>Counts the directories of a TIFF file.</summary>
        public static int GetPageCount(Stream stream)
        {
            var f = new TiffFile();
            f.Read(stream);
            return f.Images.Count;
        }

        private void Load(Stream stream, int index)
        {
            if (stream == null) throw new CodecException("No stream to read.");
            if (stream.CanSeek) stream.Seek(0, SeekOrigin.Begin);
            var ms = new MemoryStream();
            stream.CopyTo(ms);
            var file = ms.ToArray();
            if (file.Length < 8 || !((file[0] == 'I' && file[1] == 'I') || (file[0] == 'M' && file[1] == 'M')))
                throw new CodecException("The stream is not a TIFF file.");
            bool big = file[0] == 'M';
            var found = new List<TiffDirectory>();
            long next = TiffDirectory.U32(file, 4, big);
            try
            {
                while (next > 0 && next < file.Length && (index < 0 || found.Count <= index) && found.Count < 10000)
                    found.Add(TiffDirectory.Parse(file, next, big, out next));
            }
            catch (Exception ex) when (!(ex is CodecException))
            {
                if (found.Count == 0 || index >= found.Count) throw new CodecException("The TIFF file is damaged: " + ex.Message);
            }
            if (index >= found.Count) throw new CodecException("The TIFF file has no directory " + index + ".");
            Images.Clear();
            foreach (var d in index < 0 ? found : found.Skip(index).Take(1)) Images.Add(d);
        }

        public void Save(string fileName)
        {
            using (var fs = new FileStream(fileName, FileMode.Create, FileAccess.Write)) Save(fs);
        }

        /// <summary>Writes the directories as one little-endian TIFF file.</summary>
        public void Save(Stream stream)
        {
            var ms = new MemoryStream();
            var w = new BinaryWriter(ms);
            w.Write(new byte[] { (byte)'I', (byte)'I', 42, 0 });
            long link = ms.Position;
            w.Write(0u);
            foreach (TiffDirectory dir in Images)
            {
                var offsets = new List<long>();
                foreach (var block in dir.Blocks) { Align(w); offsets.Add(ms.Position); w.Write(block); }
                var tags = new TiffTagCollection();
                foreach (TiffTag t in dir.Tags) tags.Add(t);
                tags.Add(TiffTag.Long(dir.Tiled ? TiffDirectory.TileOffsets : TiffDirectory.StripOffsets, offsets.ToArray()));
                tags.Add(TiffTag.Long(dir.Tiled ? TiffDirectory.TileByteCounts : TiffDirectory.StripByteCounts,
                    dir.Blocks.Select(b => (long)b.Length).ToArray()));
                var valueAt = new Dictionary<TiffTag, long>();
                foreach (TiffTag t in tags)
                    if (t.Raw.Length > 4) { Align(w); valueAt[t] = ms.Position; w.Write(t.Raw); }
                Align(w);
                long ifd = ms.Position;
                w.Write((ushort)tags.Count);
                foreach (TiffTag t in tags)
                {
                    w.Write((ushort)t.Id); w.Write((ushort)t.TypeCode); w.Write((uint)t.Count);
                    if (valueAt.ContainsKey(t)) w.Write((uint)valueAt[t]);
                    else { var v = new byte[4]; Array.Copy(t.Raw, v, t.Raw.Length); w.Write(v); }
                }
                long nextLink = ms.Position;
                w.Write(0u);
                ms.Position = link; w.Write((uint)ifd); ms.Position = ms.Length;
                link = nextLink;
            }
            w.Flush();
            ms.WriteTo(stream);
        }

        private static void Align(BinaryWriter w)
        {
            if ((w.BaseStream.Position & 1) != 0) w.Write((byte)0);
        }
    }
}
