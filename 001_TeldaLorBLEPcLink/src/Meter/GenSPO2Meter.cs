/*
 * Drives an SpO2 meter over an AbstractConnection using fixed 7-byte commands that start with 0x51
 * and end with 0xA3, and 8-byte replies. GetRecord and GetRealTimeRecord are single
 * request-and-reply reads. SPO2Monitoring and SPO2displayWaveform switch streaming on or off and
 * subscribe private handlers to events on the connection, so the connection must really be a
 * BLEConnection or the cast throws. Each handler drops null packets and packets that fail
 * MeterCmdUtil.IsDoLastByteCheckSumSuccess, parses the rest, and raises the matching public event.
 * When an enable fails or throws, its finally block removes the subscriptions it added.
 */
using TeldaLor.BLE_PcLink.Meter.Record;
using TeldaLor.BLE_PcLink.Connection;
using System;
using log4net;

namespace TeldaLor.BLE_PcLink.Meter
{
    public class GenSPO2Meter : AbstractMeter
    {
        public enum Monitor { Enable, Disable };
        public enum Waveform { Enable, Disable };
        public delegate void returnEvent(Spo2Monitor tmp);
        /// <summary>
        /// Raised once for each valid monitor packet while the handler is subscribed through
        /// SPO2Monitoring.
        /// </summary>
        public event returnEvent SPO2RealtimeDataEvent;
        public delegate void returnEventIRWave(Spo2Wave tmp);
        public delegate void returnEventRWave(Spo2Wave tmp);
        /// <summary>
        /// Both wave events carry Spo2Wave objects parsed from packets the connection delivers
        /// after SPO2displayWaveform enables streaming.
        /// </summary>
        public event returnEventIRWave SPO2IRWaveEvent;
        public event returnEventRWave SPO2RWaveEvent;

        public GenSPO2Meter(AbstractConnection connection)
            : base(connection)
        {
            
        }

        public GenSPO2Meter(AbstractConnection connection, int txCommandDelayInMs, int rxTimeoutInMS,
            int retryTimes)
            : base(connection, txCommandDelayInMs, rxTimeoutInMS, retryTimes)
        {
            
        }
        
        /// <summary>
        /// Get save record in Spo2 machine's memory.
        /// </summary>
        /// <param name="recIndex"></param>
        /// <param name="userNo"></param>
        /// <returns>Spo2Record Class</returns>
        public override Record.AbstractRecord GetRecord(int recIndex, MeterUserNo userNo)
        {
            try
            {
                // recIndex goes into command bytes 2 and 3, low byte first: 300 gives low 0x2C and
                // high 0x01, and any index up to 255 leaves the high byte at 0.
                int lowByte = 0;
                int highByte = 0;
                if (recIndex > 255)
                {
                    lowByte = recIndex & 0xff;
                    highByte = recIndex >> 8;
                }
                else
                {
                    lowByte = recIndex;
                }

                // Commands 0x25 and 0x26 each fetch half of one record, and bytes 2 to 5 of each
                // reply carry the data.
                byte[] Recv1 = connection.SendAndReceive(new byte[] { 0x51, 0x25, (byte)lowByte, (byte)highByte, 0x00, 0x00, 0xA3 }, 8);
                byte[] Recv2 = connection.SendAndReceive(new byte[] { 0x51, 0x26, (byte)lowByte, (byte)highByte, 0x00, 0x00, 0xA3 }, 8);

                // The 8-byte payload is bytes 2 to 5 of the 0x25 reply followed by bytes 2 to 5 of
                // the 0x26 reply.
                Spo2Record myRec = new Spo2Record(new byte[]{Recv1[2],Recv1[3],Recv1[4],Recv1[5],
                    Recv2[2],Recv2[3],Recv2[4],Recv2[5]});

                return myRec;
            }
            catch (Exception e)
            {
                throw e;
            }
        }

        /// <summary>
        /// Get real-time record from Spo2 machine through PCLink.
        /// </summary>
        /// <returns>Spo2RealTimeRecord Class</returns>
        public Spo2RealTimeRecord GetRealTimeRecord()
        {
            try
            {

                byte[] Recv = connection.SendAndReceive(new byte[] { 0x51, 0x49, 0x00, 0x00, 0x00, 0x00, 0xA3 }, 8);
                // SpO2 is read low byte first from reply bytes 2 and 3, so 0x62, 0x00 gives 98.
                // Pulse is the single byte 5, from 0 to 255.
                int getspo2Value = Recv[3] * 256 + Recv[2];
                int getPulseValue = Recv[5];

                Spo2RealTimeRecord record = new Spo2RealTimeRecord(getspo2Value, getPulseValue);

                return record;
            }
            catch (Exception e)
            {
                throw e;
            }
        }

