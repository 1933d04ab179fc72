// Stand-in for the Tags.ID3 library (no package of that name is served): the types and members
// that ElmeRen's AudioIdentify calls, reading and writing ID3v1 and ID3v2 tags through TagLibSharp.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using Tags.ID3.ID3v2Frames.BinaryFrames;
using TagLib;

namespace Tags.ID3
{
    [Flags]
    public enum FrameFlags { None = 0, TagAlterPreserved = 0x4000 }

    public enum TextEncodings { Ascii = 0, UTF_16 = 1, UTF_16BE = 2, UTF8 = 3 }

    /// <summary>Both tags of one file; Save writes what was changed, or removes a tag whose HaveTag is False.</summary>
    public class ID3Info
    {
        readonly TagLib.File file;

        public ID3Info(string filePath, bool loadData)
        {
            file = TagLib.File.Create(filePath);
            ID3v1Info = new ID3v1(file);
            ID3v2Info = new ID3v2(file);
        }

        public ID3v1 ID3v1Info { get; }
        public ID3v2 ID3v2Info { get; }

        public bool Save()
        {
            try
            {
                ID3v1Info.Apply();
                ID3v2Info.Apply();
                file.Save();
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }
    }

    public class ID3v1
    {
        readonly TagLib.File file;

        internal ID3v1(TagLib.File file)
        {
            this.file = file;
            HaveTag = (file.TagTypesOnDisk & TagTypes.Id3v1) != 0;
            if (!HaveTag) return;
            var tag = (TagLib.Id3v1.Tag)file.GetTag(TagTypes.Id3v1);
            Title = tag.Title ?? "";
            Artist = tag.FirstPerformer ?? "";
            Album = tag.Album ?? "";
            Year = tag.Year == 0 ? "" : tag.Year.ToString();
            Genre = tag.FirstGenre == null ? (byte)255 : Genres.AudioToIndex(tag.FirstGenre);
        }

        bool cleared;
        public bool HaveTag { get; set; }
        public string Title { get; set; } = "";
        public string Artist { get; set; } = "";
        public string Album { get; set; } = "";
        public string Year { get; set; } = "";
        public byte Genre { get; set; } = 255;

        /// <summary>Empties the whole tag, comment and track included, when it is saved.</summary>
        public void ClearAll()
        {
            Title = Artist = Album = Year = "";
            Genre = 255;
            cleared = true;
        }

        internal void Apply()
        {
            if (!HaveTag)
            {
                file.RemoveTags(TagTypes.Id3v1);
                return;
            }
            // A new tag starts empty too: TagLib fills it from the file's ID3v2 tag.
            bool empty = cleared || file.GetTag(TagTypes.Id3v1) == null;
            var tag = (TagLib.Id3v1.Tag)file.GetTag(TagTypes.Id3v1, true);
            if (empty) tag.Clear();
            tag.Title = Title;
            tag.Performers = new[] { Artist };
            tag.Album = Album;
            uint year;
            tag.Year = uint.TryParse(Year, out year) ? year : 0;
            string genre = Genres.IndexToAudio(Genre);
            tag.Genres = genre == null ? new string[0] : new[] { genre };
        }
    }

    public class ID3v2
    {
        readonly TagLib.File file;
        TagLib.Id3v2.Tag tag;

        internal ID3v2(TagLib.File file)
        {
            this.file = file;
            HaveTag = (file.TagTypesOnDisk & TagTypes.Id3v2) != 0;
            AttachedPictureFrames = new List<AttachedPictureFrame>();
            if (!HaveTag) return;
            tag = (TagLib.Id3v2.Tag)file.GetTag(TagTypes.Id3v2);
            foreach (var frame in tag.GetFrames<TagLib.Id3v2.AttachmentFrame>())
                AttachedPictureFrames.Add(new AttachedPictureFrame(FrameFlags.None, frame.Description, TextEncodings.Ascii, frame.MimeType,
                    (AttachedPictureFrame.PictureTypes)frame.Type, new MemoryStream(frame.Data.Data)));
        }

        /// <summary>A new tag starts empty: TagLib fills it from the file's ID3v1 tag.</summary>
        TagLib.Id3v2.Tag Tag
        {
            get
            {
                if (tag != null) return tag;
                tag = (TagLib.Id3v2.Tag)file.GetTag(TagTypes.Id3v2, true);
                tag.Clear();
                return tag;
            }
        }

        public bool HaveTag { get; set; }
        public List<AttachedPictureFrame> AttachedPictureFrames { get; }
        public Version Version { get { return new Version(2, Tag.Version); } }

        /// <summary>A year written as TYER reads back from disk as TDRC, so TYER falls back to it.</summary>
        public string GetTextFrame(string frameID)
        {
            string text = Tag.GetTextAsString(frameID) ?? "";
            if (text == "" && frameID == "TYER") text = Tag.GetTextAsString("TDRC") ?? "";
            return text;
        }

        public void SetTextFrame(string frameID, string text)
        {
            Tag.SetTextFrame(frameID, text);
        }

        public void ClearAll()
        {
            foreach (var frame in Tag.GetFrames().ToList()) Tag.RemoveFrame(frame);
            AttachedPictureFrames.Clear();
        }

        internal void Apply()
        {
            if (!HaveTag)
            {
                file.RemoveTags(TagTypes.Id3v2);
                return;
            }
            Tag.RemoveFrames("APIC");
            foreach (var picture in AttachedPictureFrames)
                Tag.AddFrame(new TagLib.Id3v2.AttachmentFrame
                {
                    Description = picture.Description,
                    MimeType = picture.MimeType,
                    Type = (PictureType)picture.PictureType,
                    TextEncoding = StringType.Latin1,
                    Data = new ByteVector(picture.Data)
                });
        }
    }
}

namespace Tags.ID3.ID3v2Frames.BinaryFrames
{
    /// <summary>An APIC frame. The frame flags are not kept: TagLib drops a frame marked tag-alter-preserved.</summary>
    public class AttachedPictureFrame
    {
        public enum PictureTypes { Other = 0, FileIcon = 1, OtherFileIcon = 2, CoverFront = 3, CoverBack = 4 }

        /// <summary>
        /// The textEncoding argument is dropped as well, and Apply writes every picture's
        /// description as Latin1, whereas an ID3v2 picture frame written by an ID3 library carries
        /// the text encoding it was given.
        /// </summary>
        public AttachedPictureFrame(FrameFlags flags, string description, TextEncodings textEncoding, string mimeType, PictureTypes pictureType, MemoryStream data)
        {
            Description = description;
            MimeType = mimeType;
            PictureType = pictureType;
            Data = data.ToArray();
        }

        public string Description { get; }
        public string MimeType { get; }
        public PictureTypes PictureType { get; }
        internal byte[] Data { get; }

        public Image Picture
        {
            get { return Image.FromStream(new MemoryStream(Data)); }
        }
    }
}
