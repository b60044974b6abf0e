/*
 * Wraps one Ipport TCP client connection and republishes its callbacks as this class's own events,
 * each tagged with the ReceiverType given at connect time so that a host using several instances
 * can tell the streams apart. ConnectToServer creates the component on first use, which makes the
 * IpConnect setter attach the six handlers, then sets keep-alive and the buffer sizes and
 * connects. The outcome arrives through the component's OnConnected, where a positive status
 * becomes Disconnected. Send and DisConnect call the component directly and log failures through
 * Module1.ErrorLog, and Send maps its exceptions to OnNOTReadyToSend or Disconnected. The
 * buffer-size and BytesSent properties need ConnectToServer to have run first.
 */
using System;
using System.Runtime.CompilerServices;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;


namespace TcpClientConnector
{
    public class IPWorkConnect
    {
        /// <summary>
        /// StatusCode is the component's status, passed through as given; IpConnect_OnConnected
        /// raises this only when it is zero or less.
        /// </summary>
        public delegate void OnConnectedEventHandler(string Description, int StatusCode, ReceiverType ConnType);

        /// <summary>
        /// Private field-like events that hold the handlers added through the public events below;
        /// the class raises them with ?.Invoke, so with no subscriber nothing is called.
        /// </summary>
        private event OnConnectedEventHandler OnConnectedEvent;

        public delegate void DisconnectedEventHandler(int ErrorCode, string ErrorMsg, ReceiverType ConnType);

        private event DisconnectedEventHandler DisconnectedEvent;

        public delegate void OnDataInEventHandler(byte[] Data, ReceiverType ConnType);

        private event OnDataInEventHandler OnDataInEvent;

        public delegate void OnErrorEventHandler(int ErrorCode, string Description, ReceiverType ConnType);

        private event OnErrorEventHandler OnErrorEvent;

        public delegate void OnConnectionStatusEventHandler(string ConnectionEvent, string Description, string StatusCode, ReceiverType ConnType);

        private event OnConnectionStatusEventHandler OnConnectionStatusEvent;

        public delegate void OnReadyToSendEventHandler();

        private event OnReadyToSendEventHandler OnReadyToSendEvent;

        public delegate void OnNOTReadyToSendEventHandler();

        private event OnNOTReadyToSendEventHandler OnNOTReadyToSendEvent;

        #region "No MyEvent" 

