// Stands in for the software's USB lock device (the hardware key and its driver), which can't be
// had here. A lock is a device, so this stand-in reports what a machine without the key reports:
// no lock is present, on this machine or on any other. Nothing (key, setting, date, argument)
// changes that answer.
namespace LockData
{
    public static class UsbLock
    {
        /// <summary>Whether the lock is plugged into this machine: never, here.</summary>
        public static bool Find()
        {
            return false;
        }

        /// <summary>Whether the lock is plugged into the named machine of the network: never, here.</summary>
        public static bool FindOn(string MachineName)
        {
            return false;
        }
    }
}
