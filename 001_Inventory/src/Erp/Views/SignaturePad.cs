/*
 * Records a finger signature from pan gestures and encodes it as a PNG without an imaging library.
 * Each gesture opens a stroke at the current pen, and each update moves the pen to the stroke's
 * start plus the gesture's total offset, clamped to the 300 by 120 canvas, so strokes chain end to
 * end. ToPng rasterizes those points onto a white greyscale grid, then wraps them in PNG chunks
 * around a hand-built zlib stream with Adler-32 and CRC-32 checks. Clear empties the strokes and
 * returns the pen to its start.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.IO.Compression;
using Xamarin.Forms;

namespace Erp.Views
{
    /// <summary>
    /// Where the client signs with a finger: each pan draws a stroke, continuing from where the
    /// last one ended (a pan reports only its movement). ToPng gives the signature as a PNG image.
    /// </summary>
    public class SignaturePad : ContentView
    {
        const int width = 300, height = 120;
        readonly List<List<Point>> strokes = new List<List<Point>>();
        /// <summary>
        /// Starts at (75, 60): a quarter across and halfway down.
        /// </summary>
        Point pen = new Point(width / 4, height / 2);
        Point strokeStart;

        public SignaturePad()
        {
            var pan = new PanGestureRecognizer();
            pan.PanUpdated += OnPanUpdated;
            GestureRecognizers.Add(pan);
        }

        void OnPanUpdated(object sender, PanUpdatedEventArgs e)
        {
            switch (e.StatusType)
            {
                case GestureStatus.Started:
                    // Offsets of this gesture are measured from here, as TotalX and TotalY are
                    // totals since Started.
                    strokeStart = pen;
                    strokes.Add(new List<Point> { pen });
                    break;
                case GestureStatus.Running:
                    // An update with no stroke recorded, as after Clear, opens one at the pen so
                    // the Add below has a list.
                    if (strokes.Count == 0) strokes.Add(new List<Point> { pen });
                    // Example: start (75, 60) with TotalX 300 and TotalY -80 gives (375, -20),
                    // clamped to (299, 0).
                    pen = new Point(Math.Max(0, Math.Min(width - 1, strokeStart.X + e.TotalX)), Math.Max(0, Math.Min(height - 1, strokeStart.Y + e.TotalY)));
                    strokes[strokes.Count - 1].Add(pen);
                    break;
            }
        }

        public void Clear()
        {
            strokes.Clear();
            pen = new Point(width / 4, height / 2);
        }

        /// <summary>The strokes drawn black on white, as an 8-bit grey PNG.</summary>
        public byte[] ToPng()
        {
            // Indexed [row, column]; 255 is white and 0 black.
            var pixels = new byte[height, width];
            for (int y = 0; y < height; y++)
                for (int x = 0; x < width; x++)
                    pixels[y, x] = 255;
            foreach (var stroke in strokes)
                for (int i = 1; i < stroke.Count; i++)
                    DrawLine(pixels, stroke[i - 1], stroke[i]);

            var raw = new MemoryStream();
            // Each row is one filter byte plus 300 grey bytes, so 120 rows make 36,120 bytes.
            for (int y = 0; y < height; y++)
            {
                raw.WriteByte(0); // no filter
                for (int x = 0; x < width; x++)
                    raw.WriteByte(pixels[y, x]);
            }

            var png = new MemoryStream();
            // The eight-byte PNG file signature; the chunks follow it in the order IHDR, IDAT,
            // IEND.
            png.Write(new byte[] { 137, 80, 78, 71, 13, 10, 26, 10 }, 0, 8);
            var header = new MemoryStream();
            WriteInt(header, width);
            WriteInt(header, height);
            header.Write(new byte[] { 8, 0, 0, 0, 0 }, 0, 5); // 8-bit greyscale
            WriteChunk(png, "IHDR", header.ToArray());
            WriteChunk(png, "IDAT", ZLib(raw.ToArray()));
            WriteChunk(png, "IEND", new byte[0]);
            return png.ToArray();
        }

        static void DrawLine(byte[,] pixels, Point a, Point b)
        {
            // The +1 and inclusive loop give at least two samples; (0,0) to (3,1) gives steps 4
            // and x values 0, 1, 2, 2, 3.
            int steps = (int)Math.Max(Math.Abs(b.X - a.X), Math.Abs(b.Y - a.Y)) + 1;
            for (int s = 0; s <= steps; s++)
            {
                int x = (int)Math.Round(a.X + (b.X - a.X) * s / steps);
                int y = (int)Math.Round(a.Y + (b.Y - a.Y) * s / steps);
                // Each sample inks a 2 by 2 block; pen positions never go below 0, so only the
                // right and bottom edges need checks.
                for (int dy = 0; dy < 2; dy++)
                    for (int dx = 0; dx < 2; dx++)
                        if (y + dy < height && x + dx < width)
                            pixels[y + dy, x + dx] = 0;
            }
        }

        static byte[] ZLib(byte[] data)
        {
            var output = new MemoryStream();
            output.WriteByte(0x78);
            output.WriteByte(0x9C);
            // leaveOpen keeps output usable, and disposing here flushes the compressed data before
            // the checksum is appended.
            using (var deflate = new DeflateStream(output, CompressionMode.Compress, true))
                deflate.Write(data, 0, data.Length);
            // Adler-32 of the uncompressed bytes, appended after the compressed data as zlib
            // requires.
            uint a = 1, b = 0;
            foreach (var d in data)
            {
                a = (a + d) % 65521;
                b = (b + a) % 65521;
            }
            WriteInt(output, (int)((b << 16) | a));
            return output.ToArray();
        }

        static void WriteChunk(Stream png, string type, byte[] data)
        {
            WriteInt(png, data.Length);
            var typeAndData = new byte[4 + data.Length];
            for (int i = 0; i < 4; i++) typeAndData[i] = (byte)type[i];
            Array.Copy(data, 0, typeAndData, 4, data.Length);
            png.Write(typeAndData, 0, typeAndData.Length);
            // The CRC covers type and data, not the length field.
            WriteInt(png, (int)Crc32(typeAndData));
        }

        static uint Crc32(byte[] data)
        {
            uint crc = 0xFFFFFFFF;
            foreach (var d in data)
            {
                crc ^= d;
                for (int k = 0; k < 8; k++)
                    crc = (crc & 1) != 0 ? 0xEDB88320 ^ (crc >> 1) : crc >> 1;
            }
            return ~crc;
        }

        static void WriteInt(Stream s, int value)
        {
            // Most significant byte first, as PNG and zlib store integers.
            s.WriteByte((byte)(value >> 24));
            s.WriteByte((byte)(value >> 16));
            s.WriteByte((byte)(value >> 8));
            s.WriteByte((byte)value);
        }
    }
}
