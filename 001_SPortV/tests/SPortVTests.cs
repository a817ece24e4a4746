/*
 * xUnit tests that drive one SPortV per test against a device port named by LED_PORT, and check
 * what the device logged to the LED_LOG file. xUnit builds a fresh instance for each test, so
 * every test gets its own unopened port and its own starting offset into the device log. Dispose
 * then closes that port. Most tests open the port, call Write, Read or WriteRead, and assert on
 * the 1/0 result together with LastError and ErrorLog.
 */
using System;
using System.IO;
using System.Threading;
using Xunit;

namespace SPortV.Tests
{
    // Runs against the LED controller stand-in (stubs/led-controller/run.sh), which sets LED_PORT
    // and LED_LOG.
    public class SPortVTests : IDisposable
    {
        static readonly string PortName = Environment.GetEnvironmentVariable("LED_PORT");
        static readonly string DeviceLog = Environment.GetEnvironmentVariable("LED_LOG");
        readonly SPortV port = new SPortV();
        /// <summary>
        /// Taken when the test object is built, so only log bytes appended during this test are
        /// checked; LED_LOG must name an existing file.
        /// </summary>
        readonly long logStart = new FileInfo(DeviceLog).Length;

        public void Dispose()
        {
            // Runs after every test, including tests whose Open failed or that never opened a
            // port; the result is ignored.
            port.Close();
        }

        // Waits for the device to log the line sent since the test began.
        void AssertDeviceReceived(string line)
        {
            string received = "";
            // Polls at most 50 times with 20 ms sleeps, about one second. The appended "\r\n"
            // makes only a whole line match, so "AVA29" would not match a logged "AVA290".
            for (int i = 0; i < 50 && !received.Contains(line + "\r\n"); i++)
            {
                Thread.Sleep(20);
                // Reopened on each pass so fresh content is read; FileShare.ReadWrite lets it open
                // while the device side still has the file open for writing.
                using (var log = new FileStream(DeviceLog, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
                {
                    log.Seek(logStart, SeekOrigin.Begin);
                    received = new StreamReader(log).ReadToEnd();
                }
            }
            Assert.Contains(line + "\r\n", received);
        }

        // Opens the port and reads away the answers to lines that were sent before this test.
        void OpenWithNothingToRead()
        {
            port.Open(PortName);
            string stale = null;
            // Keeps reading until Read stops returning 1; as ReadWithNothingToReadTimesOut shows,
            // 0 means a timeout, so this ends after one timeout.
            while (port.Read(ref stale) == 1)
            {
            }
        }

        [Fact]
        public void OpenOpensThePort()
        {
            Assert.Equal(1, port.Open(PortName));
            Assert.Equal("Port " + PortName + " is now open", port.LastError());
        }

        [Fact]
        public void OpenFailsOnAMissingPortAndCanBeTriedAgain()
        {
            Assert.Equal(0, port.Open("/dev/ttyUSB-missing"));
            Assert.Equal("Can't open Port /dev/ttyUSB-missing", port.LastError());
            Assert.StartsWith("CommOpenPort ", port.ErrorLog());

            Assert.Equal(1, port.Open(PortName));
        }

        [Fact]
        public void OpenWhileOpenFails()
        {
            port.Open(PortName);

            Assert.Equal(0, port.Open(PortName));
            Assert.Equal("Port " + PortName + " is already open", port.LastError());
            Assert.Equal(0, port.Open("/dev/ttyUSB9"));
            // A second Open under another name reports the name the port is already open under.
            Assert.Equal("Port was open earlier as " + PortName, port.LastError());
        }

        [Fact]
        public void CloseClosesThePortSoItOpensAgain()
        {
            port.Open(PortName);

            Assert.Equal(1, port.Close());
            Assert.Equal(0, port.Write("after close"));
            Assert.Equal(1, port.Open(PortName));
        }

        [Fact]
        public void WriteSendsALineToTheDevice()
        {
            port.Open(PortName);

            Assert.Equal(1, port.Write("AVA290"));
            AssertDeviceReceived("AVA290");
        }

        [Fact]
        public void WriteWithNoPortOpenFailsAndKeepsLastError()
        {
            port.Open("/dev/ttyUSB-missing");

            Assert.Equal(0, port.Write("AVA290"));
            // The failed Write must not replace the message left by the failed Open.
            Assert.Equal("Can't open Port /dev/ttyUSB-missing", port.LastError());
        }

        [Fact]
        public void ReadReturnsTheDevicesAnswer()
        {
            OpenWithNothingToRead();
            port.Write("AVB100");
            string answer = null;

            Assert.Equal(1, port.Read(ref answer));
            Assert.Equal("AVB100", answer);
        }

        [Fact]
        public void ReadWithNothingToReadTimesOut()
        {
            OpenWithNothingToRead();
            string answer = "old";

            Assert.Equal(0, port.Read(ref answer));
            // On a timeout Read clears the ref argument to "" rather than leaving "old".
            Assert.Equal("", answer);
            Assert.StartsWith("Read ", port.LastError());
            Assert.Contains(port.LastError(), port.ErrorLog());
        }

        [Fact]
        public void WriteReadSendsAndReturnsTheAnswer()
        {
            OpenWithNothingToRead();
            string answer = null;

            Assert.Equal(1, port.WriteRead("AVC430", ref answer));
            Assert.Equal("AVC430", answer);
            AssertDeviceReceived("AVC430");
        }

        [Fact]
        public void ErrorLogKeepsTheNewest101MessagesOldestFirst()
        {
            // Each failed Open logs two messages: "CommOpenPort ..." and "Can't open Port ...".
            for (int i = 0; i < 60; i++)
            {
                port.Open("/dev/ttyUSB-missing" + i);
            }

            // Sixty failed opens log 120 messages, and keeping the newest 101 drops 19. Those are
            // the 18 from missing0 to missing8 plus the "CommOpenPort" line of missing9, so the
            // first kept line is missing9's "Can't open Port".
            string[] log = port.ErrorLog().Split(new[] { "\r\n" }, StringSplitOptions.RemoveEmptyEntries);
            Assert.Equal(101, log.Length);
            Assert.Equal("Can't open Port /dev/ttyUSB-missing9", log[0]);
            Assert.Equal("Can't open Port /dev/ttyUSB-missing59", log[100]);
            Assert.Equal(log[100], port.LastError());
        }
    }
}
