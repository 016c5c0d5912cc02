/*
 * Frames whole messages over an SslStream, keeps a user record with role checks and custom binary
 * serialization, round-trips an XmlDocument through a length-prefixed string, and converts
 * database values to code values or SQL text. Client-to-server frames carry a compression byte, a
 * 4-byte length and the payload. Server-to-client frames carry a flag byte, a content-type byte,
 * the length and the payload, so each Send method must pair with its matching Read method. The
 * readers share CheckLength, ReadHeader and ReadFully to insist on exact byte counts and to fail
 * on an early end of stream. Usr loads division IDs through xNullFunctions.iNull, and most
 * xNullFunctions converters switch on dir: zero maps a database value to a typed default, and any
 * other value builds SQL text.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Diagnostics;
using System.IO;
using System.IO.Compression;
using System.Net.Security;
using System.Runtime.InteropServices;
using System.Text;
using System.Threading.Tasks;
using System.Xml;
using Microsoft.VisualBasic;
using Newtonsoft.Json;
namespace BinarySerializer
{
    /// <summary>
    /// Extension methods that frame whole messages on an SslStream. Each reader uses a payload
    /// buffer of at most 4096 bytes and loops until exactly the announced length is collected, so
    /// one call consumes one frame and leaves the next frame's bytes unread.
    /// </summary>
    public static class SSLStreamExtensions
    {
                /// <summary>
                /// Reads the incoming byte array containing size of total bytes, and compression flag
                /// </summary>
                /// <param name="eventToCall">Optional event to call to give data reading progress</param>
        public static byte[] ReadAllBytesFromClientRequest(this SslStream sslStream, EventHandler<ProgressEventArgs> eventToCall = null)
        {
            // Starts as 4 bytes to receive the length prefix, and is replaced by the payload
            // buffer once the length is known.
            byte[] buffer = new byte[4];
            // The 4096 is overwritten by the decoded length before it is ever used.
            int length = 4096;
            int bytesRead = 0;
            byte compressed = 0;
            // ReadHeader consumes the compression byte and then fills buffer with the 4-byte
            // length; a stream that closes at either point throws EndOfStreamException.
            compressed = ReadHeader(sslStream, buffer);
            // BitConverter decodes in the machine's byte order, the same order
            // BitConverter.GetBytes uses when sending, so both ends must share endianness;
            // negative values are rejected by CheckLength.
            length = CheckLength(BitConverter.ToInt32(buffer, 0));
            // The cap keeps a small message from allocating 4096 bytes. A zero length gives an
            // empty buffer, the loop below never runs, and an empty array is returned.
            buffer = new byte[Math.Min(length, 4096)];
            // Integer division for the progress text: 10240 bytes shows as 10KB, and anything
            // under 1024 bytes shows as 0KB.
            int bytesToReadKB = length / 1024;

            using (MemoryStream memoryStream = new MemoryStream())
            {
                // The loop condition compares collected bytes with the announced length, so it
                // stops exactly at the frame boundary.
                while (memoryStream.Length < length)
                {
                    // Requesting at most the remaining count keeps the read from pulling bytes of
                    // a following frame into this message.
                    bytesRead = sslStream.Read(buffer, 0, (int)Math.Min(buffer.Length, length - memoryStream.Length));
                    // Read returns 0 only when the peer has closed the stream, so a truncated
                    // message throws instead of looping forever.
                    if (bytesRead == 0)
                    {
                        throw new EndOfStreamException();
                    }
                    if (bytesRead > 0)
                    {
                        memoryStream.Write(buffer, 0, bytesRead);
                    }
                    if (eventToCall != null)
                    {
                        // The percent is computed in long arithmetic before the cast. With length
                        // 10240 and 4096 bytes received, it reports 40 and the text 4KB of 10KB.
                        // The length is nonzero here because the loop only runs while fewer than
                        // length bytes are held.
                        eventToCall.Invoke(sslStream, new ProgressEventArgs(false, string.Format("Receiving data {0}KB of {1}KB", memoryStream.Length / 1024, bytesToReadKB), (int)((memoryStream.Length * 100) / length)));
                    }
                }
                // Only flag value 1 means the sender ran Serializer.Compress; any other value
                // returns the bytes as received.
                if (compressed == 1)
                {
                    // The length counted compressed bytes, so the returned array can be longer
                    // than the announced length.
                    return Serializer.Decompress(memoryStream.ToArray());
                }
                else
                {
                    return memoryStream.ToArray();
                }
            }
        }

        /// <summary>
        /// Reads the incoming byte array asynchronously containing size of total bytes, and compression flag
        /// </summary>
        /// <param name="eventToCall">Optional event to call to give data reading progress</param>
        public static async Task<byte[]> ReadAllBytesFromClientRequestAsync(this SslStream sslStream, EventHandler<ProgressEventArgs> eventToCall = null)
        {
            byte[] buffer = new byte[4];
            int length = 4096;
            int bytesRead = 0;
            byte compressed = 0;
            // ReadHeader and ReadFully still block synchronously; only the payload reads and
            // writes below are awaited.
            compressed = ReadHeader(sslStream, buffer);
            length = CheckLength(BitConverter.ToInt32(buffer, 0));
            buffer = new byte[Math.Min(length, 4096)];
            int bytesToReadKB = length / 1024;

            using (MemoryStream memoryStream = new MemoryStream())
            {
                while (memoryStream.Length < length)
                {
                    // The same bounded read as the synchronous version, awaited so the calling
                    // thread is released while data is pending.
                    bytesRead = await sslStream.ReadAsync(buffer, 0, (int)Math.Min(buffer.Length, length - memoryStream.Length));
                    if (bytesRead == 0)
                    {
                        throw new EndOfStreamException();
                    }
                    if (bytesRead > 0)
                    {
                        await memoryStream.WriteAsync(buffer, 0, bytesRead);
                    }
                    if (eventToCall != null)
                    {
                        eventToCall.Invoke(sslStream, new ProgressEventArgs(false, string.Format("Receiving data {0}KB of {1}KB", memoryStream.Length / 1024, bytesToReadKB), (int)((memoryStream.Length * 100) / length)));
                    }
                }
                // Decompression starts only after the whole compressed payload has been collected.
                if (compressed == 1)
                {
                    return Serializer.Decompress(memoryStream.ToArray());
                }
                else
                {
                    return memoryStream.ToArray();
                }
            }
        }
        /// <summary>
        /// Reads one server-to-client frame written by SendAllBytesToClient: a flag byte, a
        /// content-type byte, a 4-byte length and the payload. The flag and content type are
        /// returned through out parameters. Flag value 2 takes a branch that reads the same way but
        /// raises no progress events. The payload is not decompressed here for any flag.
        /// </summary>
        public static byte[] ReadAllBytesFromServerResponse(this SslStream sslStream, out byte flag, out BinaryContentType contentType, EventHandler<ProgressEventArgs> eventToCall = null)
        {
            byte[] buffer = new byte[4];
            int length = 4096;
            int bytesRead = 0;
            // The flag and content type are read before the length, in the order
            // SendAllBytesToClient writes them.
            flag = (byte)sslStream.ReadByte();
            contentType = (BinaryContentType)sslStream.ReadByte();
            // Flag 2 differs only in skipping progress reporting; framing and returned bytes match
            // the other branch.
            if (flag == 2)
            {
                // ReadFully loops until all four length bytes arrive, since a single Read may
                // return fewer.
                ReadFully(sslStream, buffer);
                length = CheckLength(BitConverter.ToInt32(buffer, 0));
                buffer = new byte[Math.Min(length, 4096)];
                using (MemoryStream memoryStream = new MemoryStream())
                {
                    while (memoryStream.Length < length)
                    {
                        // Bounded by the remaining count, so bytes of the next frame stay in the
                        // stream.
                        bytesRead = sslStream.Read(buffer, 0, (int)Math.Min(buffer.Length, length - memoryStream.Length));
                        if (bytesRead == 0)
                        {
                            throw new EndOfStreamException();
                        }
                        memoryStream.Write(buffer, 0, bytesRead);
                    }
                    return memoryStream.ToArray();
                }
            }
            else
            {
                // Same length handling as the flag 2 branch, followed by a loop that also reports
                // progress.
                ReadFully(sslStream, buffer);
                length = CheckLength(BitConverter.ToInt32(buffer, 0));
                buffer = new byte[Math.Min(length, 4096)]; // rewrite for storing incoming data
                int bytesToReadKB = length / 1024;

                using (MemoryStream memoryStream = new MemoryStream())
                {
                    while (memoryStream.Length < length)
                    {
                        bytesRead = sslStream.Read(buffer, 0, (int)Math.Min(buffer.Length, length - memoryStream.Length));
                        if (bytesRead == 0)
                        {
                            throw new EndOfStreamException();
                        }
                        if (bytesRead > 0)
                        {
                            memoryStream.Write(buffer, 0, bytesRead);
                        }
                        if (eventToCall != null)
                        {
                            // Progress text and percent are computed as in
                            // ReadAllBytesFromClientRequest, e.g. 2048 of 8192 bytes reports 2KB
                            // of 8KB and 25.
                            eventToCall.Invoke(sslStream, new ProgressEventArgs(false, string.Format("Receiving data {0}KB of {1}KB", memoryStream.Length / 1024, bytesToReadKB), (int)((memoryStream.Length * 100) / length)));
                        }
                    }

                    return memoryStream.ToArray();
                }
            }
        }
        /// <summary>
        /// Async counterpart of ReadAllBytesFromServerResponse that returns the payload and the
        /// flag as a tuple. The content-type byte is read to keep the frame aligned but is not
        /// returned, and progress is reported for every flag value.
        /// </summary>
        public static async Task<(byte[], byte)> ReadAllBytesFromServerResponseAsync(this SslStream sslStream, EventHandler<ProgressEventArgs> eventToCall = null)
        {
            byte[] buffer = new byte[4];
            int length = 4096;
            int bytesRead = 0;
            // The header bytes and the length prefix are read synchronously; only the payload loop
            // is awaited.
            byte flag = (byte)sslStream.ReadByte();
            sslStream.ReadByte();

            ReadFully(sslStream, buffer);


            // A negative decoded length throws InvalidDataException before any payload is read.
            length = CheckLength(BitConverter.ToInt32(buffer, 0));
                
                buffer = new byte[Math.Min(length, 4096)]; // rewrite for storing incoming data
                int bytesToReadKB = length / 1024;

                using (MemoryStream memoryStream = new MemoryStream())
                {
                    while (memoryStream.Length < length)
                    {
                        // Requests at most the remaining bytes, so the frame boundary is respected
                        // across awaits.
                        bytesRead = await sslStream.ReadAsync(buffer, 0, (int)Math.Min(buffer.Length, length - memoryStream.Length));
                        if (bytesRead == 0)
                        {
                            throw new EndOfStreamException();
                        }
                        if (bytesRead > 0)
                        {
                            memoryStream.Write(buffer, 0, bytesRead);
                        }
                        if (eventToCall != null)
                        {
                            eventToCall.Invoke(sslStream, new ProgressEventArgs(false, string.Format("Receiving data {0}KB of {1}KB", memoryStream.Length / 1024, bytesToReadKB), (int)((memoryStream.Length * 100) / length)));
                        }
                    }

                // The tuple holds the bytes as received, with no decompression for any flag.
                return (memoryStream.ToArray(), flag);
                }
        }
        /// <summary>
        /// Writes one frame in the order ReadAllBytesFromServerResponse expects: flag, content
        /// type, the 4-byte length of data, then data. Flush passes the written bytes on so the
        /// reader is not left waiting for them.
        /// </summary>
        public static void SendAllBytesToClient(this SslStream sslStream, byte flag, BinaryContentType contentType, byte[] data)
        {
            sslStream.WriteByte(flag);
            sslStream.WriteByte((byte)contentType);
            // The prefix is data.Length in BitConverter's machine byte order. A null data array
            // throws here, after the two header bytes have already been written.
            sslStream.Write(BitConverter.GetBytes(data.Length));
            sslStream.Write(data);
            sslStream.Flush();
        }
        /// <summary>
        /// Writes the same frame as SendAllBytesToClient. The two header bytes go out
        /// synchronously, and the length, payload and flush are awaited.
        /// </summary>
        public static async Task SendAllBytesToClientAsync(this SslStream sslStream, byte flag, BinaryContentType contentType, byte[] data)
        {
            // The header byte writes are not awaited, so they complete before the first await
            // below.
            sslStream.WriteByte(flag);
            sslStream.WriteByte((byte)contentType);
            byte[] l_bLen = BitConverter.GetBytes(data.Length);
            await sslStream.WriteAsync(l_bLen, 0, l_bLen.Length);
            await sslStream.WriteAsync(data, 0, data.Length);
            await sslStream.FlushAsync();
        }
        /// <summary>
        /// Writes one client-to-server frame read back by ReadAllBytesFromClientRequest: the
        /// compress byte, the 4-byte length and the payload.
        /// </summary>
        public static void SendAllBytesToServer(this SslStream sslStream, byte[] data, byte compress, EventHandler<ProgressEventArgs> eventToCall = null)
        {
            // Compression must run before the length is taken, so the prefix counts the bytes
            // actually sent. With compress 1, the receiver reads exactly that many bytes and then
            // decompresses them.
            if (compress == 1)
            {
                data = Serializer.Compress(data);
            }
            // The flag byte is sent unchanged, so any value other than 1 tells the reader the
            // payload is raw.
            sslStream.WriteByte(compress);
            sslStream.Write(BitConverter.GetBytes(data.Length));
            sslStream.Write(data);
            sslStream.Flush();
        }
        public static async Task SendAllBytesToServerAsync(this SslStream sslStream, byte[] data, byte compress, EventHandler<ProgressEventArgs> eventToCall = null)
        {
            if (compress == 1)
            {
                data = Serializer.Compress(data);
            }
            // The header and length are written synchronously; only the payload write and the
            // flush are awaited.
            sslStream.WriteByte(compress);
            sslStream.Write(BitConverter.GetBytes(data.Length));
            await sslStream.WriteAsync(data, 0, data.Length);
            await sslStream.FlushAsync();
        }

        /// <summary>
        /// Rejects negative lengths: any prefix whose top bit is set decodes as a negative Int32
        /// and throws InvalidDataException. Zero passes and yields an empty payload.
        /// </summary>
        private static int CheckLength(int length)
        {
            if (length < 0)
            {
                throw new InvalidDataException("Invalid message length.");
            }
            return length;
        }

        /// <summary>
        /// Reads the one-byte compression flag of a client frame and then the 4-byte length into
        /// buffer. The end check is needed because ReadByte signals a closed stream with -1, which
        /// the byte cast would otherwise turn into 255.
        /// </summary>
        private static byte ReadHeader(SslStream sslStream, byte[] buffer)
        {
            int flag = sslStream.ReadByte();
            if (flag < 0)
            {
                throw new EndOfStreamException();
            }
            ReadFully(sslStream, buffer);
            return (byte)flag;
        }

        /// <summary>
        /// Fills buffer completely, since SslStream.Read may return fewer bytes than requested;
        /// each pass advances offset by what arrived. A zero return means the stream closed
        /// mid-header and throws EndOfStreamException.
        /// </summary>
        private static void ReadFully(SslStream sslStream, byte[] buffer)
        {
            int offset = 0;
            while (offset < buffer.Length)
            {
                int n = sslStream.Read(buffer, offset, buffer.Length - offset);
                if (n == 0)
                {
                    throw new EndOfStreamException();
                }
                offset += n;
            }
        }
        
    }
}
namespace BinarySerializer
{
    /// <summary>
    /// Holds the outcome of a single sign-on attempt: the credentials, whether authentication
    /// succeeded and an error text. It has no logic; each property reads and writes its backing
    /// field.
    /// </summary>
    public class SSOLoginResult
    {
        private string mUserName;

        public string UserName
        {
            get { return mUserName; }
            set { mUserName = value; }
        }

        private string mPassword;

        public string Password
        {
            get { return mPassword; }
            set { mPassword = value; }
        }

        private bool mIsAuthenticated;

        public bool IsAuthenticated
        {
            get { return mIsAuthenticated; }
            set { mIsAuthenticated = value; }
        }

        private string mErrorMessage;

        public string ErrorMessage
        {
            get { return mErrorMessage; }
            set { mErrorMessage = value; }
        }
    }
}
namespace BinarySerializer
{
    public static class StringExtensions
    {

        /// <summary>
        /// Decodes Base64 text with Convert.FromBase64String, which throws FormatException on
        /// malformed text and ArgumentNullException on null.
        /// </summary>
        public static byte[] BiinaryFromBase64(this string input)
        {
            return Convert.FromBase64String(input);
        }
    }
}
namespace BinarySerializer
{
    /// <summary>
    /// User record cached through binary serialization. The ISerializable constructor and
    /// GetObjectData must use the same entry names, so a new field has to be added to both. Role
    /// checks look up plain strings in AllowedRoleProperties.
    /// </summary>
    [Serializable()]
    public class Usr : System.Runtime.Serialization.ISerializable
    {
        /// <summary>
        /// Starts as an empty list, so AddProp works on a newly constructed user.
        /// </summary>
        private System.Collections.ArrayList mAllowedRoleProperties = new System.Collections.ArrayList();

        private UserTypes mUserType;

        private int mRefID;

        private string mUsername;

        private string mPassword;

        private string mFirstName;

        private string mLastName;

        private int mDivisionID;

        /// <summary>
        /// Starts empty, with AllCostCenters starting true. These defaults survive deserialization
        /// when the payload lacks the matching entries.
        /// </summary>
        private List<int> mAssignedCostCenters = new List<int>();
        private bool mAllCostCenters = true;

        public bool AllCostCenters
        {
            get { return mAllCostCenters; }
            set { mAllCostCenters = value; }
        }

        public List<int> AssignedCostCenters
        {
            get { return mAssignedCostCenters; }
            set { mAssignedCostCenters = value; }
        }

        /// <summary>
        /// Null until LoadDivisionAssignments runs, DivisionIDs is set, or deserialization finds a
        /// DivisionIDs entry.
        /// </summary>
        private System.Collections.ArrayList mDivisionIDs;

        private int mRoleID;
        public UserTypes UserType
        {
            get { return mUserType; }
            set { mUserType = value; }
        }

        public int RefID
        {
            get { return mRefID; }
            set { mRefID = value; }
        }

        public int RoleID
        {
            get { return mRoleID; }
            set { mRoleID = value; }
        }

        public string Username
        {
            get { return mUsername; }
            set { mUsername = value; }
        }

        public string Password
        {
            get { return mPassword; }
            set { mPassword = value; }
        }


        private string mEncryptedPassword;

        public string EncryptedPassword
        {
            get { return mEncryptedPassword; }
            set { mEncryptedPassword = value; }
        }

        public string FirstName
        {
            get { return mFirstName; }
            set { mFirstName = value; }
        }

        public string LastName
        {
            get { return mLastName; }
            set { mLastName = value; }
        }

        public int DivisionID
        {
            get { return mDivisionID; }
            set { mDivisionID = value; }
        }
        /// <summary>
        /// Replaces any existing division list with the DivisionID column of the table named Divs.
        /// Each value passes through xNullFunctions.iNull, so DBNull, null or non-numeric cells
        /// become 0. A data set without a Divs table makes the Tables indexer return null, and the
        /// loop then throws NullReferenceException.
        /// </summary>
        public void LoadDivisionAssignments(DataSet ds)
        {
            mDivisionIDs = new System.Collections.ArrayList();

            foreach (DataRow dRow in ds.Tables["Divs"].Rows)
            {
                // iNull returns object, so the list holds boxed ints.
                mDivisionIDs.Add(xNullFunctions.iNull(dRow["DivisionID"]));
            }
        }

        public System.Collections.ArrayList DivisionIDs
        {
            get
            {
                return mDivisionIDs;
            }
            set { mDivisionIDs = value; }
        }

        public System.Collections.ArrayList AllowedRoleProperties
        {
            get { return mAllowedRoleProperties; }
            set { mAllowedRoleProperties = value; }
        }

        /// <summary>
        /// Starts as an empty string rather than null.
        /// </summary>
        private string mBinaryToken = string.Empty;
        public string BinaryToken
        {
            get { return mBinaryToken; }
            set { mBinaryToken = value; }
        }

        /// <summary>
        /// Empties the list in place instead of replacing it, so references obtained from
        /// GetRoleProps or AllowedRoleProperties see the change.
        /// </summary>
        public void ClearProperties()
        {
            if (mAllowedRoleProperties != null)
            { mAllowedRoleProperties.Clear(); }
        }

        public void AddProp(string str)
        {
            mAllowedRoleProperties.Add(str);
        }

        /// <summary>
        /// Returns the live list, not a copy; changes made by the caller alter this user's
        /// permissions.
        /// </summary>
        public System.Collections.ArrayList GetRoleProps()
        {
            return mAllowedRoleProperties;
        }

        //Basic role-based access check
        public bool CheckRoleProperty(string RoleProperty)
        {
            //Give overall access to control center if administrator or Division Administrator
            if (AllowedRoleProperties.Contains("Administrator"))
            { return true; }
            // Both administrator strings grant access regardless of RoleProperty.
            // ArrayList.Contains compares with Equals, so matches are exact and case-sensitive.
            if (AllowedRoleProperties.Contains("Division Administrator"))
            { return true; }
            //returns true for any access (manage, view or just regular)
            if ((!AllowedRoleProperties.Contains("Manage " + RoleProperty)) & (!AllowedRoleProperties.Contains("View " + RoleProperty)))
            {
                // Reached only when neither the Manage form nor the View form is present, and the
                // bare name still grants access. For RoleProperty Reports, any of Manage Reports,
                // View Reports or Reports returns true. The & operator evaluates both Contains
                // calls but gives the same result as &&.
                if (!AllowedRoleProperties.Contains(RoleProperty))
                { return false; }
            }
            return true;
        }

        //Check for base Division Admin Control Center properties
        public bool CheckIsDivisionAdminProperty()
        {
            //Allow Access if any (Base Division Admin Properties)
            if (AllowedRoleProperties.Contains("Division Administrator"))
            { return true; }
            // Only the exact Division Administrator string counts; Administrator alone returns
            // false here, unlike in CheckRoleProperty.
            return false;
        }

        //Basic role-based access check w/ Accounting override
        public bool CheckRoleProperty(string RoleProperty, bool AccountingFeature)
        {
            //Give overall access to control center if administrator or Division Administrator
            if (AllowedRoleProperties.Contains("Administrator"))
            { return true; }
            if (AllowedRoleProperties.Contains("Division Administrator"))
            { return true; }
            // Accounting Administrator grants access only when the caller passes AccountingFeature
            // as true.
            if(AccountingFeature & AllowedRoleProperties.Contains("Accounting Administrator"))
            { return true; }
            //returns true for any access (manage, view or just regular)
            if ((!AllowedRoleProperties.Contains("Manage " + RoleProperty)) 
                & (!AllowedRoleProperties.Contains("Manage " + RoleProperty + " (limited)"))
                & (!AllowedRoleProperties.Contains("View " + RoleProperty)))
            {
                // This overload also accepts the limited Manage form. For Invoices, Manage
                // Invoices (limited) passes, as do Manage Invoices, View Invoices and Invoices.
                if (!AllowedRoleProperties.Contains(RoleProperty))
                { return false; }
            }
            return true;
        }

        /// <summary>
        /// Joins the names with a space and trims, so a missing part leaves no stray space: first
        /// name A with a null last name gives A, and both null give an empty string.
        /// </summary>
        public object DisplayFL
        {
            get { return (mFirstName + " " + mLastName).Trim(); }
        }

        /// <summary>
        /// The same join in last-then-first order, with no comma.
        /// </summary>
        public object DisplayLF
        {
            get { return (mLastName + " " + mFirstName).Trim(); }

        }

        /// <summary>
        /// Uses DisplayFL, so a user prints as first name then last name.
        /// </summary>
        public override string ToString()
        {
            return Convert.ToString(DisplayFL);
        }

        public Usr()
        {
        }

        /// <summary>
        /// Sets only identity and credentials; every other field keeps its initializer default,
        /// including AllCostCenters true and an empty role list.
        /// </summary>
        public Usr(int rID, BinarySerializer.UserTypes uType, string usrname, string pwd)
        {
            mUsername = usrname;
            mPassword = pwd;
            mRefID = rID;
            mUserType = uType;
        }

        // Serialization Code allows Caching User Properties
        public Usr(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext ctxt)
        {
            // GetObjectData stores UserType as an int, and it is cast back here. GetValue throws
            // SerializationException when its entry is absent, so these eleven entries are
            // required in every payload.
            mUserType = (BinarySerializer.UserTypes)Convert.ToInt32(info.GetValue("UserType", typeof(int)));
            mRefID = Convert.ToInt32(info.GetValue("RefID", typeof(int)));
            mUsername = Convert.ToString(info.GetValue("UserName", typeof(string)));
            mPassword = Convert.ToString(info.GetValue("Password", typeof(string)));
            mEncryptedPassword = Convert.ToString(info.GetValue("EncryptedPassword", typeof(string)));
            mFirstName = Convert.ToString(info.GetValue("FirstName", typeof(string)));
            mLastName = Convert.ToString(info.GetValue("LastName", typeof(string)));
            mDivisionID = Convert.ToInt32(info.GetValue("DivisionID", typeof(int)));

            // The role list is taken as stored, so a list serialized as null comes back null.
            mAllowedRoleProperties = (System.Collections.ArrayList)info.GetValue("RoleProperties", typeof(System.Collections.ArrayList));

            mRoleID = Convert.ToInt32(info.GetValue("RoleID", typeof(int)));
            mBinaryToken = Convert.ToString(info.GetValue("BinaryToken", typeof(string)));

            // These three entries are found by enumeration instead of GetValue, so a payload
            // without them still loads and the fields keep their defaults.
            foreach (System.Runtime.Serialization.SerializationEntry entry in info)
            {
                if (entry.Name == "AllCostCenters") { mAllCostCenters = Convert.ToBoolean(entry.Value); }
                else if (entry.Name == "AssignedCostCenters") { mAssignedCostCenters = (List<int>)entry.Value; }
                else if (entry.Name == "DivisionIDs") { mDivisionIDs = (System.Collections.ArrayList)entry.Value; }
            }
        }

        // End Serialization

        public string DECRYPT64(string str)
        {
            byte[] bUncruch = null;

            try
            {
                // Holds the Base64-decoded cipher bytes for the TripleDES path below.
                bUncruch = Convert.FromBase64String(str);
            }
            catch (FormatException)
            {

                // Text that is not valid Base64 goes to CommonFunctions.DECRYPTOrig instead of the
                // TripleDES path.
                return CommonFunctions.DECRYPTOrig(str);
            }
            catch (Exception ex)
            {

                if (ex is FormatException)
                {
                    return CommonFunctions.DECRYPTOrig(str);
                }

            }
            // TripleDES with useHashing set to true; the key text and the cipher bytes are each
            // wrapped in an EncryptionData value.
            Encryption.Symmetric sim = new Encryption.Symmetric(Encryption.Symmetric.Provider.TripleDES, useHashing: true);


            Encryption.EncryptionData g;
            Encryption.EncryptionData ed = new Encryption.EncryptionData("YOUR_ENCRYPTION_KEY");

            Encryption.EncryptionData Data = new Encryption.EncryptionData();



            Data.Bytes = bUncruch;
            g = sim.Decrypt(Data, ed);



            // A null result from Decrypt yields an empty string rather than null.
            if (g != null)
            {
                return g.Text;
            }
            else
            {
                return "";
            }
        }


        /// <summary>
        /// Writes every field under the names the serialization constructor reads. The cost center
        /// and division entries are always written, so a round trip through this pair restores
        /// them.
        /// </summary>
        public void GetObjectData(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context)
        {
            //add values to the info parameter- this called when the object serialized
            info.AddValue("UserType", mUserType, typeof(int));
            info.AddValue("RefID", mRefID, typeof(int));
            info.AddValue("UserName", mUsername, typeof(string));
            info.AddValue("Password", mPassword, typeof(string));
            info.AddValue("EncryptedPassword", mEncryptedPassword, typeof(string));
            info.AddValue("FirstName", mFirstName, typeof(string));
            info.AddValue("LastName", mLastName, typeof(string));
            info.AddValue("DivisionID", mDivisionID, typeof(int));
            info.AddValue("RoleProperties", mAllowedRoleProperties, typeof(System.Collections.ArrayList));
            info.AddValue("RoleID", mRoleID, typeof(int));
            info.AddValue("BinaryToken", mBinaryToken, typeof(string));
            info.AddValue("AllCostCenters", mAllCostCenters, typeof(bool));
            info.AddValue("AssignedCostCenters", mAssignedCostCenters, typeof(List<int>));
            info.AddValue("DivisionIDs", mDivisionIDs, typeof(System.Collections.ArrayList));
        }

        /// <summary>
        /// Serializes this user with Json.NET, which by default includes every public readable
        /// property; the catch rethrows the exception unchanged, with its stack trace.
        /// </summary>
        public string WSUsrJson()
        {
            try
            {
                return JsonConvert.SerializeObject(this);
            }
            catch
            {
                throw;
            }
        }

    }
}
namespace BinarySerializer
{
    /// <summary>
    /// Round-trips an XmlDocument through a length-prefixed string. Json.NET turns the document
    /// into JSON text, and BinaryWriter stores that text with its length prefix. The two methods
    /// are exact inverses, so a change to one must be mirrored in the other.
    /// </summary>
    public static class XmlDocumentExtensions
    {
        /// <summary>
        /// Converts XMLDocument object to byte array to be sent via sockets
        /// </summary>
        /// <param name="value">XML Document object of type XMLDocument</param>
        /// <returns>Returns array of type byte[]</returns>
        public static byte[] ToXmlBinaryContent(this XmlDocument value)
        {
            using (MemoryStream memoryStream = new MemoryStream())
            {
                // leaveOpen true keeps memoryStream alive when the writer is disposed; ToArray is
                // read inside the using while both are open.
                using (BinaryWriter binWriter = new BinaryWriter(memoryStream, Encoding.UTF8, true))
                {
                    string jsonString = JsonConvert.SerializeObject(value);
                    // BinaryWriter.Write(string) emits a 7-bit encoded byte count followed by the
                    // UTF-8 bytes of the text.
                    binWriter.Write(jsonString);
                    // ToArray copies the whole stream, so the returned bytes include the length
                    // prefix.
                    return memoryStream.ToArray();
                }
            }
        }

        /// <summary>
        /// Converts byte array received on socket IO to XmlDocument
        /// </summary>
        /// <param name="array">incoming array received via socket IO of type byte[]</param>
        /// <returns>XmlDocument</returns>
        public static XmlDocument FromXmlBinaryContent(this byte[] array)
        {
            using (MemoryStream memoryStream = new MemoryStream(array))
            {
                using (BinaryReader binReader = new BinaryReader(memoryStream, Encoding.UTF8, true))
                {
                    // ReadString reads the byte count prefix and then that many UTF-8 bytes, so
                    // input not produced by ToXmlBinaryContent can throw EndOfStreamException.
                    return JsonConvert.DeserializeObject<XmlDocument>(binReader.ReadString());
                }
            }
        }


    }
}

namespace BinarySerializer
{
    /// <summary>
    /// Converters between database values and code values. With dir 0, a value from a data row
    /// becomes a typed value, and null, DBNull or unconvertible input is replaced by a fixed
    /// default. With any other dir, the value becomes SQL literal text or a number, and AllowNull
    /// chooses between the text NULL and a non-null fallback. Results are returned as object, so
    /// one call may yield a number or a string.
    /// </summary>
    public static class xNullFunctions
    {
        /// <summary>
        /// Returns text in both directions; DebuggerStepThrough makes the debugger step over this
        /// helper.
        /// </summary>
        [DebuggerStepThrough()]
        public static string sNull(object value, int dir = 0, bool AllowNull = true)
        {

            if (dir == 0)
            {
                //From Database Value (Return string)
                {
                    if (value == null)
                    {
                        return "";
                    }

                    if (value is DBNull)
                    {
                        return "";
                    }

                    try
                    {
                        // Any failure in Convert.ToString is swallowed and gives an empty string.
                        return Convert.ToString(value);
                    }
                    catch (Exception ex)
                    {
                        return "";
                    }
                }
            }
            else
            {
                //To sQL Value (Quotes the SQL)
                {
                    // Null and DBNull give the bare word NULL, or two single quotes when AllowNull
                    // is false.
                    if (value == null)
                    {
                        if (AllowNull == true)
                        {
                            return "NULL";
                        }
                        else
                        {
                            return "''";
                        }
                    }

                    if (value is DBNull)
                    {
                        if (AllowNull == true)
                        {
                            return "NULL";
                        }
                        else
                        {
                            return "''";
                        }
                    }

                    // With AllowNull true, whitespace-only text becomes NULL. With AllowNull false
                    // it falls through and becomes two quotes, because the value is trimmed inside
                    // the quotes.
                    if (string.IsNullOrEmpty(Convert.ToString(value).Trim()) == true & AllowNull == true)
                    {
                        return "NULL";
                    }

                    try
                    {
                        // Apostrophes are doubled before wrapping, so O'Neil becomes 'O''Neil';
                        // leading and trailing spaces are trimmed after the replace.
                        return "'" + Convert.ToString(value).Replace("'", "''").Trim() + "'";
                    }
                    catch (Exception ex)
                    {
                        if (AllowNull)
                        {
                            return "NULL";
                        }
                        else
                        {
                            return "''";
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Integer converter. With dir 0 it yields a boxed int, with 0 for null, DBNull,
        /// non-numeric or out-of-range input. Other dir values yield a boxed int, the string NULL,
        /// or 0 when AllowNull is false.
        /// </summary>
        [DebuggerStepThrough()]
        public static object iNull(object value, int dir = 0, bool AllowNull = true)
        {
            object functionReturnValue = null;
            if (dir == 0)
            {
                //DB to Code
                if (value == null)
                {
                    return 0;
                }
                if (value is DBNull == true)
                {
                    return 0;
                }

                if (value.IsNumeric())
                {
                    try
                    {
                        // Convert.ToInt32 rounds fractions to the nearest even number, so a double
                        // 2.5 gives 2 and 3.5 gives 4. Values beyond the Int32 range throw
                        // OverflowException and fall back to 0.
                        functionReturnValue = Convert.ToInt32(value);
                    }
                    catch (Exception ex)
                    {
                        functionReturnValue = 0;
                    }
                }
                else
                {
                    // Non-numeric input is not attempted at all and gives 0 directly.
                    return 0;
                }
            }
            else
            {
                //Code to DB
                if (value == null)
                {
                    // AllowNull decides whether a missing value becomes the text NULL or the
                    // number 0.
                    if (AllowNull == true)
                    {
                        return "NULL";
                    }
                    else
                    {
                        return 0;
                    }
                }

                if (value is DBNull == true)
                {
                    if (AllowNull == true)
                    {
                        return "NULL";
                    }
                    else
                    {
                        return 0;
                    }
                }

                if (value.IsNumeric())
                {
                    try
                    {
                        // The result is a number, not quoted text, unlike the output of sNull.
                        functionReturnValue = Convert.ToInt32(value);
                    }
                    catch (Exception ex)
                    {
                        functionReturnValue = 0;
                    }
                }
                else
                {
                    if (AllowNull)
                    {
                        return "NULL";

                    }
                    else
                    {
                        return 0;
                    }
                }
            }
            return functionReturnValue;
        }

        // Double Quotes NUll function- ONLY USE IF values are being used in CSV FILES!
        public static string dblQNull(string input)
        {
            // Wraps text in double quotes and doubles any inner ones for CSV: a"b becomes "a""b",
            // and null becomes a pair of quotes.
            return @"""" + sNull(input, 0, true).Replace(@"""", @"""""") + @"""";
        }

        /// <summary>
        /// A version of dblQNull that only applies quotes if needed.
        /// </summary>
        public static string dblQNullCond(string input)
        {
            // Quotes only when the text holds a comma, apostrophe, double quote, CR or LF; abc
            // comes back as abc, and a,b as "a,b".
            if (sNull(input, 0, true).IndexOfAny(new[] { ',', '\'', '"', '\r', '\n' }) >= 0)
            {
                return @"""" + sNull(input, 0, true).Replace(@"""", @"""""") + @"""";
            }
            else
            {
                return sNull(input, 0, true);
            }
        }

        /// <summary>
        /// Int64 converter. The dir 0 path skips the IsNumeric test and relies on Convert.ToInt64
        /// failing. Converted values are boxed longs, while the fallbacks are boxed int 0.
        /// </summary>
        [DebuggerStepThrough()]
        public static object iNull64(object value, [Optional, DefaultParameterValue(0)] int dir, [Optional, DefaultParameterValue(true)] bool AllowNull, [Optional] ref Exception ex)
        {
            object functionReturnValue = null;
            if (dir == 0)
            {
                //DB to Code
                if (value == null)
                {
                    return 0;
                }
                if (value is DBNull == true)
                {
                    return 0;
                }

                try
                {
                    // Overflow or format failure is caught and becomes 0.
                    functionReturnValue = Convert.ToInt64(value);
                }
                catch (Exception ex1)
                {
                    functionReturnValue = 0;
                }
            }
            else
            {
                //Code to DB
                if (value == null)
                {
                    if (AllowNull == true)
                    {
                        return "NULL";
                    }
                    else
                    {
                        return 0;
                    }
                }

                if (value is DBNull == true)
                {
                    if (AllowNull == true)
                    {
                        return "NULL";
                    }
                    else
                    {
                        return 0;
                    }
                }

                // The code-to-database path does test IsNumeric, so non-numeric text becomes NULL,
                // or 0 when AllowNull is false.
                if (value.IsNumeric())
                {
                    try
                    {
                        functionReturnValue = Convert.ToInt64(value);
                    }
                    catch (Exception ex1)
                    {
                        functionReturnValue = 0;
                    }
                }
                else
                {
                    if (AllowNull)
                    {
                        return "NULL";

                    }
                    else
                    {
                        return 0;
                    }
                }
            }
            return functionReturnValue;
        }

        /// <summary>
        /// Boolean converter. With dir 0 it gives a boxed bool, false for null, DBNull or
        /// unconvertible input; Convert.ToBoolean accepts True or False text and maps nonzero
        /// numbers to true. Other dir values give a number or NULL text.
        /// </summary>
        [DebuggerStepThrough()]
        public static object bNull(object value, int dir = 0, bool AllowNull = true)
        {
            object functionReturnValue = null;
            if (dir == 0)
            {
                //DB to Code
                if (value == null)
                {
                    return false;
                }
                if (value is DBNull == true)
                {
                    return false;
                }

                try
                {
                    // Any exception from Convert.ToBoolean is swallowed and gives false.
                    functionReturnValue = Convert.ToBoolean(value);
                }
                catch (Exception ex)
                {
                    functionReturnValue = false;
                }
            }
            else
            {
                //Code to DB
                if (value == null)
                {
                    if (AllowNull == true)
                    {
                        return "NULL";
                    }
                    else
                    {
                        return 0;
                    }
                }

                if (value is DBNull == true)
                {
                    if (AllowNull == true)
                    {
                        return "NULL";
                    }
                    else
                    {
                        return 0;
                    }
                }

                if (value.IsNumeric())
                {
                    try
                    {
                        // Math.Abs makes negative numbers count as set: -1 gives 1. Math.Abs of
                        // Int32.MinValue throws OverflowException, which the catch turns into 0.
                        functionReturnValue = Math.Abs(Convert.ToInt32(value));
                    }
                    catch (Exception ex)
                    {
                        functionReturnValue = 0;
                    }
                }
                else
                {
                    if (AllowNull)
                    {
                        return "NULL";

                    }
                    else
                    {
                        return 0;
                    }
                }
            }
            return functionReturnValue;
        }

        /// <summary>
        /// Date converter. With dir 0 it gives a boxed DateTime, and null, DBNull, non-date or
        /// failed input gets a fixed fallback date parsed from a literal. Other dir values give
        /// quoted SQL date text or NULL.
        /// </summary>
        [DebuggerStepThrough()]
        public static object dNull(object value, int dir = 0, bool AllowNull = true)
        {
            object functionReturnValue = null;
            if (dir == 0)
            {
                //DB to Code
                if (value == null)
                {
                    return DateTime.Parse("2000-01-01");
                }

                if (value is DBNull)
                {
                    return DateTime.Parse("2000-01-01");
                }

                // Values rejected by IsDate never reach Convert.ToDateTime.
                if (value.IsDate() == false)
                {
                    return DateTime.Parse("2000-01-01");
                }

                try
                {
                    functionReturnValue = Convert.ToDateTime(value);
                }
                catch (Exception ex)
                {
                    functionReturnValue = DateTime.Parse("2000-01-01");
                }
            }
            else
            {
                //Code to DB
                if (value == null)
                {
                    if (AllowNull == true)
                    {
                        return "NULL";
                    }
                    else
                    {
                        // The non-null fallback is the same fallback date, written in the yyyyMMdd
                        // HH:mm:ss form used below.
                        return @"'20000101 00:00:00'";
                    }
                }

                if (value is DBNull == true)
                {
                    if (AllowNull == true)
                    {
                        return "NULL";
                    }
                    else
                    {
                        return @"'20000101 00:00:00'";
                    }
                }

                if (value.IsDate() == true)
                {
                    string strOut = "";
                    DateTime tempD = Convert.ToDateTime(value);
                    // Builds yyyyMMdd HH:mm:ss with each part after the year padded by
                    // Ensure2Digits. Milliseconds are dropped, and the year is not padded.
                    strOut = tempD.Year.ToString() + Ensure2Digits(tempD.Month) + Ensure2Digits(tempD.Day) + " " + Ensure2Digits(tempD.Hour) + ":" + Ensure2Digits(tempD.Minute) + ":" + Ensure2Digits(tempD.Second);
                    return "'" + strOut + "'";
                }
                else
                {
                    if (AllowNull)
                    {
                        return "NULL";
                    }
                    else
                    {
                        return @"'20000101 00:00:00'";
                    }
                }
            }
            return functionReturnValue;
        }

        /// <summary>
        /// Pads a one-character number with a leading 0: 7 gives 07, 12 stays 12, and -5 stays -5
        /// because its text already has two characters.
        /// </summary>
        public static string Ensure2Digits(int val)
        {
            if (val.ToString().Length == 1)
            {
                return "0" + val.ToString();
            }
            else
            {
                return val.ToString();
            }
        }

        /// <summary>
        /// String form of Ensure2Digits: only text of length 1 gains a leading 0, longer text is
        /// returned unchanged, and null throws on the Length access.
        /// </summary>
        public static string Ensure2DigitsString(string val)
        {
            if (val.Length == 1)
            {
                return "0" + val.ToString();
            }
            else
            {
                return val.ToString();
            }
        }

        /// <summary>
        /// Returns the third and fourth characters of the number's text, so 1234 gives 34. Text
        /// shorter than four characters throws ArgumentOutOfRangeException.
        /// </summary>
        public static string Ensure2DigitYear(int val)
        {
            return val.ToString().Substring(2, 2);
        }

        /// <summary>
        /// Int64 converter with the same branches as iNull64. dir 0 converts with Convert.ToInt64
        /// without an IsNumeric test, and other dir values give a boxed long, the text NULL, or int
        /// 0.
        /// </summary>
        [DebuggerStepThrough()]
        public static object lNull(object value, [Optional, DefaultParameterValue(0)] int dir, [Optional, DefaultParameterValue(true)] bool AllowNull, [Optional] ref Exception ex)
        {
            object functionReturnValue = null;
            if (dir == 0)
            {
                {
                    //From Database
                    if (value == null)
                    {
                        return 0;
                    }

                    if (value is DBNull)
                    {
                        return 0;
                    }

                    try
                    {
                        functionReturnValue = Convert.ToInt64(value);
                    }
                    catch (Exception ex1)
                    {
                        functionReturnValue = 0;
                    }
                }
            }
            else
            {
                {
                    //From Code
                    if (value == null)
                    {
                        if (AllowNull == true)
                        {
                            return "NULL";
                        }
                        else
                        {
                            return 0;
                        }
                    }

                    if (value is DBNull)
                    {
                        if (AllowNull == true)
                        {
                            return "NULL";
                        }
                        else
                        {
                            return 0;
                        }
                    }

                    if (value.IsNumeric())
                    {
                        try
                        {
                            // Only values that pass IsNumeric reach this conversion; a failure
                            // still falls back to 0.
                            functionReturnValue = Convert.ToInt64(value);
                        }
                        catch (Exception ex1)
                        {
                            functionReturnValue = 0;
                        }
                    }
                    else
                    {
                        if (AllowNull == true)
                        {
                            return "NULL";
                        }
                        else
                        {
                            return 0;
                        }
                    }
                }
            }
            return functionReturnValue;
        }

        /// <summary>
        /// Decimal converter with double fallbacks. For dir 0, DBNull gives the double 0.0, and a
        /// null value goes to Convert.ToDecimal, which returns decimal zero. Unlike the other
        /// converters, it assigns OutputValue in every branch and returns once at the end.
        /// </summary>
        [DebuggerStepThrough()]
        public static object fNull(object value, [Optional, DefaultParameterValue(0)] int dir, [Optional, DefaultParameterValue(true)] bool AllowNull, [Optional] ref Exception ex)
        {
            object OutputValue = null;
            if (dir == 0)
            {
                //From Database
                if (value is DBNull)
                {
                    OutputValue = 0.0d;
                }
                else
                {
                    try
                    {
                        // Unconvertible values fall to the catch and become the double 0.0, not a
                        // decimal.
                        OutputValue = Convert.ToDecimal(value);
                    }
                    catch ( Exception e )
                    {
                        OutputValue = 0.0d;
                    }
                }
            }
            else
            {
                //From Code
                if (value is DBNull)
                {
                    // DBNull gives NULL text, or the double 0.0 when AllowNull is false.
                    if (AllowNull == true)
                    {
                        OutputValue = "NULL";
                    }
                    else
                    {
                        OutputValue = 0.0d;
                    }
                }

                else if (value.IsNumeric() == true)
                {
                    try
                    {
                        OutputValue = Convert.ToDecimal(value);
                    }
                    catch (Exception e)
                    {
                        OutputValue = 0.0d;
                    }

                }
                else
                {
                    if (AllowNull == true)
                    {
                        OutputValue = "NULL";
                    }
                    else
                    {
                        OutputValue = 0.0d;
                    }
                }
            }

            return OutputValue;
        }

        /// <summary>
        /// Converts with Convert.ToDecimal, so a successful result is a boxed decimal while every
        /// fallback is the double 0.0.
        /// </summary>
        [DebuggerStepThrough()]
        public static object dblNull(object value, [Optional, DefaultParameterValue(0)] int dir, [Optional, DefaultParameterValue(true)] bool AllowNull, [Optional] ref Exception ex)
        {
            object functionReturnValue = null;
            if (dir == 0)
            {
                //From Database
                if (value == null)
                {
                    return 0.0d;
                }

                if (value is DBNull)
                {
                    return 0.0d;
                }

                try
                {
                    // Any failure in Convert.ToDecimal, including overflow of the decimal range,
                    // gives 0.0.
                    functionReturnValue = Convert.ToDecimal(value);
                }
                catch (Exception ex1)
                {
                    functionReturnValue = 0.0d;
                }
            }
            else
            {
                //From Code
                if (value == null)
                {
                    if (AllowNull == true)
                    {
                        return "NULL";
                    }
                    else
                    {
                        return 0.0d;
                    }
                }

                if (value is DBNull)
                {
                    if (AllowNull == true)
                    {
                        return "NULL";
                    }
                    else
                    {
                        return 0.0d;
                    }
                }

                if (value.IsNumeric())
                {
                    try
                    {
                        functionReturnValue = Convert.ToDecimal(value);
                    }
                    catch (Exception ex1)
                    {
                        functionReturnValue = 0.0d;
                    }
                }
                else
                {
                    if (AllowNull == true)
                    {
                        return "NULL";
                    }
                    else
                    {
                        return 0.0d;
                    }
                }
            }
            return functionReturnValue;
        }

        /// <summary>
        /// Single-precision converter: conversions give a boxed float, and fallbacks give the
        /// double 0.0. Convert.ToSingle keeps about seven significant digits, so long numbers lose
        /// precision.
        /// </summary>
        [DebuggerStepThrough()]
        public static object sngNull(object value, [Optional, DefaultParameterValue(0)] int dir, [Optional, DefaultParameterValue(true)] bool AllowNull, [Optional] ref Exception ex)
        {
            object functionReturnValue = null;

            if (dir == 0)
            {
                //DB to Code
                if (value == null)
                {
                    return 0.0d;
                }
                if (value is DBNull == true)
                {
                    return 0.0d;
                }

                try
                {
                    functionReturnValue = Convert.ToSingle(value);
                }
                catch (Exception ex1)
                {
                    functionReturnValue = 0.0d;
                }
            }
            else
            {
                //Code to DB
                if (value == null)
                {
                    if (AllowNull == true)
                    {
                        return "NULL";
                    }
                    else
                    {
                        return 0.0d;
                    }
                }

                if (value is DBNull == true)
                {
                    if (AllowNull == true)
                    {
                        return "NULL";
                    }
                    else
                    {
                        return 0.0d;
                    }
                }

                if (value.IsNumeric())
                {
                    try
                    {
                        functionReturnValue = Convert.ToSingle(value);
                    }
                    catch (Exception ex1)
                    {
                        functionReturnValue = 0.0d;
                    }
                }
                else
                {
                    if (AllowNull)
                    {
                        return "NULL";

                    }
                    else
                    {
                        return 0.0d;
                    }
                }
            }
            return functionReturnValue;
        }

        /// <summary>
        /// Guid converter. For dir 0 it parses the value's text with the Guid constructor. DBNull,
        /// null (whose ToString throws, which the catch handles) or malformed text give Guid.Empty.
        /// Other dir values return quoted text with apostrophes doubled, without checking the Guid
        /// format.
        /// </summary>
        public static object gNull(object value, [Optional, DefaultParameterValue(0)] int dir, [Optional, DefaultParameterValue(true)] bool AllowNull, Exception ex = null)
        {
            object oNull = null;

            if (dir == 0)
            {
                //From Database
                if (value is DBNull)
                {
                    // default(Guid) is Guid.Empty, the all-zero value.
                    oNull = default(Guid);
                }
                else
                {
                    try
                    {
                        oNull = new Guid(value.ToString());
                    }
                    catch (Exception ex1)
                    {
                        oNull = default(Guid);
                    }
                }
            }
            else
            {
                //From Code
                if (value is DBNull)
                {
                    if (AllowNull == true)
                    {
                        oNull = "NULL";
                    }
                    else
                    {
                        oNull = "''";
                    }
                }
                else if ((value == null || string.IsNullOrEmpty(value.ToString())) & AllowNull == true)
                {
                    oNull = "NULL";
                }
                else
                {
                    // A null value with AllowNull false reaches this point; its ToString throws,
                    // and the catch returns two quotes. Other values become quoted text, so abc
                    // gives 'abc'.
                    try
                    {
                        oNull = "'" + value.ToString().Replace("'", "''") + "'";
                    }
                    catch (Exception ex1)
                    {
                        if (AllowNull)
                        {
                            oNull = "NULL";
                        }
                        else
                        {
                            oNull = "''";
                        }
                    }
                }
            }

            return oNull;
        }

        /// <summary>
        /// Decimal converter with the same branches as dblNull: conversions give a boxed decimal
        /// and fallbacks the double 0.0, and dir 0 has no IsNumeric test.
        /// </summary>
        [DebuggerStepThrough()]
        public static object decNull(object value, [Optional, DefaultParameterValue(0)] int dir, [Optional, DefaultParameterValue(true)] bool AllowNull, Exception ex = null)
        {
            object functionReturnValue = null;
            if (dir == 0)
            {
                //DB to Code
                if (value == null)
                {
                    return 0.0d;
                }
                if (value is DBNull == true)
                {
                    return 0.0d;
                }

                try
                {
                    functionReturnValue = Convert.ToDecimal(value);
                }
                catch (Exception ex1)
                {
                    functionReturnValue = 0.0d;
                }
            }
            else
            {
                //Code to DB
                if (value == null)
                {
                    if (AllowNull == true)
                    {
                        return "NULL";
                    }
                    else
                    {
                        return 0.0d;
                    }
                }

                if (value is DBNull == true)
                {
                    if (AllowNull == true)
                    {
                        return "NULL";
                    }
                    else
                    {
                        return 0.0d;
                    }
                }

                // For dir other than 0, non-numeric input becomes NULL text, or the double 0.0
                // when AllowNull is false.
                if (value.IsNumeric())
                {
                    try
                    {
                        functionReturnValue = Convert.ToDecimal(value);
                    }
                    catch (Exception ex1)
                    {
                        functionReturnValue = 0.0d;
                    }
                }
                else
                {
                    if (AllowNull)
                    {
                        return "NULL";

                    }
                    else
                    {
                        return 0.0d;
                    }
                }
            }
            return functionReturnValue;
        }
    }
}
