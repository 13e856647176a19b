// Stand-in for the DirectShow AVI Mux (CLSID_AviDest), File Writer (CLSID_FileWriter) and the AVI
// file source that IGraphBuilder.AddSourceFilter picks. The mux writes the frames it receives
// while the graph runs as an uncompressed AVI (RIFF 'AVI ', one 'vids' DIB stream, idx1 index)
// to the file name set on the file writer downstream of it; the file is opened when the graph
// leaves the stopped state and completed when it stops. The source reads such files back.
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;
using DShowLib;

namespace DSInterface
{
    public class AviDest : BaseFilter
    {
        private BinaryWriter mOut;
        private VideoFormat mFormat;
        private readonly List<long> mIndex = new List<long>();
        private long mRiffSizePos, mTotalFramesPos, mLengthPos, mMoviSizePos, mMovi;

        public AviDest()
        {
            AddPin(DSConst.PIN_DIRECTION.PINDIR_INPUT, "Input 01");
            AddPin(DSConst.PIN_DIRECTION.PINDIR_OUTPUT, "AVI Out");
        }

        internal override IEnumerable<VideoFormat> Offers(Pin output)
        {
            yield return new VideoFormat(VideoFormat.Avi, 0, 0);
        }

        internal override void StateChanged(int from, int to)
        {
            if (from == (int)DSConst.FILTER_STATE.Stopped)
            {
                Open();
            }
            else if (to == (int)DSConst.FILTER_STATE.Stopped)
            {
                Complete();
            }
        }

        internal override void Receive(Pin input, byte[] sample)
        {
            if (mOut == null)
            {
                return;
            }
            mIndex.Add(mOut.BaseStream.Position - mMovi);
            Chunk("00db");
            mOut.Write(sample.Length);
            mOut.Write(sample);
            if (sample.Length % 2 == 1)
            {
                mOut.Write((byte)0);
            }
        }

        internal override void Close()
        {
            Complete();
        }

        private void Open()
        {
            Pin In = First(DSConst.PIN_DIRECTION.PINDIR_INPUT);
            Pin Out = First(DSConst.PIN_DIRECTION.PINDIR_OUTPUT);
            FileWriter Writer = Out.Peer == null ? null : Out.Peer.Owner as FileWriter;
            if (In.Peer == null || Writer == null || Writer.FileName == null)
            {
                throw HResult.Error(HResult.VFW_E_NOT_CONNECTED);
            }
            mFormat = In.Format;
            mIndex.Clear();
            mOut = new BinaryWriter(new FileStream(Writer.FileName, FileMode.Create, FileAccess.Write));
            int Usec = (int)(VideoFormat.FrameTime / 10);

            mRiffSizePos = List("RIFF", "AVI ");
            long Hdrl = List("LIST", "hdrl");
            Chunk("avih");
            mOut.Write(56);
            mOut.Write(Usec);
            mOut.Write(mFormat.ImageSize * 15);
            mOut.Write(0);
            mOut.Write(0x10); // AVIF_HASINDEX
            mTotalFramesPos = mOut.BaseStream.Position;
            mOut.Write(0);
            mOut.Write(0);
            mOut.Write(1);
            mOut.Write(mFormat.ImageSize);
            mOut.Write(mFormat.Width);
            mOut.Write(mFormat.Height);
            mOut.Write(new byte[16]);
            long Strl = List("LIST", "strl");
            Chunk("strh");
            mOut.Write(56);
            mOut.Write(Encoding.ASCII.GetBytes("vidsDIB "));
            mOut.Write(0);
            mOut.Write(0);
            mOut.Write(0);
            mOut.Write(Usec);
            mOut.Write(1000000);
            mOut.Write(0);
            mLengthPos = mOut.BaseStream.Position;
            mOut.Write(0);
            mOut.Write(mFormat.ImageSize);
            mOut.Write(-1);
            mOut.Write(mFormat.ImageSize);
            mOut.Write((short)0);
            mOut.Write((short)0);
            mOut.Write((short)mFormat.Width);
            mOut.Write((short)mFormat.Height);
            Chunk("strf");
            mOut.Write(40);
            mOut.Write(40);
            mOut.Write(mFormat.Width);
            mOut.Write(mFormat.Height);
            mOut.Write((short)1);
            mOut.Write((short)mFormat.BitCount);
            mOut.Write(0);
            mOut.Write(mFormat.ImageSize);
            mOut.Write(new byte[16]);
            EndList(Strl);
            EndList(Hdrl);
            mMoviSizePos = List("LIST", "movi");
            mMovi = mMoviSizePos + 4;
        }

