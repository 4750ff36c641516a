using System;
using System.Reflection;
using System.Threading;
using Microsoft;
using Microsoft.Win32;

namespace MonitorRegistry
{
    /// <summary>
    /// Summary description for MonitorKey.
    /// </summary>
    public class MonitorKey
    {
        public virtual event EventHandler KeyChanged;

        /// <summary>
        /// Constructor for MonitorKey, this will only monitor
        /// a subkey's lastwrite time.
        /// </summary>
        /// <param name="key"></param>
        public MonitorKey(string key, RegistryKey rootkey)
        {
            this.m_SubKey = key;
            this.m_RootKey = rootkey;
        }

        // Start Continuous monitoring
        public void StartLoop() 
        {
            // Never returns; a failing notify call (as for a subkey that does not exist yet) is
            // retried a second later.
            while (true)
                if (!this.WaitForChange())
                    Thread.Sleep(1000);
        }

        // Does a single call to RegNotifyChangeKeyValue and waits until a key is changed.
        private bool WaitForChange()
        {
            int result;
            FieldInfo field;
            IntPtr keyHandle;

            // Create an autoreset event to wait for the key to change.
            AutoResetEvent notifyEvent = new AutoResetEvent(false);

            // Open the subkey for reading...  note this doesn't make sense;
            // but RegNotifyChangeKeyValue requires a KEY_QUERY_VALUE
            // to be passed in with the hkey.  Why this is needed...god only knows.
            RegistryKey tmp;
            // Reopened on every wait, so a missing subkey yields null here.
            tmp = this.m_RootKey.OpenSubKey(this.m_SubKey, false);

            // Get a IntPtr to the hkey to pass in
            // RegistryKey exposes no public native handle, so the private field is read by
            // reflection.
            field = typeof(RegistryKey).GetField("hkey", BindingFlags.Instance | BindingFlags.NonPublic);
            // The field holds a SafeRegistryHandle; where there is no such field, key or handle, a
            // zero IntPtr is passed instead.
            keyHandle = ((tmp == null ? null : field?.GetValue(tmp)) as System.Runtime.InteropServices.SafeHandle)?.DangerousGetHandle() ?? IntPtr.Zero;

            // Watches the whole subtree for name, attribute, value and security changes,
            // signalling the event asynchronously.
            result = NativeMethods.RegNotifyChangeKeyValue(
                keyHandle,
                true,
                NativeMethods.NotifyFilterFlags.REG_NOTIFY_CHANGE_NAME |
                NativeMethods.NotifyFilterFlags.REG_NOTIFY_CHANGE_ATTRIBUTES |
                NativeMethods.NotifyFilterFlags.REG_NOTIFY_CHANGE_LAST_SET |
                NativeMethods.NotifyFilterFlags.REG_NOTIFY_CHANGE_SECURITY,
                notifyEvent.Handle,
                true);

            if (result == 0)
            {
                // Blocks the calling thread until the event is signalled; there is no timeout.
                notifyEvent.WaitOne();
                notifyEvent.Close();
                // Closed once the change is seen: under Mono a key left open keeps its first
                // reading for every later open of it in this process, and closing it drops every
                // open handle to that key, so readers of the same root take the same lock.
                lock (this.m_RootKey)
                    tmp?.Close();

                // Read once into a local, so a handler removed concurrently may still be invoked.
                EventHandler handler = this.KeyChanged;
                if (handler != null)
                {
                    // Trigger the Event
                    handler(this, new EventArgs());
                }
                return (true);

            }
            else
            {
                // A nonzero result is only written to debug output; no event is raised.
                System.Diagnostics.Debug.WriteLine(result);
                notifyEvent.Close();
                lock (this.m_RootKey)
                    tmp?.Close();
                return (false);
            }
        }

        private string m_SubKey;
        private RegistryKey m_RootKey;
    }
}
