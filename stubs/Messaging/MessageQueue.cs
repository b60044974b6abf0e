// Stand-in for MSMQ's System.Messaging: the members ReadMSMQ calls, plus Send for a queue's writer.
// Each queue is a folder on this machine (under the temp folder, "msmq/<queue name>"); each message is a
// file holding its XML-serialised body, taken in name order, so another process can write to a queue
// by dropping a file such as <?xml version="1.0"?><string>C|A123</string> into the folder.
using System.IO;
using System.Linq;
using System.Text;
using System.Threading;
using System.Xml.Serialization;

namespace System.Messaging
{
    public enum MessageQueueErrorCode { IOTimeout = -1072824293 }

    public class MessageQueueException : Exception
    {
        public MessageQueueException(MessageQueueErrorCode code) : base(code.ToString()) { MessageQueueErrorCode = code; }
        public MessageQueueErrorCode MessageQueueErrorCode { get; }
    }

    public interface IMessageFormatter
    {
        object Read(Message message);
        void Write(Message message, object obj);
    }

    public class XmlMessageFormatter : IMessageFormatter
    {
        /// <summary>
        /// The target type names are ignored: Read always deserialises a string, unlike
        /// System.Messaging, which reads the body as one of the given types.
        /// </summary>
        public XmlMessageFormatter(string[] targetTypeNames) { }

        public object Read(Message message)
        {
            using (var reader = new StringReader(message.Text))
                return new XmlSerializer(typeof(string)).Deserialize(reader);
        }

        public void Write(Message message, object obj)
        {
            var writer = new StringWriter();
            new XmlSerializer(obj.GetType()).Serialize(writer, obj);
            message.Text = writer.ToString();
        }
    }

    public class Message
    {
        internal string Text;
        internal IMessageFormatter Formatter;
        public object Body => Formatter.Read(this);
    }

    public class MessageQueue
    {
        private static long s_Sent;
        public string Path { get; set; }
        public IMessageFormatter Formatter { get; set; } = new XmlMessageFormatter(new[] { "System.String" });

        internal string Folder
        {
            get
            {
                // Only the text after the last separator is kept, so the host in a DIRECT=TCP
                // format name is ignored and every queue is local, unlike System.Messaging, which
                // reaches the named machine.
                string name = Path.Substring(Path.LastIndexOfAny(new[] { '\\', '/', ':' }) + 1);
                string folder = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "msmq", name.ToLowerInvariant());
                Directory.CreateDirectory(folder);
                return folder;
            }
        }

        /// <summary>
        /// True for any non-null Path, since Folder creates the folder; System.Messaging instead
        /// reports whether the queue can be read.
        /// </summary>
        public bool CanRead => Path != null && Folder != null;

        public void Send(object obj)
        {
            var message = new Message();
            Formatter.Write(message, obj);
            string file = System.IO.Path.Combine(Folder, DateTime.UtcNow.Ticks.ToString("D19") + "-" + Interlocked.Increment(ref s_Sent).ToString("D6") + ".xml");
            File.WriteAllText(file + ".tmp", message.Text, Encoding.UTF8);
            File.Move(file + ".tmp", file);
        }

        public MessageEnumerator GetMessageEnumerator2() => new MessageEnumerator(this);
    }

    public class MessageEnumerator
    {
        private readonly MessageQueue m_Queue;
        private string m_Current;

        internal MessageEnumerator(MessageQueue queue) { m_Queue = queue; }

        private string NextAfter(string file) =>
            Directory.GetFiles(m_Queue.Folder, "*.xml").OrderBy(f => f, StringComparer.Ordinal)
                .FirstOrDefault(f => file == null || string.CompareOrdinal(f, file) > 0);

        public void Reset() { m_Current = null; }

        public bool MoveNext(TimeSpan timeout)
        {
            DateTime until = DateTime.UtcNow + timeout;
            while (true)
            {
                string next = NextAfter(m_Current);
                if (next != null) { m_Current = next; return true; }
                if (DateTime.UtcNow >= until) return false;
                Thread.Sleep(50);
            }
        }

        public Message Current
        {
            get
            {
                if (m_Current == null || !File.Exists(m_Current)) throw new MessageQueueException(MessageQueueErrorCode.IOTimeout);
                return new Message { Text = File.ReadAllText(m_Current), Formatter = m_Queue.Formatter };
            }
        }

        // Removes the current message; the cursor moves on to the next one, if there is one.
        public Message RemoveCurrent()
        {
            Message message = Current;
            string removed = m_Current;
            File.Delete(removed);
            m_Current = NextAfter(removed);
            return message;
        }
    }
}