        private void Complete()
        {
            if (mOut == null)
            {
                return;
            }
            EndList(mMoviSizePos);
            Chunk("idx1");
            mOut.Write(mIndex.Count * 16);
            foreach (long Offset in mIndex)
            {
                mOut.Write(Encoding.ASCII.GetBytes("00db"));
                mOut.Write(0x10); // AVIIF_KEYFRAME
                mOut.Write((int)Offset);
                mOut.Write(mFormat.ImageSize);
            }
            EndList(mRiffSizePos);
            mOut.Seek((int)mTotalFramesPos, SeekOrigin.Begin);
            mOut.Write(mIndex.Count);
            mOut.Seek((int)mLengthPos, SeekOrigin.Begin);
            mOut.Write(mIndex.Count);
            mOut.Close();
            mOut = null;
        }

        private void Chunk(string fourcc)
        {
            mOut.Write(Encoding.ASCII.GetBytes(fourcc));
        }

        // Writes a list header with a size to fill in later; returns the size's position.
        private long List(string fourcc, string type)
        {
            Chunk(fourcc);
            long SizePos = mOut.BaseStream.Position;
            mOut.Write(0);
            Chunk(type);
            return SizePos;
        }

        private void EndList(long sizePos)
        {
            long End = mOut.BaseStream.Position;
            mOut.Seek((int)sizePos, SeekOrigin.Begin);
            mOut.Write((int)(End - sizePos - 4));
            mOut.Seek(0, SeekOrigin.End);
        }
    }

    public class FileWriter : BaseFilter, IFileSinkFilter
    {
        internal string FileName;

        public FileWriter()
        {
            AddPin(DSConst.PIN_DIRECTION.PINDIR_INPUT, "in");
        }

        public void SetFileName(string pszFileName, DSStructure.AM_MEDIA_TYPE pmt)
        {
            FileName = pszFileName;
        }

        internal override bool Accepts(Pin input, VideoFormat format)
        {
            return format.SubType == VideoFormat.Avi;
        }
    }

    /// <summary>File source for an uncompressed AVI: its 'vids' stream's DIB frames, in order.</summary>
    public class AviSource : BaseFilter
    {
        private readonly List<byte[]> mFrames = new List<byte[]>();
        private readonly VideoFormat mFormat;
        private int mNext;

        internal AviSource(string fileName)
        {
            byte[] Data = File.ReadAllBytes(fileName);
            int Width = 0, Height = 0, Bits = 0;
            // Walks the RIFF tree: lists are entered, strf gives the format, 00db chunks are frames.
            int Pos = 12;
            bool Riff = Data.Length >= 12 && Encoding.ASCII.GetString(Data, 0, 4) == "RIFF" && Encoding.ASCII.GetString(Data, 8, 4) == "AVI ";
            while (Riff && Pos + 8 <= Data.Length)
            {
                string Id = Encoding.ASCII.GetString(Data, Pos, 4);
                int Size = BitConverter.ToInt32(Data, Pos + 4);
                if (Id == "LIST")
                {
                    Pos += 12;
                    continue;
                }
                if (Id == "strf" && Width == 0)
                {
                    Width = BitConverter.ToInt32(Data, Pos + 12);
                    Height = BitConverter.ToInt32(Data, Pos + 16);
                    Bits = BitConverter.ToInt16(Data, Pos + 22);
                }
                else if (Id == "00db" && Pos + 8 + Size <= Data.Length)
                {
                    byte[] Frame = new byte[Size];
                    Buffer.BlockCopy(Data, Pos + 8, Frame, 0, Size);
                    mFrames.Add(Frame);
                }
                Pos += 8 + Size + (Size & 1);
            }
            if ((Bits != 24 && Bits != 32) || Width <= 0 || Height <= 0)
            {
                throw HResult.Error(HResult.VFW_E_UNSUPPORTED_STREAM);
            }
            mFormat = new VideoFormat(Bits == 32 ? VideoFormat.Rgb32 : VideoFormat.Rgb24, Width, Height);
            AddPin(DSConst.PIN_DIRECTION.PINDIR_OUTPUT, "Output");
        }

        internal override IEnumerable<VideoFormat> Offers(Pin output)
        {
            yield return mFormat;
        }

        /// <summary>Sends the next frame; false at the end of the file.</summary>
        internal bool Produce()
        {
            if (mNext >= mFrames.Count)
            {
                return false;
            }
            Deliver(mFrames[mNext++]);
            return true;
        }

        internal void Seek(double seconds)
        {
            mNext = Math.Max(0, Math.Min(mFrames.Count, (int)(seconds * 10000000 / VideoFormat.FrameTime)));
        }
    }
}
