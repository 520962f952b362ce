// STAND-IN for the HSCF communication library of the home-automation server, which cannot be had.
// It holds only the members garvaTro calls, plus the Channel that carries them: each call on a
// service proxy is serialized (method name and arguments) and sent over TCP to the other side,
// which invokes it on its target object and sends the result back. Calls go both ways on one
// connection, so the server can call the plug-in object handed to CreateClient.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net.Sockets;
using System.Reflection;
using System.Runtime.Remoting.Messaging;
using System.Runtime.Remoting.Proxies;
using System.Runtime.Serialization.Formatters.Binary;
using System.Threading;
using HSCF.Communication.Scs.Communication;
using HSCF.Communication.Scs.Communication.EndPoints.Tcp;

namespace HSCF.Communication.Scs.Communication
{
    public enum CommunicationStates { Disconnected, Connected }

    /// <summary>One request or reply on the wire.</summary>
    [Serializable]
    public class Message
    {
        public int Id;
        public bool IsReply;
        public string Method;
        public object[] Args;
        public object Result;
        public string Error;
    }

    /// <summary>
    /// Two-way call channel over one TCP connection. Incoming requests run on pool threads against
    /// Target; outgoing calls wait for the reply with the same Id.
    /// </summary>
    public class Channel
    {
        private readonly TcpClient tcp;
        private readonly Stream stream;
        private readonly object writeLock = new object();
        private readonly Dictionary<int, Message> replies = new Dictionary<int, Message>();
        private int nextId;
        public object Target;
        public CommunicationStates State = CommunicationStates.Connected;
        public event EventHandler Closed;
        public static int CallTimeoutMs = 600000;

        public Channel(TcpClient tcp, object target)
        {
            this.tcp = tcp;
            stream = tcp.GetStream();
            Target = target;
            new Thread(ReadLoop) { IsBackground = true, Name = "HSCF reader" }.Start();
        }

        private void Send(Message m)
        {
            var ms = new MemoryStream();
            new BinaryFormatter().Serialize(ms, m);
            lock (writeLock)
            {
                stream.Write(BitConverter.GetBytes((int)ms.Length), 0, 4);
                stream.Write(ms.GetBuffer(), 0, (int)ms.Length);
                stream.Flush();
            }
        }

        private static byte[] ReadExactly(Stream s, int count)
        {
            var buf = new byte[count];
            int got = 0;
            while (got < count)
            {
                int n = s.Read(buf, got, count - got);
                if (n <= 0) throw new EndOfStreamException();
                got += n;
            }
            return buf;
        }

        private void ReadLoop()
        {
            try
            {
                while (true)
                {
                    int len = BitConverter.ToInt32(ReadExactly(stream, 4), 0);
                    var m = (Message)new BinaryFormatter().Deserialize(new MemoryStream(ReadExactly(stream, len)));
                    if (m.IsReply)
                        lock (replies) { replies[m.Id] = m; Monitor.PulseAll(replies); }
                    else
                        ThreadPool.QueueUserWorkItem(_ => Dispatch(m));
                }
            }
            catch (Exception) { }
            Close();
        }

        private void Dispatch(Message m)
        {
            var reply = new Message { Id = m.Id, IsReply = true };
            try
            {
                var args = m.Args ?? new object[0];
                var method = Target.GetType().GetMethods(BindingFlags.Public | BindingFlags.Instance)
                    .FirstOrDefault(x => x.Name == m.Method && x.GetParameters().Length == args.Length);
                if (method == null) throw new MissingMethodException(Target.GetType().Name, m.Method);
                reply.Result = method.Invoke(Target, args);
            }
            catch (TargetInvocationException ex) { reply.Error = ex.InnerException.Message; }
            catch (Exception ex) { reply.Error = ex.Message; }
            try { Send(reply); } catch (Exception) { Close(); }
        }

