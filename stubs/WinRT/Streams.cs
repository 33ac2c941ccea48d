// Stand-in for the Windows Runtime byte buffers (Windows.Storage.Streams) that carry Bluetooth LE values.
using System;

namespace Windows.Storage.Streams
{
    /// <summary>
    /// Only buffers made by this stub's DataWriter can be read here; any other IBuffer fails the
    /// cast with InvalidCastException, whereas the Windows Runtime DataReader.FromBuffer accepts
    /// any IBuffer.
    /// </summary>
    public interface IBuffer
    {
        uint Length { get; }
    }

    internal class ByteBuffer : IBuffer
    {
        internal readonly byte[] Bytes;
        internal ByteBuffer(byte[] bytes) { Bytes = bytes; }
        public uint Length { get { return (uint)Bytes.Length; } }
    }

    public class DataWriter
    {
        private byte[] bytes = new byte[0];

        public void WriteBytes(byte[] value)
        {
            int start = bytes.Length;
            Array.Resize(ref bytes, start + value.Length);
            Array.Copy(value, 0, bytes, start, value.Length);
        }

        public IBuffer DetachBuffer()
        {
            IBuffer buffer = new ByteBuffer(bytes);
            bytes = new byte[0];
            return buffer;
        }
    }

    public class DataReader : IDisposable
    {
        private readonly byte[] bytes;
        private int position;

        private DataReader(byte[] bytes) { this.bytes = bytes; }

        public static DataReader FromBuffer(IBuffer buffer)
        {
            return new DataReader(((ByteBuffer)buffer).Bytes);
        }

        public void ReadBytes(byte[] value)
        {
            Array.Copy(bytes, position, value, 0, value.Length);
            position += value.Length;
        }

        public void Dispose() { }
    }
}
