/*
 * Wraps one serial port for line-based text exchange and keeps a ring log of status and error
 * messages. Open sets the port up through CommOpenPort and records its name and CommStatus, which
 * Write, Read and WriteRead check before touching the port; Close resets both. Every message goes
 * through CommError into ErrLog and LastErr, and ErrorLog returns the stored messages oldest
 * first. Public methods report 1 for success and 0 for failure instead of throwing.
 */
using System;
using Microsoft.VisualBasic;

namespace SPortV
{
    public class SPortV
    {
        /// <summary>
        /// Assigned by CommOpenPort; stays null until the first open attempt succeeds.
        /// </summary>
        private System.IO.Ports.SerialPort Port;
        private string COMName;
        private int PortTimeout;
        /// <summary>
        /// Set to 1 after a successful open and 0 otherwise; Write, Read and WriteRead return 0
        /// without using the port while it is 0.
        /// </summary>
        int CommStatus;
        string[] ErrLog;
        /// <summary>
        /// Next slot to write; once the ring has wrapped it is also the oldest entry.
        /// </summary>
        int ErrLogIndex;
        string LastErr;

        public SPortV()
        {
            COMName = "";
            PortTimeout = 200;
            CommStatus = 0;
            // Size 101 gives an upper bound of 100, so the ring keeps the latest 101 messages.
            ErrLog = new string[101];
            ErrLogIndex = 0;
        }

        public int Open(string pname, int timeout = 200, int baudrate = 9600)
        {
            int Open_Err;

            // COMName holds the port's name while it is open. Later Open calls then return 0 with
            // an "already open" or "open earlier" message until Close clears it.
            if (Strings.Len(COMName) == 0)
            {
                CommStatus = CommOpenPort(pname, timeout, baudrate);
                COMName = pname;
                Open_Err = CommStatus;

                // CommOpenPort returns 1 on success and 0 when opening threw.
                if (CommStatus > 0)
                {
                    CommError("Port " + COMName + " is now open");
                }

                else
                {
                    CommError("Can't open Port " + COMName);
                    // Cleared so a later Open can try again; the exception text was already logged
                    // by CommOpenPort before this message.
                    COMName = "";
                }
            }

            else
            {
                if (string.Compare(pname, COMName) == 0)
                {
                    CommError("Port " + COMName + " is already open");
                }

                else
                {
                    CommError("Port was open earlier as " + COMName);
                }

                Open_Err = 0;
            }

            return Open_Err;
        }

        int CommOpenPort(string pname, int timeout = 200, int baudrate = 9600)
        {
            int Init_Err;

            try
            {
                Port = My.MyProject.Computer.Ports.OpenSerialPort(pname, baudrate);
                Port.ReadTimeout = timeout;
                Port.WriteTimeout = timeout;
                // WriteLine appends this ending and ReadLine waits for it.
                Port.NewLine = "\r\n";
                Init_Err = 1;
            }

            catch (Exception ex)
            {
                CommError("CommOpenPort " + ex.Message);
                Init_Err = 0;
            }

            return Init_Err;
        }

        public int Close()
        {
            int Close_Err;

            // Status and name are reset even when closing fails, so Open can be called again
            // afterwards.
            Close_Err = CommClosePort();
            CommStatus = 0;
            COMName = "";
            return Close_Err;
        }

        int CommClosePort()
        {
            int ClosePort_Err;

            try
            {
                Port.Close();
                ClosePort_Err = 1;
            }

            catch (Exception ex)
            {
                CommError("CommClosePort " + ex.Message);
                ClosePort_Err = 0;
            }

            return ClosePort_Err;
        }

        void CommError(string errmessage)
        {
            CommLogError(errmessage);
            LastErr = errmessage;
        }

        void CommLogError(string errmessage)
        {
            ErrLog[ErrLogIndex] = errmessage;
            ErrLogIndex += 1;

            // After slot 100 is written the index becomes 101, which exceeds the bound and wraps
            // to 0.
            if (ErrLogIndex > Information.UBound(ErrLog, 1))
            {
                ErrLogIndex = 0;
            }
        }

        public string ErrorLog()
        {
            string Error_Log;
            int i;
            string SError_Log = "";

            // Scans from the oldest slot to the end, skipping slots never written; with 3 messages
            // the index is 3, slots 3 to 100 are empty, and the second loop adds slots 0 to 2.
            // Each message is followed by a CRLF.
            for (i = ErrLogIndex; i <= Information.UBound(ErrLog, 1); ++i)
            {
                if (Strings.Len(ErrLog[i]) > 0)
                {
                    SError_Log = SError_Log + ErrLog[i] + Constants.vbCrLf;
                }
            }

            if (ErrLogIndex == 0)
            {
                Error_Log = SError_Log;
            }

            else
            {
                // After 105 messages the index is 4, so slots 4 to 100 came first and slots 0 to 3
                // finish the log.
                for (i = 0; i <= ErrLogIndex - 1; ++i)
                {
                    SError_Log = SError_Log + ErrLog[i] + Constants.vbCrLf;
                }

                Error_Log = SError_Log;
            }

            return Error_Log;
        }

        /// <summary>
        /// Null until the first message is recorded.
        /// </summary>
        public string LastError()
        {
            return LastErr;
        }

        public int Write(string strout)
        {
            int Write_Err;

            if (CommStatus == 0)
            {
                Write_Err = 0;
            }

            else
            {
                try
                {
                    Port.WriteLine(strout);
                    Write_Err = 1;
                }

                catch (Exception ex)
                {
                    CommError("Write " + ex.Message);
                    Write_Err = 0;
                }
            }

            return Write_Err;
        }

        public int Read(ref string strin)
        {
            int Read_Err;

            if (CommStatus == 0)
            {
                Read_Err = 0;
            }

            else
            {
                try
                {
                    // Waits up to ReadTimeout milliseconds for a CRLF-terminated line; a timeout
                    // is caught, logged and returns an empty string.
                    strin = Port.ReadLine();
                    Read_Err = 1;
                }

                catch (Exception ex)
                {
                    CommError("Read " + ex.Message);
                    strin = "";
                    Read_Err = 0;
                }
            }

            return Read_Err;
        }

        public int WriteRead(string strout, ref string strin)
        {
            int WE, RE, WR_Err = 0;
            if (CommStatus == 0)
            {
                WR_Err = 0;
            }

            else
            {
                // Read still runs when Write failed, so a reply is attempted either way; the
                // result is 1 only when both returned 1.
                WE = Write(strout);
                RE = Read(ref strin);

                if (WE > 0 & RE > 0)
                {
                    WR_Err = 1;
                }

                else
                {
                    WR_Err = 0;
                }
            }

            return WR_Err;
        }
    }
}
