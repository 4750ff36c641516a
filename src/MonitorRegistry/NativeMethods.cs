/*
 * Declares the Win32 RegNotifyChangeKeyValue binding and its filter flags, which MonitorKey calls
 * and then waits on its event; a zero return means the watch was registered.
 */
using System;
using System.Runtime.InteropServices;

namespace MonitorRegistry
{
    public class NativeMethods
    {
        /// <summary>
        /// The values combine with bitwise OR; MonitorKey passes all four, giving 15.
        /// </summary>
        [Flags]
        public enum NotifyFilterFlags
        {
            REG_NOTIFY_CHANGE_NAME = 1,
            REG_NOTIFY_CHANGE_ATTRIBUTES = 2,
            REG_NOTIFY_CHANGE_LAST_SET = 4,
            REG_NOTIFY_CHANGE_SECURITY = 8
        }

        public const int ERROR_KEY_DELETED = 1018;
        
        [DllImport("advapi32.dll", EntryPoint = "RegNotifyChangeKeyValue", CharSet = CharSet.Unicode, SetLastError = true, ExactSpelling = true)]
      
        public static extern int RegNotifyChangeKeyValue(IntPtr key, bool watchSubtree, NotifyFilterFlags notifyFilter, IntPtr notifyEvent, bool asynchronous);
   }
}
