namespace Basler.BESTCOMSPro.PhysicalLayer
{
    public static class UsbPortWatcher
    {
        private static readonly Basler.TracerX.Logger log = Basler.TracerX.Logger.GetLogger("Basler.BESTCOMSPro.PhysicalLayer.UsbPortWatcher");
        public delegate void DelDeviceChanged();

        private static UsbDeviceController deviceController;

        private static bool initialized = false;

        private static System.Threading.Timer timer;

        private static readonly object timerLock = new object();

        /// <summary>
        /// fires when usb devices are plugged or unplugged from the system
        /// </summary>
        public static event DelDeviceChanged DeviceChanged;

        /// <summary>
        /// Initializes and starts the USB port watcher
        /// </summary>
        public static void Initialize()
        {
            // Calling Initialize again does nothing until Close resets the flag.
            if (!initialized)
            {
                InitializeUsbIoNotifier();
                initialized = true;
            }
        }
        
        /// <summary>
        /// stops and closes/cleans up the USB port watcher
        /// </summary>
        public static void Close()
        {
            CloseUsbIoNotifier();
            initialized = false;
        }

        /// <summary>
        /// fires if devices are plugged or unplugged from the system
        /// </summary>
        private static void OnDeviceChanged()
        {
            using (log.VerboseCall())
            {
                // The timer is one-shot and is created when no notification is pending; it is
                // disposed when it fires.
                lock (timerLock)
                {
                    if (timer != null)
                    {
                        timer.Dispose();
                        timer = null;
                    }
                }
                if (DeviceChanged != null)
                {
                    DeviceChanged();
                }
            }
        }

        /// <summary>
        /// Inizialize the USBIO device notifier (registers for plug/unplug) and hooks up the event handlers
        /// </summary>
        private static void InitializeUsbIoNotifier()
        {
            deviceController = new UsbDeviceController();

            // Event handlers for messages and errors
            AddHandlers();

            // Discovery initialization must come before PnP events are enabled.
            deviceController.InitializeForDiscovery();

            deviceController.EnablePnpEvents(true);

            deviceController.DeviceAddRemoveNotification += OnDeviceNotifyEvent;
        }

        /// <summary>
        /// Stops the USBIO watcher, unregisters plug/unplug events
        /// </summary>
        private static void CloseUsbIoNotifier()
        {
            if (deviceController != null)
            {
                // Unsubscribed before PnP events are disabled so that no notification arrives
                // while shutting down.
                deviceController.DeviceAddRemoveNotification -= OnDeviceNotifyEvent;

                // Event handlers for messages and errors
                RemoveHandlers();

                deviceController.EnablePnpEvents(false);

                deviceController.Disconnect();
                deviceController = null;
            }
        }

        /// <summary>
        /// reacts to plug/unplug events by rapidly resetting, enumerating, and notifying that devices have changed
        /// </summary>
        private static void OnDeviceNotifyEvent()
        {
            using (log.VerboseCall())
            {
                // Devices are reset right away, and subscribers are only notified 500 ms later on
                // a timer thread. A second event within that time restarts the pending timer.
                Usb.ResetDevices();
                // Period Infinite means the callback runs once, after 500 ms.
                lock (timerLock)
                {
                    if (timer == null)
                    {
                        timer = new System.Threading.Timer((obj) =>
                        {
                            OnDeviceChanged();
                        }, null, 500, System.Threading.Timeout.Infinite);
                    }
                    else
                    {
                        timer.Change(500, System.Threading.Timeout.Infinite);
                    }
                }
            }
        }

        private static void AddHandlers()
        {
            deviceController.Message += new UsbDeviceController.DelMessage(MessageHandler);
            deviceController.Error += new UsbDeviceController.DelMessage(ErrorHandler);
        }

        private static void RemoveHandlers()
        {
            deviceController.Message -= new UsbDeviceController.DelMessage(MessageHandler);
            deviceController.Error -= new UsbDeviceController.DelMessage(ErrorHandler);
        }


        private static void MessageHandler(string message)
        {
            log.Info(message);
        }

        private static void ErrorHandler(string message)
        {
            log.Error(message);
        }
    }
}