        /// <summary>
        /// Synchronized accessors lock the instance, so adding or removing handlers from several
        /// threads at once loses none.
        /// </summary>
        public event OnConnectedEventHandler OnConnected
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                OnConnectedEvent = (OnConnectedEventHandler)System.Delegate.Combine(OnConnectedEvent, value);
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                OnConnectedEvent = (OnConnectedEventHandler)System.Delegate.Remove(OnConnectedEvent, value);
            }
        }

        public event DisconnectedEventHandler Disconnected
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                DisconnectedEvent = (DisconnectedEventHandler)System.Delegate.Combine(DisconnectedEvent, value);
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                DisconnectedEvent = (DisconnectedEventHandler)System.Delegate.Remove(DisconnectedEvent, value);
            }
        }

        public event OnDataInEventHandler OnDataIn
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                OnDataInEvent = (OnDataInEventHandler)System.Delegate.Combine(OnDataInEvent, value);
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                OnDataInEvent = (OnDataInEventHandler)System.Delegate.Remove(OnDataInEvent, value);
            }
        }

        public event OnErrorEventHandler OnError
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                OnErrorEvent = (OnErrorEventHandler)System.Delegate.Combine(OnErrorEvent, value);
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                OnErrorEvent = (OnErrorEventHandler)System.Delegate.Remove(OnErrorEvent, value);
            }
        }

        public event OnConnectionStatusEventHandler OnConnectionStatus
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                OnConnectionStatusEvent = (OnConnectionStatusEventHandler)System.Delegate.Combine(OnConnectionStatusEvent, value);
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                OnConnectionStatusEvent = (OnConnectionStatusEventHandler)System.Delegate.Remove(OnConnectionStatusEvent, value);
            }
        } 
        #endregion

        public event OnReadyToSendEventHandler OnReadyToSend
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                OnReadyToSendEvent = (OnReadyToSendEventHandler)System.Delegate.Combine(OnReadyToSendEvent, value);
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                OnReadyToSendEvent = (OnReadyToSendEventHandler)System.Delegate.Remove(OnReadyToSendEvent, value);
            }
        }

        public event OnNOTReadyToSendEventHandler OnNOTReadyToSend
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                OnNOTReadyToSendEvent = (OnNOTReadyToSendEventHandler)System.Delegate.Combine(OnNOTReadyToSendEvent, value);
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                OnNOTReadyToSendEvent = (OnNOTReadyToSendEventHandler)System.Delegate.Remove(OnNOTReadyToSendEvent, value);
            }
        }

        nsoftware.IPWorks.Ipport _IpConnect;

        /// <summary>
        /// The setter detaches every handler from the old component before attaching them to the
        /// new one, so replacing it never leaves handlers on two components or attaches them twice.
        /// ConnectToServer assigns it only while it is null.
        /// </summary>
        private nsoftware.IPWorks.Ipport IpConnect
        {
            get { return _IpConnect; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_IpConnect != null)
                {
                    _IpConnect.OnReadyToSend -= IpConnect_OnReadyToSend;
                    _IpConnect.OnError -= IpConnect_OnError;
                    _IpConnect.OnDisconnected -= IpConnect_OnDisconnected;
                    _IpConnect.OnDataIn -= IpConnect_OnDataIn;
                    _IpConnect.OnConnectionStatus -= IpConnect_OnConnectionStatus;
                    _IpConnect.OnConnected -= IpConnect_OnConnected;
                }

                _IpConnect = value;
                if (_IpConnect != null)
                {
                    _IpConnect.OnReadyToSend += IpConnect_OnReadyToSend;
                    _IpConnect.OnError += IpConnect_OnError;
                    _IpConnect.OnDisconnected += IpConnect_OnDisconnected;
                    _IpConnect.OnDataIn += IpConnect_OnDataIn;
                    _IpConnect.OnConnectionStatus += IpConnect_OnConnectionStatus;
                    _IpConnect.OnConnected += IpConnect_OnConnected;
                }
            }
        }

        /// <summary>
        /// Config with a bare name reads the setting back as a string, which ToInteger parses:
        /// after ConnectToServer, "20971520" gives 20971520. Before the first connect IpConnect is
        /// null and this throws.
        /// </summary>
        public int InBufferSize
        {
            get
            {
                return Conversions.ToInteger(IpConnect.Config("InBufferSize"));
            }
        }

        public int OutBufferSize
        {
            get { return Conversions.ToInteger(IpConnect.Config("OutBufferSize")); }
        }

        public int MaxLineLength
        {
            get { return Conversions.ToInteger(IpConnect.Config("MaxLineLength")); }
        }

        /// <summary>
        /// The catch turns any failure, including a null IpConnect before the first connect, into
        /// false.
        /// </summary>
        public bool IsConnected
        {
            get
            {
                bool retValue;
                try
                {
                    retValue = IpConnect.Connected;
                }
                catch (Exception ex)
                {
                    retValue = false;
                }

                return retValue;
            }
        }

        public int BytesSent
        {
            get { return IpConnect.BytesSent; }
        }

        /// <summary>
        /// Set on every ConnectToServer call and passed with every event, including those raised
        /// for later connects.
        /// </summary>
        ReceiverType ConnType;

        public enum ReceiverType
        {
            Normal,
            Bcast
        }

        /// <summary>
        /// Returns true once the component's Connect returns without an exception. A failure that
        /// the component reports through its OnConnected event arrives as Disconnected, while this
        /// still returns true.
        /// </summary>
        public bool ConnectToServer(string ServerIP, int ProtNum, ReceiverType RT)
        {
            try
            {
                ConnType = RT;
                // The component is created once and reused on later calls, keeping its handlers
                // attached.
                if (IpConnect == null)
                    IpConnect = new nsoftware.IPWorks.Ipport();

                IpConnect.KeepAlive = true;
                IpConnect.RuntimeLicense =
                    "YOUR_IPWORKS_RUNTIME_LICENSE";
                // Set on every call, before Connect: 20971520 bytes is 20 × 1024 × 1024.
                IpConnect.Config("InBufferSize=20971520");
                IpConnect.Config("OutBufferSize=20971520");

                IpConnect.Connect(ServerIP, ProtNum);

                return true;
            }
            catch (Exception ex)
            {
                // The stack trace is logged as the first argument; no event is raised and the
                // method returns false.
                Module1.ErrorLog(ex.StackTrace, ex.ToString());
            }

            return false;
        }

        /// <summary>
        /// Raises no event itself, and a failure, such as a null IpConnect, is only logged.
        /// </summary>
        public void DisConnect()
        {
            try
            {
                IpConnect.Disconnect();
            }
            catch (Exception ex)
            {
                Module1.ErrorLog("TcpConnect -> DisConnect1 ->", ex.ToString());
            }
        }

        /// <summary>
        /// True when the component's Send returned. False when the component reports no connection,
        /// which is only logged, or when Send threw, which also raises an event.
        /// </summary>
        public bool Send(byte[] DataToSend)
        {
            try
            {
                if (!(IpConnect.Connected))
                {
                    Module1.ErrorLog("IPWork-Send", "Server not connected.");
                    return false;
                }

                IpConnect.Send(DataToSend);

                return true;
            }
            catch (nsoftware.IPWorks.IPWorksIpdaemonException ex)
            {
                int errCode = ex.Code;

                switch (errCode)
                {
                    // Code 135 raises only OnNOTReadyToSend: it is not logged and raises no
                    // Disconnected.
                    case 135:
                        {
                            OnNOTReadyToSendEvent?.Invoke();
                            break;
                        }

                    default:
                        {
                            // Any other code raises Disconnected with ErrorCode 0 whatever ex.Code
                            // held, then logs it.
                            DisconnectedEvent?.Invoke(0, ex.Message, ConnType);
                            Module1.ErrorLog(ex.StackTrace, ex.ToString());
                            break;
                        }
                }
            }
            catch (Exception ex)
            {
                // Other exceptions take the same path, including the NullReferenceException thrown
                // when ConnectToServer has never run.
                DisconnectedEvent?.Invoke(0, ex.Message, ConnType);
                Module1.ErrorLog(ex.StackTrace, ex.ToString());
            }

            return false;
        }

        /// <summary>
        /// A positive StatusCode counts as a failed connect and raises Disconnected with that code
        /// and description; a status of 0 raises OnConnected.
        /// </summary>
        private void IpConnect_OnConnected(object sender, nsoftware.IPWorks.IpportConnectedEventArgs e)
        {
            try
            {
                if (e.StatusCode > 0)
                {
                    DisconnectedEvent?.Invoke(e.StatusCode, e.Description, ConnType);
                }
                else
                {
                    OnConnectedEvent?.Invoke(e.Description, e.StatusCode, ConnType);
                }
            }
            catch (Exception ex)
            {
                // Exceptions from subscribers are logged here and do not reach the component.
                Module1.ErrorLog(ex.StackTrace, ex.ToString());
            }
        }

        private void IpConnect_OnConnectionStatus(object sender, nsoftware.IPWorks.IpportConnectionStatusEventArgs e)
        {
            try
            {
                // StatusCode becomes a string for this event, unlike the int it is in the others.
                OnConnectionStatusEvent?.Invoke(e.ConnectionEvent, e.Description, e.StatusCode.ToString(), ConnType);
            }
            catch (Exception ex)
            {
                Module1.ErrorLog(ex.StackTrace, ex.ToString());
            }
        }

        private void IpConnect_OnDataIn(object sender, nsoftware.IPWorks.IpportDataInEventArgs e)
        {
            try
            {
                // The received bytes go to subscribers exactly as the component delivered them.
                OnDataInEvent?.Invoke(e.TextB, ConnType);
            }
            catch (Exception ex)
            {
                Module1.ErrorLog(ex.StackTrace, ex.ToString());
            }
        }

        private void IpConnect_OnDisconnected(object sender, nsoftware.IPWorks.IpportDisconnectedEventArgs e)
        {
            try
            {
                DisconnectedEvent?.Invoke(e.StatusCode, e.Description, ConnType);
            }
            catch (Exception ex)
            {
                Module1.ErrorLog(ex.StackTrace, ex.ToString());
            }
        }

        private void IpConnect_OnError(object sender, nsoftware.IPWorks.IpportErrorEventArgs e)
        {
            // Has no try/catch, unlike the other handlers, so an exception from a subscriber goes
            // back to the component.
            OnErrorEvent?.Invoke(e.ErrorCode, e.Description, ConnType);
        }

        private void IpConnect_OnReadyToSend(object sender, nsoftware.IPWorks.IpportReadyToSendEventArgs e)
        {
            OnReadyToSendEvent?.Invoke();
        }
    }
}
