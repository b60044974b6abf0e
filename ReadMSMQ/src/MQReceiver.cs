/*
 * Reads string messages from a queue on its own background thread and hands each one to
 * ReceiveMessage subscribers, reporting exceptions through ReceiveErrorMess. Connect stops any
 * running reader by setting StopReceiving1 and joining its thread, points the queue at a direct
 * TCP format name, checks CanRead and starts Receive on a new background thread. Receive walks the
 * queue with a message enumerator, raising the event for each message and then removing it, until
 * StopReceiving1 is set. Handlers run on the receive thread while it holds a lock on a static
 * object that every instance shares.
 */
using System;
using System.Data;
using System.Threading;
using System.Collections;
using System.Web;
using System.Windows.Forms;
using System.Messaging;
using System.Net;
using System.Net.Sockets;
using System.Runtime.CompilerServices;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace ReadMSMQ
{
    public class MQReceiver
    {
        /// <summary>
        /// Backing delegate for ReceiveMessage; Receive calls it directly after a null check, so
        /// with no subscriber a message is removed without being passed anywhere.
        /// </summary>
        private ReceiveMessageEventHandler OnReceiveMessageEvent;
        public delegate void ReceiveMessageEventHandler(string sMessage);

        private ReceiveErrorMessEventHandler OnReceiveErrorMessEvent;
        public delegate void ReceiveErrorMessEventHandler(Exception MyException);


        /// <summary>
        /// Setting this to true ends Receive's loop after its current pass, which can take up to
        /// about a second while MoveNext waits; Connect sets it, and Receive resets it to false
        /// when it starts.
        /// </summary>
        public bool StopReceiving1;

        private System.Messaging.MessageQueue mqOrdersFromWS;
        private Thread m_ReceiveThread;  // the thread currently running Receive
        private bool m_IsWorking;  //(if true, queue is receiving requests via messages)
        private string sMyIP;  // the IP of this machine
        private static ArrayList __ENCList = new ArrayList();
        /// <summary>
        /// Static, so the lock in Receive is shared by all MQReceiver instances in the process:
        /// only one receive pass of any instance runs at a time.
        /// </summary>
        private static ArrayList _SyncObj = new ArrayList();

        public MQReceiver()
        {
            __ENCList.Add(new WeakReference(this));
            StopReceiving1 = false;
            // The queue has no path until Connect sets one.
            mqOrdersFromWS = new System.Messaging.MessageQueue();
        }

        public event ReceiveMessageEventHandler ReceiveMessage
        {
            // Synchronized add and remove lock the instance, so handlers added or removed from
            // several threads at once are not lost.
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                OnReceiveMessageEvent = (ReceiveMessageEventHandler)System.Delegate.Combine(OnReceiveMessageEvent, value);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                OnReceiveMessageEvent = (ReceiveMessageEventHandler)System.Delegate.Remove(OnReceiveMessageEvent, value);
            }
        }

        public event ReceiveErrorMessEventHandler ReceiveErrorMess
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                OnReceiveErrorMessEvent = (ReceiveErrorMessEventHandler)System.Delegate.Combine(OnReceiveErrorMessEvent, value);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                OnReceiveErrorMessEvent = (ReceiveErrorMessEventHandler)System.Delegate.Remove(OnReceiveErrorMessEvent, value);
            }
        }

        public bool IsWorking
        {
            get
            {
                return m_IsWorking;
            }
        }

        /// <summary>
        /// Asks the queue each time and overwrites m_IsWorking with the answer, so reading this
        /// property also changes what IsWorking reports.
        /// </summary>
        public bool CanRead
        {
            get
            {
                m_IsWorking = mqOrdersFromWS.CanRead;
                return m_IsWorking;
            }
        }

        /// <summary>
        /// Returns true once the reader thread has started. If the queue cannot be read it shows a
        /// message box and raises nothing; if any step throws it raises ReceiveErrorMess; both
        /// return false.
        /// </summary>
        public bool Connect(string MSMQServerIP, string MSMQPath)
        {
            //first of all stop listening
            StopReceiving1 = true;
            // ... if thread goes away...
            Thread.Sleep(200);
            // The join is skipped when Connect runs on the receive thread itself, for example from
            // a handler, because a thread joining itself would block forever; otherwise Connect
            // waits with no timeout until the old loop finishes its pass.
            if (m_ReceiveThread != null && m_ReceiveThread != Thread.CurrentThread)
                m_ReceiveThread.Join();
            try
            {
                //read this machine's IP:
                var MyIPHostAddr = Dns.GetHostEntry(Dns.GetHostName());
                // An empty address list throws here and ends in the catch below, which returns
                // false.
                sMyIP = MyIPHostAddr.AddressList[0].ToString();

                mqOrdersFromWS.Path = @"FormatName:DIRECT=TCP:" + MSMQServerIP + MSMQPath;
                m_IsWorking = mqOrdersFromWS.CanRead;
                if (!m_IsWorking)
                {
                    Interaction.MsgBox("Cannot read from queue");
                    return false;
                }
                m_ReceiveThread = new Thread(Receive);
                m_ReceiveThread.IsBackground = true;
                m_ReceiveThread.Start();
                return true;
            }
            catch (Exception exc)
            {
                m_IsWorking = false;
                if (OnReceiveErrorMessEvent != null)
                    OnReceiveErrorMessEvent(exc);
                return false;
            }
        }

        void Receive()
        {
            short PauseCounter = 0;
            var Fmt = new System.Messaging.XmlMessageFormatter(new[] { "System.String" });
            var message = new System.Messaging.Message();
            mqOrdersFromWS.Formatter = Fmt;
            var MsgEnum = mqOrdersFromWS.GetMessageEnumerator2();
            MsgEnum.Reset();
            StopReceiving1 = false;
            // After a message is handled and removed, RemoveCurrent leaves the cursor on the next
            // message, so the next pass reads Current directly; calling MoveNext there would step
            // over that message.
            bool bFirstReadDone = false;
            // keep receiving until you receive a stop signal
            while (!StopReceiving1)
            {
                try
                {
                    bool MessageReceived;
                    lock (_SyncObj.SyncRoot)
                    {
                        if (bFirstReadDone)
                        {
                            bFirstReadDone = false;
                            message = MsgEnum.Current;
                            MessageReceived = true;
                        }
                        else if (MsgEnum.MoveNext(new TimeSpan(0, 0, 1)))
                        {
                            message = MsgEnum.Current;
                            MessageReceived = true;
                        }
                        else
                        {
                            MessageReceived = false;
                        }
                        if (MessageReceived)
                        {
                            try
                            {
                                string sReceivedMSG = Conversions.ToString(message.Body);
                                if (OnReceiveMessageEvent != null)
                                    OnReceiveMessageEvent(sReceivedMSG);
                                // Removal comes only after the handler returns; if the body
                                // conversion or the handler throws, the message stays in the
                                // queue, the next MoveNext moves past it, and it is read again
                                // only after a Reset.
                                MsgEnum.RemoveCurrent();
                                bFirstReadDone = true;
                            }
                            catch (Exception exc2)
                            {
                                if (OnReceiveErrorMessEvent != null)
                                    OnReceiveErrorMessEvent(exc2);
                            }
                        }
                    } // SyncLock
                }
                catch (MessageQueueException exc)
                {
                    // A timeout resets the cursor to the start of the queue, so messages skipped
                    // earlier are seen again.
                    if (exc.MessageQueueErrorCode == MessageQueueErrorCode.IOTimeout)
                        // inactivity, reset the loop
                        MsgEnum.Reset();
                    else
                    {
                        if (OnReceiveErrorMessEvent != null)
                            OnReceiveErrorMessEvent(exc);
                    }
                }
                catch (Exception exc)
                {
                    if (OnReceiveErrorMessEvent != null)
                        OnReceiveErrorMessEvent(exc);
                }
                // allow other threads if we haven't for a while
                PauseCounter = (short)(PauseCounter + 1);
                if (PauseCounter % 50 == 0)
                {
                    PauseCounter = 0;
                    Thread.Sleep(1);
                }
            }
            // Cleared only when the loop ends.
            m_IsWorking = false;
        }
    }
}
