/*
 * Links the program to a Bluetooth LE meter through the Windows GATT APIs and exposes blocking
 * calls on top of asynchronous work. Find_BLE_Devices, ConnectMeter and Send each start a
 * background task (getDeviceList, ConnectBLE or SendCMD). That task posts a BLE_struct result into
 * the locked ble_struct2DLL queue, and the caller polls the queue every millisecond until a
 * matching result arrives or, except in Send, a timeout passes. ConnectBLE finds the device in
 * Device_List, which getDeviceList fills, subscribes RXCharacteristic_ValueChanged to the bus
 * characteristic and records the meter in checkSele. SendCMD writes through that characteristic,
 * so a connect must succeed before sending. Incoming notifications are cut into 8-byte frames:
 * three kinds go to the internal events, and the rest queue in ble_struct2DLL_Teldalor for
 * Receive.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using System.Threading.Tasks;
using TeldaLor.BLE_PcLink.Config;

using Windows.Security.Credentials;
using Windows.Storage.Streams;
using Windows.Devices.Bluetooth.Background;
using Windows.ApplicationModel.Background;
using Windows.Devices.Bluetooth;
using Windows.Devices.Bluetooth.Advertisement;
using Windows.Devices.Bluetooth.GenericAttributeProfile;
using Windows.Devices.Enumeration;
using Windows.Foundation;
using TeldaLor.BLE_PcLink.Exceptions;



namespace TeldaLor.BLE_PcLink.Connection
{
    /// <summary>
    /// Connection state (service, characteristic, selected MAC) lives in instance fields shared by
    /// the blocking callers and the background tasks. Results pass between them only through the
    /// two queues and the flag fields below.
    /// </summary>
    public class BLEConnection : AbstractConnection
    {
        /// <summary>
        /// Handler type for the raw 8-byte frames that RXCharacteristic_ValueChanged hands to the
        /// three events below.
        /// </summary>
        internal delegate void returnEvent(byte[] tmp);

        /// <summary>
        /// Raised on the notification callback's thread for each frame whose second byte is 0x61;
        /// with no handler attached, the frame is dropped.
        /// </summary>
        internal event returnEvent rtEvent_RealtimeData;
        /// <summary>
        /// Raised on the notification callback's thread for each frame whose second byte is 0x60;
        /// with no handler attached, the frame is dropped.
        /// </summary>
        internal event returnEvent rtEvent_IRWave;
        /// <summary>
        /// Raised on the notification callback's thread for each frame whose second byte is 0x64;
        /// with no handler attached, the frame is dropped.
        /// </summary>
        internal event returnEvent rtEvent_RWave;

        /// <summary>
        /// True only between a Connect_BLE_OK result seen by ConnectMeter and the next ConnectMeter
        /// or DisconnectMeter call; ConnectBLE never sets it, so the reconnect inside Send leaves
        /// it unchanged.
        /// </summary>
        internal bool isConnect= false;

        /// <summary>
        /// Limit in milliseconds on ConnectMeter's wait for a connect result, default 50000; the
        /// setter stores any value as given.
        /// </summary>
        public int TimeoutForConnectDevices { get { return timeoutForConnectDevices; } set { timeoutForConnectDevices = value; } }
        /// <summary>
        /// Limit in milliseconds used both by Find_BLE_Devices and by the rescan inside ConnectBLE,
        /// default 5000.
        /// </summary>
        public int TimeoutForFindDevices { get { return timeoutForFindDevices; } set { timeoutForFindDevices = value; } }

        private int timeoutForFindDevices = 5000;
        private int timeoutForConnectDevices = 50000;

        

        /// <summary>
        /// Set false when getDeviceList(true) starts and true once it has posted every device
        /// entry; Find_BLE_Devices reads the queue only while it is true.
        /// </summary>
        private bool find_flag = false;
        /// <summary>
        /// Same role as find_flag for the rescan that ConnectBLE starts with getDeviceList(false),
        /// keeping the two waits apart.
        /// </summary>
        private bool find_flag2 = false;
        /// <summary>
        /// MAC of the meter whose bus characteristic is currently subscribed, or empty. ConnectBLE
        /// compares against it to drop a different meter first, and Send reads it to reconnect.
        /// </summary>
        private string checkSele = String.Empty; //查看有連到那一台血糖機

        /// <summary>
        /// Devices from the latest getDeviceList run, kept with their UID so ConnectBLE can map a
        /// MAC back to a device id; cleared at the start of each run.
        /// </summary>
        private List<BLE_devices> Device_List = new List<BLE_devices>();

        
        /// <summary>
        /// Service UUID passed to GetDeviceSelectorFromUuid, so only devices exposing this service
        /// are listed.
        /// </summary>
        Guid Teldalor_device_UUID = new Guid(0x00001523, 0x1212, 0xefde, 0x15, 0x23, 0x78, 0x5f, 0xea, 0xbc, 0xd1, 0x23);         //<-----Visual菅瘺 Device UUID
        /// <summary>
        /// Characteristic UUID looked up on that service; the same characteristic takes SendCMD's
        /// writes and delivers the notifications.
        /// </summary>
        Guid Teldalor_bus_UUID = new Guid(0x00001524, 0x1212, 0xefde, 0x15, 0x23, 0x78, 0x5f, 0xea, 0xbc, 0xd1, 0x23);          //<-----Visual菅瘺 Bus    UUID
        /// <summary>
        /// Subscribed characteristic, or null when not connected; SendCMD reports
        /// Send_teldalorBus_Null while it is null.
        /// </summary>
        GattCharacteristic formatCharacteristic = null;
        /// <summary>
        /// Service opened by ConnectBLE and disposed by disconnectBLE.
        /// </summary>
        GattDeviceService MeterService = null;

        /// <summary>
        /// Outcome of the latest ConnectBLE run. Send sets it to none before a reconnect, and every
        /// ConnectBLE exit sets success or fail, which ends Send's wait loop.
        /// </summary>
        private enum ConnectBLE_FLAG
        {
            success,
            fail,
            none
        };

        /// <summary>
        /// Result queue shared by the blocking callers and the background tasks. Every access goes
        /// through ble_struct2DLL_Lock, and callers take the oldest entry first.
        /// </summary>
        List<BLE_struct> ble_struct2DLL = new List<BLE_struct>();
        /// <summary>
        /// Queue of received frames for Receive, guarded by its own lock so the notification
        /// handler never takes the result-queue lock.
        /// </summary>
        List<BLE_struct> ble_struct2DLL_Teldalor = new List<BLE_struct>();
        /// <summary>
        /// Static, so every instance shares these two locks even though the queues belong to each
        /// instance.
        /// </summary>
        static Object ble_struct2DLL_Lock = new Object();
        static Object ble_TeldalorBus_Lock = new Object();
        /// <summary>
        /// Tags each queued entry. A waiting caller acts only on the tags it expects and discards
        /// the others as it dequeues them.
        /// </summary>
        enum BLE_Result
        {
            Get_BLE_DEVICES_LIST,
            Connect_BLE_OK,
            Connect_BLE_FAIL,
            Connect_BLE_FAIL_Device_miss,
            Connect_BLE_FAIL_Set_notifications,
            Connect_BLE_Exception,
            Send_teldalorBus_OK,
            Send_teldalorBus_FAIL,
            Send_teldalorBus_Exception,
            Receive_teldalorBus,
            Send_teldalorBus_Null,
        };
        ConnectBLE_FLAG conn_FLAG = ConnectBLE_FLAG.none;

        /// <summary>
        /// Device as returned to callers; UID is internal and stays unset in the list
        /// Find_BLE_Devices returns.
        /// </summary>
        public struct BLE_devices
        {
            public string MAC;
            public string deviceName;
            internal string UID;
        };
        struct BLE_TeldalorBus
        {
            public byte[] Data;
        };
        /// <summary>
        /// Queue entry. CMD says which field, if any, carries data: device for listing results,
        /// teldalor for received frames.
        /// </summary>
        struct BLE_struct
        {
            public BLE_Result CMD;
            public BLE_devices device;
            public BLE_TeldalorBus teldalor;
        };


        //掃所有血糖機
        public List<BLE_devices> Find_BLE_Devices()
        {
            //如果有掃隻前的印象清除掉
            lock(ble_struct2DLL_Lock) { ble_struct2DLL.Clear(); }

            // Collects listing results in queue order. Entries with an empty MAC (no devices
            // found, or no 12-character piece in the id) are skipped, so an empty list means
            // nothing usable was found.
            List<BLE_devices> list_tmp = new List<BLE_devices>();
            list_tmp.Clear();

            try
            {
                // Not awaited: getDeviceList runs on the thread pool while this thread polls
                // find_flag.
                Task.Run(() => getDeviceList(true));

                DateTime date_up = DateTime.Now;
                while(true)
                {
                    //若是搜尋好血糖機 則離開loop執行
                    if (find_flag)
                    {
                        //看搜尋有沒有結果 抓第一個資料出來 看是不是搜尋到的血糖機裝置

                        lock (ble_struct2DLL_Lock)
                        {
                            if (ble_struct2DLL.Count > 0)
                            {
                                BLE_struct bLE_Struct_tmp = ble_struct2DLL[0];
                                if (bLE_Struct_tmp.CMD == BLE_Result.Get_BLE_DEVICES_LIST)
                                {
                                    if (bLE_Struct_tmp.device.MAC != String.Empty)
                                    {
                                        BLE_devices ble_tmp = new BLE_devices();
                                        ble_tmp.MAC = bLE_Struct_tmp.device.MAC;
                                        ble_tmp.deviceName = bLE_Struct_tmp.device.deviceName;
                                        list_tmp.Add(ble_tmp);
                                    }

                                }
                                ble_struct2DLL.RemoveAt(0);
                                // getDeviceList posts all of its entries before setting find_flag,
                                // so an empty queue here means the list is complete. For example,
                                // three posted devices take three passes, and the call returns
                                // after the third removal.
                                if (ble_struct2DLL.Count <= 0) return list_tmp;
                            }
                        }
                    }
                    //若是時間超過 timeoutForFindDevices 則中斷
                    // Checked on every pass, so a search that throws or never finishes ends here too.
                    if ((DateTime.Now - date_up).TotalMilliseconds > timeoutForFindDevices)
                    {

                        // Pending results are dropped before the TimeoutException, whose message
                        // carries the elapsed milliseconds.
                        lock (ble_struct2DLL_Lock)
                        {
                            ble_struct2DLL.Clear();
                        }
                        throw new TimeoutException("timeout happen / process time(millisec) : " + (DateTime.Now - date_up).TotalMilliseconds);
                    }

                    Thread.Sleep(1);

                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            

        }

        //連線到指定 MAC的血糖機
        public override bool ConnectMeter(String MAC)
        {
            // Cleared up front, so a failed or timed-out attempt leaves isConnect false.
            isConnect = false;
            try
            {
                DateTime date_up = DateTime.Now;
                // ConnectBLE clears the result queue when it starts and then posts exactly one
                // Connect_* entry per run, plus listing entries if it rescans.
                Task.Run(() => ConnectBLE(MAC));
                while (true)
                {
                    //若到 那離開 執行
                    lock (ble_struct2DLL_Lock)
                    {
                        if (ble_struct2DLL.Count > 0)
                        {
                            BLE_struct bLE_Struct_tmp = ble_struct2DLL[0];
                            // Entries with other tags, such as listing results from ConnectBLE's
                            // rescan, are removed here and ignored.
                            ble_struct2DLL.RemoveAt(0);
                            if (bLE_Struct_tmp.CMD == BLE_Result.Connect_BLE_OK)
                            {
                                isConnect = true;
                                return true;
                            }
                            else if (bLE_Struct_tmp.CMD == BLE_Result.Connect_BLE_FAIL || bLE_Struct_tmp.CMD == BLE_Result.Connect_BLE_FAIL_Device_miss || bLE_Struct_tmp.CMD == BLE_Result.Connect_BLE_FAIL_Set_notifications)
                            {
                                // On failure, DisconnectMeter clears any partial state before
                                // false is returned.
                                DisconnectMeter();
                                return false;
                            }
                            else if (bLE_Struct_tmp.CMD == BLE_Result.Connect_BLE_Exception)
                            {
                                // Surfaces as a TimeoutException; the catch below disconnects and
                                // rethrows it.
                                throw new TimeoutException("Connect BLE Exception.");
                            }
                        }

                    }


                    //若是時間超過 timeoutForConnectDevices 則中斷
                    if ((DateTime.Now - date_up).TotalMilliseconds > timeoutForConnectDevices)
                    {
                        throw new TimeoutException("timeout happen / process time(millisec) : " + (DateTime.Now - date_up).TotalMilliseconds);
                    }

                    Thread.Sleep(1);
                }
            }
            catch (Exception ex)
            {
                // Every exception, including both TimeoutExceptions above, disconnects before
                // propagating.
                DisconnectMeter();
                throw ex;
            }

        }


        //主動斷線
        public override void DisconnectMeter()
        {
            // disconnectBLE contains no await, so its body runs to the end before this call
            // returns: the service is disposed, and formatCharacteristic and checkSele are
            // cleared.
            isConnect = false;
            disconnectBLE();
            System.GC.Collect();
        }

        private string find_MAC_Address(String UID)
        {
            // Extracts the MAC from a device id. For each '#', it takes the text between the last
            // '_' before it and the '#', then returns the first piece that is 12 characters long,
            // or empty if none is. For "x_ABC#y_0123456789AB#z" the pieces are "ABC" and
            // "0123456789AB", so the result is "0123456789AB".
            string MAC_Address = String.Empty;
            List<string> strings = new List<string> { };
            while (true)
            {
                int next = UID.IndexOf("#");
                if (next == -1)
                {
                    break;
                }

                // Searches backward from the '#'; a '#' with no '_' before it in the remaining
                // text yields no piece.
                int start = UID.LastIndexOf('_', next);
                if (next != -1 && start != -1)
                    strings.Add(UID.Substring(start + 1, next - start - 1));
                // Drops everything up to and including this '#', so the next pass finds the
                // following one.
                UID = UID.Substring(next + 1);
            }

            foreach (string str in strings)
            {
                if (str.Length == 12)
                {
                    MAC_Address = str;
                    break;
                }
            }
            return MAC_Address;
        }



        //看目前掃描到的血糖機的UID 與 GATT的UID一樣的話就表示可用連接
        private async Task getDeviceList(bool bFind)
        {
            // bFind picks which flag signals completion: true for Find_BLE_Devices, false for
            // ConnectBLE's rescan.
            if (bFind)
                find_flag = false ;
            else
                find_flag2 = false;

            var devices = await DeviceInformation.FindAllAsync(GattDeviceService.GetDeviceSelectorFromUuid(Teldalor_device_UUID));
            // Device_List is rebuilt on every run, so a rescan replaces the entries ConnectBLE
            // matched against earlier.
            Device_List.Clear();
            if (devices.Count == 0)
            {
                // With no devices, one entry with an empty MAC is still posted, so
                // Find_BLE_Devices has something to dequeue and returns an empty list.
                BLE_struct tmp = new BLE_struct();
                tmp.CMD = BLE_Result.Get_BLE_DEVICES_LIST;
                tmp.device.MAC = String.Empty;
                lock (ble_struct2DLL_Lock) { ble_struct2DLL.Add(tmp); }
            }
            else
            {
                for (int i = 0; i < devices.Count; i++)
                {
                    BLE_struct tmp = new BLE_struct();
                    tmp.CMD = BLE_Result.Get_BLE_DEVICES_LIST;
                    tmp.device.deviceName = devices[i].Name;
                    tmp.device.UID = devices[i].Id;
                    // The MAC is cut from the device id and uppercased; an id without a
                    // 12-character piece gives an empty MAC, which Find_BLE_Devices skips.
                    tmp.device.MAC = find_MAC_Address(tmp.device.UID).ToUpper();

                    lock (ble_struct2DLL_Lock) { ble_struct2DLL.Add(tmp); }

                    // Keeps the full id so ConnectBLE can look the device up later.
                    Device_List.Add(tmp.device);
                }
            }

            // Set only after every entry has been posted.
            if(bFind)
                find_flag = true;
            else
                find_flag2 = true;
        }


        //連線血糖機
        private async Task ConnectBLE(String MAC)
        {
            // Clears stale results so the waiting caller sees only this run's outcome.
            lock (ble_struct2DLL_Lock) { ble_struct2DLL.Clear(); }
            

            // An empty MAC fails at once without touching the current connection.
            if (MAC == String.Empty)
            {
                BLE_struct tmp = new BLE_struct();
                tmp.CMD = BLE_Result.Connect_BLE_FAIL;
                lock (ble_struct2DLL_Lock) { ble_struct2DLL.Add(tmp); }
                conn_FLAG = ConnectBLE_FLAG.fail;
                return;
            }

            try
            {
                //斷線
                if (checkSele != String.Empty)
                {
                    // Switching to a different meter disconnects the current one first.
                    if (checkSele != MAC)
                    {
                        DisconnectMeter();
                        //註冊
                        if (formatCharacteristic != null)
                        {
                            await formatCharacteristic.WriteClientCharacteristicConfigurationDescriptorAsync(GattClientCharacteristicConfigurationDescriptorValue.None);
                            formatCharacteristic.ValueChanged -= RXCharacteristic_ValueChanged;
                        }
                        formatCharacteristic = null;

                    }

                }


                //掃描
                string device_UID = String.Empty;
                // Matches case-insensitively by looking for the MAC inside each stored device id;
                // the first match wins.
                foreach (BLE_devices ble in Device_List)
                {
                    if (ble.UID.ToUpper().Contains(MAC.ToUpper()))
                    {
                        device_UID = ble.UID;
                        break;
                    }
                }

                // Unknown MAC: rescans once with getDeviceList(false), then searches the rebuilt
                // list again.
                if (device_UID == String.Empty)
                {
                    try
                    {
                        conn_FLAG = ConnectBLE_FLAG.none;
                        // Listing entries from this rescan land in the result queue, where
                        // ConnectMeter discards them.
                        Task.Run(() => getDeviceList(false));

                        DateTime date_up1 = DateTime.Now;
                        while (true)
                        {
                            //若是搜尋好血糖機 則離開loop執行
                            if (find_flag2)
                            {
                                break;
                            }
                            else
                            {
                                Thread.Sleep(1);
                                //若是時間超過 timeoutForFindDevices 則中斷
                                if ((DateTime.Now - date_up1).TotalMilliseconds > timeoutForFindDevices)
                                {
                                    // Caught just below, which marks fail and rethrows into the
                                    // outer catch, so the caller receives Connect_BLE_Exception.
                                    throw new TimeoutException("timeout happen / process time(millisec) : " + (DateTime.Now - date_up1).TotalMilliseconds);
                                }
                            }
                        }
                    }
                    catch(Exception ex)
                    {
                        conn_FLAG = ConnectBLE_FLAG.fail;
                        throw ex;
                    }
                    

                    foreach (BLE_devices ble in Device_List)
                    {
                        if (ble.UID.ToUpper().Contains(MAC.ToUpper()))
                        {
                            device_UID = ble.UID;
                            break;
                        }
                    }
                }




                //若是搜不到血糖機
                if (device_UID == String.Empty)
                {
                    BLE_struct tmp = new BLE_struct();
                    tmp.CMD = BLE_Result.Connect_BLE_FAIL;
                    lock (ble_struct2DLL_Lock) { ble_struct2DLL.Add(tmp); }
                    conn_FLAG = ConnectBLE_FLAG.fail;
                    return;
                }

                //掃描到血糖機

                if (MeterService != null)
                {
                    // Releases the previous service before opening a new one. This also clears
                    // formatCharacteristic and checkSele, so the characteristic is fetched again
                    // below.
                    DisconnectMeter();
                }

                //取服務
                MeterService = await GattDeviceService.FromIdAsync(device_UID);

                //若是都取不到 UUID
                if (MeterService == null)
                {
                    // A null service is reported as Connect_BLE_FAIL_Device_miss.
                    BLE_struct tmp = new BLE_struct();
                    tmp.CMD = BLE_Result.Connect_BLE_FAIL_Device_miss;
                    lock (ble_struct2DLL_Lock) { ble_struct2DLL.Add(tmp); }
                    conn_FLAG = ConnectBLE_FLAG.fail;
                    return;
                }

                //取 Bus 的UUID
                if (formatCharacteristic == null)
                {
                    // Takes the first characteristic with the bus UUID. If the service has none,
                    // indexing throws and the run ends as Connect_BLE_Exception.
                    formatCharacteristic = MeterService.GetCharacteristics(Teldalor_bus_UUID)[0];
                    formatCharacteristic.ValueChanged += RXCharacteristic_ValueChanged; //如果有要自己的監聽Function換Delegate來實做
                    // checkSele is set only when the characteristic is newly fetched and
                    // subscribed.
                    checkSele = MAC;
                }

                //註冊
                var status = await formatCharacteristic.WriteClientCharacteristicConfigurationDescriptorAsync(GattClientCharacteristicConfigurationDescriptorValue.Notify);
                // Any status but Success means notifications are off, so the connection fails.
                if (status != GattCommunicationStatus.Success)
                {
                    BLE_struct tmp = new BLE_struct();
                    tmp.CMD = BLE_Result.Connect_BLE_FAIL_Set_notifications;
                    lock (ble_struct2DLL_Lock) { ble_struct2DLL.Add(tmp); }
                    conn_FLAG = ConnectBLE_FLAG.fail;
                    return;
                }

                //連線成功到這
                {
                    // Success path: setting conn_FLAG to success also ends a waiting reconnect in
                    // Send.
                    BLE_struct tmp = new BLE_struct();
                    tmp.CMD = BLE_Result.Connect_BLE_OK;
                    lock (ble_struct2DLL_Lock) { ble_struct2DLL.Add(tmp); }
                    conn_FLAG = ConnectBLE_FLAG.success;
                }

            }
            catch(Exception ex)
            {
                BLE_struct tmp = new BLE_struct();
                tmp.CMD = BLE_Result.Connect_BLE_Exception;
                // Any exception drops the characteristic, so SendCMD reports Send_teldalorBus_Null
                // until a later connect succeeds.
                formatCharacteristic = null;
                lock (ble_struct2DLL_Lock) { ble_struct2DLL.Add(tmp); }
                conn_FLAG = ConnectBLE_FLAG.fail;
            }


        }

        //斷線
        private async Task disconnectBLE()
        {
            try
            {
                //斷開
                if (MeterService != null)
                {
                    // Order: dispose the service, then turn notifications off and detach the
                    // handler, then clear checkSele and formatCharacteristic.
                    MeterService.Dispose();
                    MeterService = null;
                }
                //註冊
                if (formatCharacteristic != null)
                {
                    // The descriptor write is started without waiting for it; the handler is
                    // detached on the next line.
                    formatCharacteristic.WriteClientCharacteristicConfigurationDescriptorAsync(GattClientCharacteristicConfigurationDescriptorValue.None);
                    formatCharacteristic.ValueChanged -= RXCharacteristic_ValueChanged;
                }
                checkSele = String.Empty;
                formatCharacteristic = null;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        //Send Function
        public override void Send(byte[] txCmd)
        {
            try
            {
                // This loop has no time limit; only a result entry ends the call.
                Task.Run(() => SendCMD(txCmd));
                while (true)
                {
                    lock (ble_struct2DLL_Lock)
                    {
                        if (ble_struct2DLL.Count > 0)
                        {
                            BLE_struct bLE_Struct_tmp = ble_struct2DLL[0];
                            ble_struct2DLL.RemoveAt(0);
                            if (bLE_Struct_tmp.CMD == BLE_Result.Send_teldalorBus_OK)
                            {
                                return;
                            }
                            else if (bLE_Struct_tmp.CMD == BLE_Result.Send_teldalorBus_FAIL)
                            {
                                throw new Exception("call Send(...) method fail");
                            }
                            else if (bLE_Struct_tmp.CMD == BLE_Result.Send_teldalorBus_Exception)
                            {
                                // When a write throws, the last connected MAC is reconnected and
                                // the same command is sent again. checkSele is cleared first so
                                // ConnectBLE does not disconnect for a different meter. The wait
                                // releases the lock so ConnectBLE can post its result.
                                string MAC = checkSele;
                                checkSele = String.Empty;
                                conn_FLAG = ConnectBLE_FLAG.none;
                                Task.Run(() => ConnectBLE(MAC));
                                while (conn_FLAG == ConnectBLE_FLAG.none)
                                {
                                    Monitor.Wait(ble_struct2DLL_Lock, 1);
                                }
                                Thread.Sleep(100);
                                // On success, the command is sent once more and the loop waits for
                                // its new result; the Connect_BLE_OK entry is discarded on a later
                                // pass. On failure there is no resend, and the posted
                                // Connect_BLE_FAIL* or Connect_BLE_Exception entry ends the call
                                // with an exception.
                                if (conn_FLAG == ConnectBLE_FLAG.success)
                                {
                                    Task.Run(() => SendCMD(txCmd));
                                }
                            }
                            else if (bLE_Struct_tmp.CMD == BLE_Result.Send_teldalorBus_Null)
                            {
                                throw new Exception("call Send(...) method Exception.");
                            }
                            else if (bLE_Struct_tmp.CMD == BLE_Result.Connect_BLE_FAIL || bLE_Struct_tmp.CMD == BLE_Result.Connect_BLE_FAIL_Device_miss || bLE_Struct_tmp.CMD == BLE_Result.Connect_BLE_FAIL_Set_notifications || bLE_Struct_tmp.CMD == BLE_Result.Connect_BLE_Exception)
                            {
                                throw new Exception("call Send(...) method Exception!");
                            }
                        }
                    }
                }
            }
            catch
            {
                // Every exception from the branches above is replaced by this generic one, so
                // callers get only the message, not the original type.
                throw new Exception("call Send(...) method Exception");
            }
        }

        //Send專用
        private async Task SendCMD(byte[] bData)
        {
            try
            {
                BLE_struct bLE_Struct_tmp = new BLE_struct();
                // With no subscribed characteristic, Send_teldalorBus_Null is reported instead of
                // writing.
                if (formatCharacteristic == null)
                {
                    bLE_Struct_tmp.CMD = BLE_Result.Send_teldalorBus_Null;
                    lock (ble_struct2DLL_Lock) { ble_struct2DLL.Add(bLE_Struct_tmp); }
                }
                else
                {
                    var writer = new DataWriter();
                    writer.WriteBytes(bData);
                    // WriteWithResponse waits for the device's acknowledgement, so Success means
                    // the device accepted the write.
                    var status = await formatCharacteristic.WriteValueAsync(writer.DetachBuffer(), GattWriteOption.WriteWithResponse);

                    if (status == GattCommunicationStatus.Success)
                    {
                        bLE_Struct_tmp.CMD = BLE_Result.Send_teldalorBus_OK;
                        lock (ble_struct2DLL_Lock) { ble_struct2DLL.Add(bLE_Struct_tmp); }
                    }
                    else
                    {
                        bLE_Struct_tmp.CMD = BLE_Result.Send_teldalorBus_FAIL;
                        lock (ble_struct2DLL_Lock) { ble_struct2DLL.Add(bLE_Struct_tmp); }
                    }
                }

            }
            catch (Exception)
            {
                // A throwing write becomes Send_teldalorBus_Exception, which makes Send reconnect
                // and retry.
                BLE_struct bLE_Struct_tmp = new BLE_struct();
                bLE_Struct_tmp.CMD = BLE_Result.Send_teldalorBus_Exception;
                lock (ble_struct2DLL_Lock) { ble_struct2DLL.Add(bLE_Struct_tmp); }
            }
        }

        //監聽得到資料的Function
        private void RXCharacteristic_ValueChanged(GattCharacteristic sender, GattValueChangedEventArgs args)
        {
            // Any exception stops processing of the rest of this payload and is not passed on.
            try
            {
                var newValue = args.CharacteristicValue;
                var bytes = new byte[newValue.Length];

                using (var reader = DataReader.FromBuffer(newValue))
                {
                    reader.ReadBytes(bytes);
                }
                // Two-byte payloads carry no frame and are dropped.
                if (bytes.Length == 2) //Send ok Recive Fail
                    return;

                // Integer division keeps only whole 8-byte frames: a 20-byte payload gives frames
                // at offsets 0 and 8, and its last 4 bytes are ignored.
                for (int i = 0; i < bytes.Length / 8; ++i)
                {
                    byte[] tmp = new byte[8];
                    for (int j = 0; j < tmp.Length; ++j)
                    {
                        tmp[j] = bytes[(8 * i) + j];
                    }

                    // The second byte of each frame picks its route.
                    if (tmp[1] == 0x61)
                    {
                        if (rtEvent_RealtimeData != null)
                            rtEvent_RealtimeData(tmp);
                    }
                    else if (tmp[1] == 0x60)
                    {
                        if (rtEvent_IRWave != null)
                            rtEvent_IRWave(tmp);
                    }
                    else if (tmp[1] == 0x64)
                    {
                        if (rtEvent_RWave != null)
                            rtEvent_RWave(tmp);
                    }
                    else
                    {
                        // Frames of any other kind wait in ble_struct2DLL_Teldalor in arrival
                        // order until Receive takes them.
                        BLE_struct bLE_Struct_tmp = new BLE_struct();
                        bLE_Struct_tmp.CMD = BLE_Result.Receive_teldalorBus;
                        bLE_Struct_tmp.teldalor.Data = tmp;
                        lock (ble_TeldalorBus_Lock) { ble_struct2DLL_Teldalor.Add(bLE_Struct_tmp); }
                    }
                }

            }
            catch (Exception)
            {
            }
        }

        //取得回來的資料
        public override byte[] Receive(int rxCmdLength)
        {
            // Uses the RxTimeoutInMs value from the base class as the limit.
            return Receive(rxCmdLength, RxTimeoutInMs);
        }

        public override byte[] Receive(int rxCmdLength, int rxTimeoutInMS)
        {
            // The result is the first rxCmdLength bytes of the oldest queued frame; for example,
            // rxCmdLength 5 returns bytes 0 to 4. Frames are 8 bytes, so a length above 8 throws
            // ReceiveDataLengthException after that frame has already been removed from the queue.
            byte[] RX_TMP = new byte[rxCmdLength];
            DateTime date_up = DateTime.Now;

            while (true)
            {
                lock (ble_TeldalorBus_Lock)
                {
                    if (ble_struct2DLL_Teldalor.Count > 0)
                    {
                        BLE_struct bLE_Struct_tmp = ble_struct2DLL_Teldalor[0];
                        ble_struct2DLL_Teldalor.RemoveAt(0);
                        if (bLE_Struct_tmp.CMD == BLE_Result.Receive_teldalorBus)
                        {
                            if (RX_TMP.Length <= bLE_Struct_tmp.teldalor.Data.Length)
                                Array.Copy(bLE_Struct_tmp.teldalor.Data, RX_TMP, RX_TMP.Length);
                            else
                                throw new ReceiveDataLengthException();

                            break;
                        }
                    }
                }

                // On timeout both queues are emptied, discarding any frames and results already
                // waiting, before the TimeoutException is thrown.
                if ((DateTime.Now - date_up).TotalMilliseconds > rxTimeoutInMS)
                {
                    lock (ble_TeldalorBus_Lock)
                    {
                        ble_struct2DLL_Teldalor.Clear();
                    }

                    lock (ble_struct2DLL_Lock)
                    {
                        ble_struct2DLL.Clear();
                    }

                    throw new TimeoutException("timeout happen / process time(millisec) : " + (DateTime.Now - date_up).TotalMilliseconds);
                }
                Thread.Sleep(1);
            }


            return RX_TMP;
        }

    }
}
