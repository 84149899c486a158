/*
 * Checks that handlers added through _DTrioPCEvents_Event run on each load until they are removed
 * or the control is disposed. It also checks that AxTrioPC raises a channel event when the
 * controller sends on that channel. xUnit makes a new instance for each test, so each test gets a
 * new Controller on a free port with its own temp folder. CONTROLLER_PORT points at that
 * Controller before TrioPC.Open reads it.
 */
namespace Libraries.Tests {
    using System;
    using System.Collections.Generic;
    using System.IO;
    using System.Threading;
    using System.Windows.Forms;
    using AxTrioPC = AxTrioPCLib.AxTrioPC;
    using ControllerStub;
    using TrioPCLib;
    using TrioPCStub;
    using Xunit;

    public class EventTests : IDisposable {
        readonly string folder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName());
        readonly Controller controller;
        readonly TrioPC control = new TrioPC();

        public EventTests() {
            // Port 0 lets the system pick a free port; Controller.Port reads the one actually
            // bound.
            controller = new Controller(0, folder);
            Environment.SetEnvironmentVariable("CONTROLLER_PORT", controller.Port.ToString());
            control.HostAddress = "127.0.0.1";
        }

        public void Dispose() {
            control.Dispose();
            controller.Stop();
        }

        // Sends this test assembly to the controller, which answers with one message.
        bool Load() {
            // Memory 0 stores the file under TEMP, and protocol 2 is named MC4xx; with timeout
            // false the wait has no limit. The controller sends one MSG line, raised as OnMessage
            // with the text after MSG, and then OK, which returns true.
            return control.TextFileLoader(typeof(EventTests).Assembly.Location, 0, "FILE", 2, false, 0, false, 0);
        }

        [Fact]
        public void HandlersAreCalledUntilRemovedOrDisposed() {
            _DTrioPCEvents_Event events = control;
            List<string> messages = new List<string>();
            List<short> progress = new List<short>();
            _DTrioPCEvents_OnMessageEventHandler onMessage = message => messages.Add(message);
            // TextFileLoader posts a last OnProgress of -1 after it returns; the filter keeps only
            // the transfer's values from 0 to 100.
            _DTrioPCEvents_OnProgressEventHandler onProgress = (text, value) => { if (value >= 0) progress.Add(value); };
            events.OnMessage += onMessage;
            events.OnProgress += onProgress;
            Assert.True(control.Open(2, 0));

            Assert.True(Load());
            Assert.StartsWith("Stored FILE in TEMP memory", Assert.Single(messages));
            Assert.Equal(new short[] { 0, 100 }, new[] { progress[0], progress[progress.Count - 1] });

            events.OnMessage -= onMessage;
            events.OnProgress -= onProgress;
            int calls = progress.Count;
            Assert.True(Load());
            Assert.Single(messages);
            Assert.Equal(calls, progress.Count);

            events.OnMessage += onMessage;
            control.Dispose();
            Assert.False(Load());
            Assert.Single(messages);
        }

        [Fact]
        public void EachHandlerHasItsOwnSink() {
            _DTrioPCEvents_Event events = control;
            int first = 0, second = 0;
            _DTrioPCEvents_OnMessageEventHandler onFirst = message => first++;
            events.OnMessage += onFirst;
            events.OnMessage += message => second++;
            Assert.True(control.Open(2, 0));
            Load();
            Assert.Equal(new[] { 1, 1 }, new[] { first, second });

            // A new lambda compiles to a different method, so this removes nothing and both
            // handlers still run.
            events.OnMessage -= message => first++;
            Load();
            Assert.Equal(new[] { 2, 2 }, new[] { first, second });

            events.OnMessage -= onFirst;
            Load();
            Assert.Equal(new[] { 2, 3 }, new[] { first, second });
        }

        [Fact]
        public void AxTrioPCRaisesChannel5WhenTheControllerSendsOnIt() {
            // TrioPC captures SynchronizationContext.Current when AxTrioPC constructs it, so this
            // line must come first for channel events to be posted to the message loop that
            // DoEvents pumps.
            SynchronizationContext.SetSynchronizationContext(new WindowsFormsSynchronizationContext());
            using (Form form = new Form()) {
                AxTrioPC ax = new AxTrioPC();
                form.Controls.Add(ax);
                form.Show();
                int received = 0;
                ax.OnReceiveChannel5 += (sender, e) => { Assert.Same(ax, sender); received++; };
                ax.HostAddress = "127.0.0.1";
                Assert.True(ax.Open(2, 0));
                // Stop waits for the controller's OK, so the controller has already listed this
                // connection when Send runs next.
                Assert.True(ax.Stop("TEXT_FILE_LOADER_PROGRAM"));

                controller.Send("5 hello");
                DateTime deadline = DateTime.Now.AddSeconds(10);
                while (received == 0 && DateTime.Now < deadline) {
                    Application.DoEvents();
                    Thread.Sleep(10);
                }
                Assert.Equal(1, received);
            }
        }
    }
}
