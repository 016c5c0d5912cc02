namespace BinarySerializer
{
    /// <summary>A server reply: its content (decompressed) and what kind of content it is.</summary>
    public class BinaryServerResponse
    {
        public BinaryServerResponse(byte[] content, BinaryContentType contentType)
        {
            Content = content;
            ContentType = contentType;
        }

        public byte[] Content { get; set; }
        public BinaryContentType ContentType { get; }
    }

    /// <summary>Base of the data access clients.</summary>
    public abstract class BasicData
    {
    }
}