        /// <summary>Sends a call and waits for its reply; a remote error is thrown here.</summary>
        public object Call(string method, object[] args)
        {
            if (State != CommunicationStates.Connected) throw new CommunicationException("Client is not connected to the server.");
            var m = new Message { Id = Interlocked.Increment(ref nextId), Method = method, Args = args };
            Send(m);
            var deadline = DateTime.Now.AddMilliseconds(CallTimeoutMs);
            Message reply;
            lock (replies)
            {
                while (!replies.TryGetValue(m.Id, out reply))
                {
                    if (State != CommunicationStates.Connected) throw new CommunicationException("Connection was closed while waiting for " + method + ".");
                    if (DateTime.Now > deadline) throw new TimeoutException("Timeout occurred.");
                    Monitor.Wait(replies, 200);
                }
                replies.Remove(m.Id);
            }
            if (reply.Error != null) throw new CommunicationException(reply.Error);
            return reply.Result;
        }

        public void Close()
        {
            lock (replies)
            {
                if (State == CommunicationStates.Disconnected) return;
                State = CommunicationStates.Disconnected;
                Monitor.PulseAll(replies);
            }
            try { tcp.Close(); } catch (Exception) { }
            Closed?.Invoke(this, EventArgs.Empty);
        }
    }

    public class CommunicationException : Exception
    {
        public CommunicationException(string message) : base(message) { }
    }
}

namespace HSCF.Communication.Scs.Communication.EndPoints.Tcp
{
    public class ScsTcpEndPoint
    {
        public string IpAddress { get; }
        public int TcpPort { get; }

        public ScsTcpEndPoint(string ipAddress, int port)
        {
            IpAddress = ipAddress;
            TcpPort = port;
        }
    }
}

namespace HSCF.Communication.ScsServices.Service
{
    /// <summary>Base of an object that the other side of a channel may call.</summary>
    public class ScsService : MarshalByRefObject { }
}

namespace HSCF.Communication.ScsServices.Client
{
    public interface IScsServiceClient<T> : IDisposable where T : class
    {
        CommunicationStates CommunicationState { get; }
        T ServiceProxy { get; }
        event EventHandler Disconnected;
        void Connect();
        void Disconnect();
    }

    public static class ScsServiceClientBuilder
    {
        public static IScsServiceClient<T> CreateClient<T>(ScsTcpEndPoint endpoint, object clientObject) where T : class
        {
            return new ScsServiceClient<T>(endpoint, clientObject);
        }
    }

    internal abstract class ServiceClientBase
    {
        internal abstract object Call(string method, object[] args);
    }

    internal class ScsServiceClient<T> : ServiceClientBase, IScsServiceClient<T> where T : class
    {
        private readonly ScsTcpEndPoint endpoint;
        private readonly object clientObject;
        private Channel channel;

        public event EventHandler Disconnected;

        public ScsServiceClient(ScsTcpEndPoint endpoint, object clientObject)
        {
            this.endpoint = endpoint;
            this.clientObject = clientObject;
        }

        public CommunicationStates CommunicationState => channel == null ? CommunicationStates.Disconnected : channel.State;

        public T ServiceProxy => (T)new CallProxy(typeof(T), this).GetTransparentProxy();

        /// <summary>Opens the connection and names the service interface it is for.</summary>
        public void Connect()
        {
            var tcp = new TcpClient();
            tcp.Connect(endpoint.IpAddress, endpoint.TcpPort);
            channel = new Channel(tcp, clientObject);
            channel.Closed += (s, e) => Disconnected?.Invoke(this, EventArgs.Empty);
            channel.Call("Hello", new object[] { typeof(T).Name });
        }

        public void Disconnect() => channel?.Close();

        public void Dispose() => Disconnect();

        internal override object Call(string method, object[] args)
        {
            if (channel == null) throw new CommunicationException("Client is not connected to the server.");
            return channel.Call(method, args);
        }
    }

    /// <summary>Turns each call on the service interface into a Channel call.</summary>
    internal class CallProxy : RealProxy
    {
        private readonly ServiceClientBase client;

        public CallProxy(Type type, ServiceClientBase client) : base(type) { this.client = client; }

        public override IMessage Invoke(IMessage msg)
        {
            var call = (IMethodCallMessage)msg;
            try
            {
                object result = client.Call(call.MethodName, call.Args);
                return new ReturnMessage(result, null, 0, call.LogicalCallContext, call);
            }
            catch (Exception ex)
            {
                return new ReturnMessage(ex, call);
            }
        }
    }
}