        #region SPO2 realtime monitoring
        /// <summary>
        /// Sends command 0x47 with mode byte 0x02 to enable or 0x00 to disable. Returns true only
        /// when reply byte 2 echoes that mode byte.
        /// </summary>
        public bool SPO2Monitoring(Monitor Monit_Status)
        {
            bool tmp = false;

            try
            {
                byte[] cmd = new byte[] { 0x51, 0x47, 0x00, 0x00, 0x00, 0x00, 0xA3 };

                // Handler is attached before the command is sent, so packets arriving right after
                // the reply already reach rtEvent_RealtimeData.
                if (Monit_Status == Monitor.Enable)
                    ((BLEConnection)connection).rtEvent_RealtimeData += new BLEConnection.returnEvent(rtEvent_RealtimeData);
                else
                    ((BLEConnection)connection).rtEvent_RealtimeData -= new BLEConnection.returnEvent(rtEvent_RealtimeData);

                // Byte 2 stays 0x00 for Disable, so the same array serves both modes.
                if (Monit_Status == Monitor.Enable)
                    cmd[2] = 0x02;

                byte[] Recv = connection.SendAndReceive(cmd, 8);

                // A reply that does not echo the mode byte leaves tmp false, and the finally block
                // then undoes an enable subscription.
                if (cmd[2] == Recv[2])
                {
                    tmp = true;
                }

            }
            catch (Exception ex)
            {
                tmp = false;
                throw ex;
            }
            finally
            {
                // Only an enable is rolled back. A disable has already unsubscribed before the
                // command, whatever the reply.
                if (tmp == false)
                    if (Monit_Status == Monitor.Enable)
                        ((BLEConnection)connection).rtEvent_RealtimeData -= new BLEConnection.returnEvent(rtEvent_RealtimeData);
            }

            return tmp;
        }

        /// <summary>
        /// Checksum-checks each raw monitor packet and parses it into Spo2Monitor. The event is
        /// copied to a local so an unsubscribe between the null test and the call cannot make it
        /// null.
        /// </summary>
        void rtEvent_RealtimeData(byte[] tmp1)
        {
            if (tmp1 != null){

                if(MeterCmdUtil.IsDoLastByteCheckSumSuccess(tmp1))
                {
                    Spo2Monitor tmp = new Spo2Monitor(tmp1);

                    returnEvent handler = SPO2RealtimeDataEvent;
                    if (handler != null)
                        handler(tmp);
                }
            }
        }

        /// <summary>
        /// Enabling sends 0x3A with 0x04, then 0x47 with 0x23, and each reply must echo byte 2.
        /// Disabling skips the first command and sends 0x47 with 0x00. Returns true only if every
        /// sent command was echoed.
        /// </summary>
        public bool SPO2displayWaveform(Waveform waveform_Status)
        {
            bool tmp = true;

            try
            {
                byte[] showWaveform_0 = new byte[8];
                if (waveform_Status == Waveform.Enable)
                {
                    ((BLEConnection)connection).rtEvent_IRWave += new BLEConnection.returnEvent(rtEvent_IRWave);
                    ((BLEConnection)connection).rtEvent_RWave += new BLEConnection.returnEvent(rtEvent_RWave);
                }
                else
                {
                    ((BLEConnection)connection).rtEvent_IRWave -= new BLEConnection.returnEvent(rtEvent_IRWave);
                    ((BLEConnection)connection).rtEvent_RWave -= new BLEConnection.returnEvent(rtEvent_RWave);
                }

                if (waveform_Status == Waveform.Enable)
                {
                    showWaveform_0 = new byte[] { 0x51, 0x3A, 0x04, 0x00, 0x00, 0x00, 0xA3 };

                    byte[] Recv0 = connection.SendAndReceive(showWaveform_0, 8);

                    // A failed first echo returns at once. The finally block still runs and
                    // removes both wave subscriptions.
                    if (!(showWaveform_0[2] == Recv0[2]))
                    {
                        tmp = false;
                        return tmp;
                    }
                }

                if (tmp)
                {
                    byte[] showWaveform_1 = new byte[] { 0x51, 0x47, 0x00, 0x00, 0x00, 0x00, 0xA3 };
                    // 0x23 here, unlike 0x02 in SPO2Monitoring, selects waveform output on the
                    // same 0x47 command.
                    if (waveform_Status == Waveform.Enable)
                        showWaveform_1[2] = 0x23;

                    byte[] Recv1 = connection.SendAndReceive(showWaveform_1, 8);

                    if (!(showWaveform_1[2] == Recv1[2]))
                        tmp = false;
                }

            }
            catch (Exception ex)
            {
                tmp = false;
                throw ex;
            }
            finally
            {
                // The rollback covers both the early return and the exception path, because each
                // sets tmp to false first.
                if (tmp == false)
                {
                    if (waveform_Status == Waveform.Enable)
                    {
                        ((BLEConnection)connection).rtEvent_IRWave -= new BLEConnection.returnEvent(rtEvent_IRWave);
                        ((BLEConnection)connection).rtEvent_RWave -= new BLEConnection.returnEvent(rtEvent_RWave);
                    }
                }
            }

            return tmp;
        }

        /// <summary>
        /// Infrared-channel packets pass the same null and checksum checks as monitor packets
        /// before Spo2Wave parses them.
        /// </summary>
        void rtEvent_IRWave(byte[] tmp1)
        {
            if (tmp1 != null)
            {
                if (MeterCmdUtil.IsDoLastByteCheckSumSuccess(tmp1))
                {
                    Spo2Wave tmp = new Spo2Wave(tmp1);
                    returnEventIRWave handler = SPO2IRWaveEvent;
                    if (handler != null)
                        handler(tmp);
                }
            }
        }

        /// <summary>
        /// Handles the second wave channel with logic that mirrors rtEvent_IRWave but raises
        /// SPO2RWaveEvent.
        /// </summary>
        void rtEvent_RWave(byte[] tmp1)
        {
            if (tmp1 != null)
            {
                if (MeterCmdUtil.IsDoLastByteCheckSumSuccess(tmp1))
                {
                    Spo2Wave tmp = new Spo2Wave(tmp1);
                    returnEventRWave handler = SPO2RWaveEvent;
                    if (handler != null)
                        handler(tmp);
                }
            }

        }
        #endregion
    }
}
