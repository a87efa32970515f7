// Stand-in for the Windows service control manager, which Mono lacks; for builds off Windows only.
// A service is installed when HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\<name> exists,
// and its state is that key's DWORD value Status (no value means Stopped).
using System.Threading;
using Microsoft.Win32;

namespace System.ServiceProcess
{
    public enum ServiceControllerStatus
    {
        Stopped = 1,
        StartPending = 2,
        StopPending = 3,
        Running = 4,
        ContinuePending = 5,
        PausePending = 6,
        Paused = 7
    }

    public class TimeoutException : SystemException
    {
        public TimeoutException(string message) : base(message)
        {
        }
    }

    public class ServiceController
    {
        private readonly string serviceName;

        public ServiceController(string name)
        {
            serviceName = name;
        }

        private string KeyName
        {
            get { return @"SYSTEM\CurrentControlSet\Services\" + serviceName; }
        }

        /// <summary>
        /// Here each read goes back to the registry, while the real ServiceController caches the
        /// status until Refresh is called.
        /// </summary>
        public ServiceControllerStatus Status
        {
            get
            {
                using (RegistryKey key = Registry.LocalMachine.OpenSubKey(KeyName))
                {
                    if (key == null)
                    {
                        throw new InvalidOperationException("Service " + serviceName + " was not found on computer.");
                    }
                    return (ServiceControllerStatus)Convert.ToInt32(key.GetValue("Status", ServiceControllerStatus.Stopped));
                }
            }
        }

        public void Stop()
        {
            if (Status != ServiceControllerStatus.Running)
            {
                throw new InvalidOperationException("Cannot stop " + serviceName + ": it is not running.");
            }
            // The state changes at once, with no StopPending stage, unlike the real class, where
            // Stop only sends the request and the service then stops on its own.
            SetStatus(ServiceControllerStatus.Stopped);
        }

        public void Start()
        {
            if (Status == ServiceControllerStatus.Running)
            {
                throw new InvalidOperationException("Cannot start " + serviceName + ": it is already running.");
            }
            SetStatus(ServiceControllerStatus.Running);
        }

        public void WaitForStatus(ServiceControllerStatus desiredStatus)
        {
            WaitForStatus(desiredStatus, TimeSpan.MaxValue);
        }

        public void WaitForStatus(ServiceControllerStatus desiredStatus, TimeSpan timeout)
        {
            DateTime start = DateTime.UtcNow;
            while (Status != desiredStatus)
            {
                if (DateTime.UtcNow - start >= timeout)
                {
                    throw new TimeoutException("Time out has expired and the operation has not been completed.");
                }
                Thread.Sleep(250);
            }
        }

        private void SetStatus(ServiceControllerStatus status)
        {
            using (RegistryKey key = Registry.LocalMachine.OpenSubKey(KeyName, true))
            {
                key.SetValue("Status", (int)status, RegistryValueKind.DWord);
            }
        }
    }
}
