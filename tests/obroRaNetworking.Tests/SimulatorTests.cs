/*
 * Integration tests that drive a simulated controller through a real client over the gpascii link.
 * SimulatorFixture starts the server, points the client at the port the server is actually using,
 * waits for both threads to reach Running, and then polls until the controller reports ready.
 * Tests send text commands through Ask or AskUntil and compare the upper-cased echoes. Some tests
 * also read or change the server's Controller and Imm objects directly. Tests that change settings
 * restore them before they assert, so a failed assertion does not leave the shared simulator
 * altered for the tests that follow.
 */
using System;
using System.Globalization;
using System.Linq;
using System.Threading;
using obroRa.Networking;
using RALBETO.Framework.Networking;
using RALBETO.Framework.Threading;
using Xunit;

namespace obroRa.Networking.Tests
{
    /// <summary>
    /// Starts the simulated controller with its default recipe and connects the gpascii client.
    /// </summary>
    public sealed class SimulatorFixture : IDisposable
    {
        /// <summary>
        /// The port is set to 0 here, and the client is given Server.Server.Port only after Start,
        /// so it connects to the port actually in use.
        /// </summary>
        public readonly SimulatorServer Server = new SimulatorServer { Port = 0 };
        public readonly obroRaClient Client = new obroRaClient();

        public SimulatorFixture()
        {
            // The server must be running before the client starts, because the client needs the
            // server's port.
            Assert.True(WaitForRunning(Server, () => Server.Start()));
            Client.Port = Server.Server.Port;
            Assert.True(WaitForRunning(Client, () => Client.Start()));
            // The fixture polls instead of asking once because a freshly started simulator may not
            // report ready at once.
            Assert.Equal("P8161=1", AskUntil("p8161", r => r == "P8161=1")); // controller ready
        }

        /// <summary>
        /// Any change away from Starting releases the wait, so a failed start does not hang. The
        /// result is true only if start() returned true and Running was reached within 10 s.
        /// Because of the &amp;&amp; short-circuit, a false start() skips the wait.
        /// </summary>
        private static bool WaitForRunning(CoreThread thread, Func<bool> start)
        {
            var running = new ManualResetEvent(false);
            thread.StateChanged += (s, e) => { if (thread.State != CoreThread.ThreadState.Starting) running.Set(); };
            return start() && running.WaitOne(10000) && thread.State == CoreThread.ThreadState.Running;
        }

        /// <summary>The reply packet to one command, or null when none came within 20 s (a busy machine
        /// can hold up the first replies of a simulator that has just started).</summary>
        public Packet Transact(string command)
        {
            GpAsciiPacket request;
            // Send hands back the request packet so that its ID can be matched against incoming
            // replies.
            Assert.True(Client.Send<GpAsciiPacket, GpAsciiPacketData>(out request, new GpAsciiPacketData(command)));
            Packet reply;
            // Replies with another ID, such as late answers to earlier commands, are discarded.
            // Each wait restarts the 20 s limit, so null comes back only after 20 s with no packet
            // at all.
            while (Client.WaitHandle.WaitOne(20000))
            {
                if (Client.Read(out reply) && reply.ID == request.ID) return reply;
            }
            return null;
        }

        public string Ask(string command)
        {
            // IsType fails the test on a null or NakPacket reply instead of letting a
            // NullReferenceException surface.
            return Assert.IsType<GpAsciiPacket>(Transact(command)).Text;
        }

        /// <summary>Asks until the reply satisfies the condition, for at most 5 s.</summary>
        public string AskUntil(string command, Func<string, bool> condition)
        {
            var reply = Ask(command);
            // The loop allows at most 100 retries 50 ms apart, plus the round trips. The last
            // reply is returned even if the condition was never met, so the caller's assertion
            // reports the failure.
            for (var i = 0; i < 100 && !condition(reply); i++)
            {
                Thread.Sleep(50);
                reply = Ask(command);
            }
            return reply;
        }

        public void Dispose()
        {
            // The client is stopped before the server it is connected to.
            Client.Stop(5000);
            Server.Stop(5000);
        }
    }

    /// <summary>
    /// Sharing the "Simulator" collection makes xUnit run this class and HomingTests one after the
    /// other, while each class still gets its own SimulatorFixture.
    /// </summary>
    [Collection("Simulator")]
    public class SimulatorTests : IClassFixture<SimulatorFixture>
    {
        private readonly SimulatorFixture _sim;

        public SimulatorTests(SimulatorFixture sim) { _sim = sim; }

        /// <summary>
        /// Parses the text after the first '=' with InvariantCulture, so '.' is the decimal point
        /// on any machine; for example, "MOTOR[2].ACTPOS=499.8" gives 499.8.
        /// </summary>
        internal static double Value(string reply)
        {
            return double.Parse(reply.Substring(reply.IndexOf('=') + 1), CultureInfo.InvariantCulture);
        }

        [Fact]
        public void RecipeIsLoadedAndVariablesAreReadAndWritten()
        {
            Assert.Equal("P422=2", _sim.Ask("p422"));                    // controller type from the recipe
            Assert.Equal("P6816=1\r\nP6817=1", _sim.Ask("p6816..6817"));  // motors enabled
            // Two commands on one line produce their replies joined by CRLF, and the assignment is
            // echoed as written.
            Assert.Equal("P662=1\r\nP100=0", _sim.Ask("p662=1 P100"));
            Assert.Equal("P662=0", _sim.Ask("p662=0"));
            Assert.Equal("Q60=1", _sim.Ask("&0 q60=1"));                // after a coordinate system, as the setup name is written
            var reply = _sim.Ask("p0..2999");                               // a reply over 8 KB
            // 3000 values joined by line breaks split into 3000 parts; a trailing newline would
            // add an empty extra part.
            Assert.Equal(3000, reply.Split('\n').Length);
        }

        [Fact]
        public void IndexedNamedVariablesOfEachTypeAreWrittenAndRead()
        {
            // Elements of motors the recipe does not have, so no PLC changes them.
            Assert.Equal("P_SYNCLOSEPINS_STATUS_ARR[31]=7.5", _sim.Ask("p_synclosepins_status_arr[31]=7.5"));
            Assert.Equal("P_FE_ITH_RECOVERY[20]=2", _sim.Ask("p_fe_ith_recovery[20]=2"));
            Assert.Equal("P_CLOSE_PIN_LATCH[20]=1", _sim.Ask("p_close_pin_latch[20]=1"));
            Assert.Equal("P_SYNCLOSEPINS_STATUS_ARR[31]=7.5", _sim.Ask("p_synclosepins_status_arr[31]"));
            Assert.Equal("P_FE_ITH_RECOVERY[20]=2", _sim.Ask("p_fe_ith_recovery[20]"));
            Assert.Equal("P_CLOSE_PIN_LATCH[20]=1", _sim.Ask("p_close_pin_latch[20]"));
        }

        [Fact]
        public void MotorJogsToItsPosition()
        {
            Assert.Equal("MOTOR[2].JOGSPEED=100", _sim.Ask("Motor[2].JogSpeed=100"));
            Assert.Equal("#2J=500", _sim.Ask("#2j=500"));
            // The poll stops within 1 count of 500, and the assertion then checks the value
            // rounded to 0 decimal places.
            var reply = _sim.AskUntil("Motor[2].ActPos", r => Math.Abs(Value(r) - 500) < 1);
            Assert.Equal(500, Value(reply), 0);
        }

        [Fact]
        public void SoftStopSlowsTheLastStretchOfADownwardMove()
        {
            // The motor is first moved to 100 so that the downward move starts from a known
            // position.
            _sim.Ask("Motor[2].JogSpeed=100");
            _sim.Ask("#2j=100");
            _sim.AskUntil("Motor[2].ActPos", r => Math.Abs(Value(r) - 100) < 1);
            _sim.Ask("p5=1000 p6=5 p7=10");          // feed rate, soft-stop distance, soft-stop feed rate
            _sim.Ask("&2#2->X");
            _sim.Ask("&2b1r");
            // From 100 to 0 the soft stop runs the last 5 at 10 per second, the 95 before it at 1000.
            var reply = _sim.AskUntil("Motor[2].ActPos", r => Value(r) < 5);
            // These cleanup commands run before the assertion so that they still run if it fails.
            _sim.Ask("&2a");
            _sim.Ask("&2undefine");
            // The poll stops at the first reading below 5, and the range also rejects a reading
            // below 0.
            Assert.InRange(Value(reply), 0, 5);
        }

        [Fact]
        public void PlcIsEnabledAndDisabled()
        {
            Assert.Equal("ENABLE PLC 3", _sim.Ask("enable plc 3"));
            // Single throws unless exactly one PLC numbered 3 is reported.
            Assert.NotEqual("disabled", _sim.Server.Controller.GetPlcStatus().Single(p => p.Number == 3).State);
            Assert.Equal("DISABLE PLC 3", _sim.Ask("disable plc 3"));
            Assert.Equal("disabled", _sim.Server.Controller.GetPlcStatus().Single(p => p.Number == 3).State);
            Assert.Equal("ENABLE PLC 3", _sim.Ask("&1 enable plc 3"));   // after a coordinate system
            Assert.NotEqual("disabled", _sim.Server.Controller.GetPlcStatus().Single(p => p.Number == 3).State);
            _sim.Ask("disable plc 3");
        }

        [Fact]
        public void ResetIsAccepted()
        {
            Assert.Equal("$$$", _sim.Ask("$$$"));
        }

        [Fact]
        public void FiniteGatherCollectsAndTheSimulationGoesOn()
        {
            Assert.StartsWith("GATHER.ADDR[0]=$", _sim.Ask("Gather.Addr[0]=Sys.ServoCount.a"));
            _sim.Ask("Gather.Addr[1]=Sys.P[900].a");
            Assert.Equal("GATHER.ITEMS=2", _sim.Ask("Gather.Items=2"));
            _sim.Ask("Gather.MaxSamples=5");
            _sim.Ask("Gather.Period=1");
            _sim.Ask("p900=7");
            Assert.Equal("GATHER.ENABLE=2", _sim.Ask("Gather.Enable=2"));
            // With MaxSamples set to 5, the count is expected to stop at 5, which AskUntil waits
            // for.
            Assert.Equal("GATHER.SAMPLECOUNT[0]=5", _sim.AskUntil("Gather.SampleCount[0]", r => r.EndsWith("=5")));
            // A P-variable is sampled as it is when gathered, not as it was when its address was set.
            var sample = (GatherPacket)_sim.Server.ProcessClientPacket(new Client(_sim.Server), new GatherPacket(0, GatherPacket.Command.Generate));
            Assert.EndsWith(" 7", sample.Line);
            GatherPacket request;                                           // the same asked over the link
            Assert.True(_sim.Client.Send<GatherPacket>(out request, new byte[] { (byte)GatherPacket.Command.Generate }));
            Packet reply = null;
            // The loop also ends on a timeout or a failed Read, so reply may be null or an
            // unrelated packet; IsType catches both cases.
            while (_sim.Client.WaitHandle.WaitOne(20000) && _sim.Client.Read(out reply) && reply.ID != request.ID) { }
            Assert.EndsWith(" 7", Assert.IsType<GatherPacket>(reply).Line);
            var servoCount = Value(_sim.Ask("Sys.ServoCount"));
            // Sys.ServoCount still rising after the finite gather has ended shows that the
            // simulation keeps running.
            Assert.True(Value(_sim.AskUntil("Sys.ServoCount", r => Value(r) > servoCount)) > servoCount);
            _sim.Ask("Gather.Enable=0");
        }

        [Fact]
        public void GatherAddressReachesAnElementOfAnArrayProperty()
        {
            // The recipe puts motor 1 in coordinate system 1, whose Motors is a property.
            Assert.StartsWith("GATHER.ADDR[0]=$", _sim.Ask("Gather.Addr[0]=Sys.Coord[1].Motors[0].a"));
        }

        [Fact]
        public void AnalogInputsOfTheRecipeReachTheController()
        {
            var path = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "AiRecipe.xml");
            // Copies the default recipe to a temporary file with one analog input inserted before
            // the closing Setup tag.
            System.IO.File.WriteAllText(path, System.IO.File.ReadAllText("Setups/_DefaultSimulation.xml").Replace("</Setup>",
                "<AnalogInputSetup><NewDataSet><AnalogInput><AiID>1</AiID><description>Cavity</description><type>1</type><span>20000</span><Offset>0</Offset></AnalogInput></NewDataSet></AnalogInputSetup></Setup>"));
            // The reload replaces the recipe in the simulator that this class shares, so tests
            // running after this one see the new recipe.
            Assert.True(_sim.Server.ReloadRecipe(path));
            Assert.Equal("P148=1\r\nP244=20000", _sim.Ask("p148 p244"));   // input 1: type Pressure, span
            Assert.Equal("Cavity", QVariables.ToAiDescription(_sim.Server.Controller.Q, QVariables.AiDescriptionIndex(0)));
        }

        [Fact]
        public void SetupWithoutDecimalSeparatorLoads()
        {
            var path = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "NoSeparatorRecipe.xml");
            // Drops the DecimalSeparator attribute; the value must still load as 0.1.
            System.IO.File.WriteAllText(path, System.IO.File.ReadAllText("Setups/_DefaultSimulation.xml").Replace(" DecimalSeparator=\".\"", ""));
            Assert.True(_sim.Server.ReloadRecipe(path));
            Assert.Equal("P1131=0.1", _sim.Ask("p1131"));                    // _slow_jog_inc
        }

        [Fact]
        public void NoiseSettingsSurviveSaveAndReload()
        {
            var doc = new System.Xml.XmlDocument();
            doc.LoadXml("<Motors><PinNoise NoiseType=\"Random\" seed=\"7\" /><Motor ID=\"1\"><PinNoise NoiseType=\"Random\" NoiseMagnitude=\"0.5\" seed=\"7\" /></Motor></Motors>");
            var pin = Models.Noise.NoiseClass.Pin;
            // The default noise comes from the Motors-level PinNoise, and the motor's own PinNoise
            // is then read and written back against that default.
            var defaultNoise = Models.Noise.CreateNoise(doc.DocumentElement, pin);
            var saved = doc.CreateElement("Motor");
            Models.Noise.CreateNoise((System.Xml.XmlElement)doc.DocumentElement.LastChild, pin, defaultNoise).Write(saved, pin, defaultNoise);
            // The written element carries NoiseType, NoiseMagnitude and seed.
            Assert.Equal("<PinNoise NoiseType=\"Random\" NoiseMagnitude=\"0.5\" seed=\"7\" />", saved.InnerXml);
        }

        [Fact]
        public void BadCommandGetsAnErrorReply()
        {
            // Transact is used here because Ask would fail the test on a NakPacket.
            Assert.IsType<NakPacket>(_sim.Transact("xyzzy"));
            Assert.IsType<NakPacket>(_sim.Transact("Gather.Enable=1"));
            Assert.IsType<NakPacket>(_sim.Transact("#1 jump"));
        }
    }

    /// <summary>Homes the default recipe's motors, so it has a simulator of its own, started after the
    /// other one is done.</summary>
    [Collection("Simulator")]
    public class HomingTests : IClassFixture<SimulatorFixture>
    {
        private readonly SimulatorFixture _sim;

        public HomingTests(SimulatorFixture sim) { _sim = sim; }

        [Fact]
        public void HomedMotorsStaySelected()
        {
            Assert.Equal("P24=15", _sim.Ask("p24=15"));                     // all four motors selected
            _sim.Ask("p609=11");                                            // home
            // p503 must first read 2. The next loop then waits up to 60 polls, 1 s apart, for p503
            // to read anything else, and it does not fail if time runs out.
            Assert.Equal("P503=2", _sim.AskUntil("p503", r => r == "P503=2"));
            for (var i = 0; i < 60 && _sim.Ask("p503") == "P503=2"; i++) Thread.Sleep(1000);
            Assert.Equal("P581=1\r\nP582=1\r\nP583=1\r\nP584=1", _sim.Ask("p581..584"));  // calibrated
            Assert.Equal("P24=15", _sim.Ask("p24"));
        }

        /// <summary>
        /// Repeats the homing sequence without assertions, so tests can use it as a setup step.
        /// </summary>
        private void Home()
        {
            _sim.Ask("p24=15");
            _sim.Ask("p609=11");
            _sim.AskUntil("p503", r => r == "P503=2");
            for (var i = 0; i < 60 && _sim.Ask("p503") == "P503=2"; i++) Thread.Sleep(1000);
        }

        private double PinPosition(int motor)
        {
            var m = _sim.Server.Controller.Motor[motor];
            // For example, ActPos 10500 with HomePos 500 gives (10500 − 500) / 1000 = 10 mm.
            return (m.ActPos - m.HomePos) / 1000;   // the default recipe's 1000 counts per mm
        }

        [Fact]
        public void FollowingErrorClosesThePinWhenOnlyClosingIsSet()
        {
            _sim.Server.Imm.InjectionInhibit = true;                        // no cycle moves the pin
            Home();
            var bits = (long)SimulatorTests.Value(_sim.Ask("p15"));
            // Close pins on a following error (bit 19), neither not-ready (17) nor error (18), at once.
            _sim.Ask(string.Format("p15={0} p953=1", (bits & ~(3L << 17)) | (1L << 19)));
            _sim.Ask("Motor[1].FeWarn=1");
            _sim.Ask("p24=1");
            _sim.Ask("p609=7");                                             // open pin 1
            // The first loop waits until the position is 9 or less, and the second waits until it
            // is back to at least 9.5. Each loop is capped at 100 polls of 50 ms and does not fail
            // on timeout.
            for (var i = 0; i < 100 && PinPosition(1) > 9; i++) Thread.Sleep(50);
            for (var i = 0; i < 100 && PinPosition(1) < 9.5; i++) Thread.Sleep(50);
            var position = PinPosition(1);
            // The settings are restored before the assertion so that a failure does not leave them
            // changed for later tests.
            _sim.Ask("Motor[1].FeWarn=0");
            _sim.Ask(string.Format("p15={0} p953=0", bits));
            _sim.Server.Imm.InjectionInhibit = false;
            Assert.InRange(position, 9.5, 10.5);                            // closed at 10 mm
        }

        [Fact]
        public void PinOnTheSecondInjectionOpensAtItsScrewPosition()
        {
            var controller = _sim.Server.Controller;
            var bits = (long)SimulatorTests.Value(_sim.Ask("p15"));
            // Screw 2 in use, its stroke of 60 from 0 read as counts 0 to 10000; pin 1 on injection 2
            // opens when that screw reaches 30, count 5000.
            _sim.Ask(string.Format("p15={0} p414=10000 p415=0 p416=60 p417=0", bits | (1L << 7)));
            _sim.Ask("p6768=2 p1530=5 p1531=30");
            Home();
            // Waits up to 4000 polls of 5 ms for the pin position to reach 9 or less, then takes a
            // single reading of the screw's I/O data.
            for (var i = 0; i < 4000 && PinPosition(1) > 9; i++) Thread.Sleep(5);
            var screwCounts = controller.ECAT[0].IO[controller.p_a_screw_position + 1].Data;
            // The original bits and variables are put back before the range check.
            _sim.Ask(string.Format("p15={0} p6768=1 p1530=1 p1531=0", bits));
            Assert.InRange(screwCounts, 2500, 5000);
        }

        [Fact]
        public void MeltCushionTriggerInjectsTheSecondScrewInTheNextCycle()
        {
            var imm = _sim.Server.Imm;
            var bits = (long)SimulatorTests.Value(_sim.Ask("p15"));
            _sim.Ask(string.Format("p15={0}", bits | (1L << 7)));          // screw 2 in use
            imm.SecondScrewTrigger = Models.Imm.ScrewTrigger.MC;
            imm.PackDuration = imm.CoolingDuration = 100;
            Home();
            // Screw 1 injects in one cycle, its melt cushion leaves screw 2 to inject in the next.
            var injected = false;
            // The loop checks screw 2 and sleeps 50 ms after each check, for at most 600 checks,
            // which is about 30 s.
            for (var i = 0; i < 600 && !injected; i++, Thread.Sleep(50))
                injected = imm.Screws[1].MotionState == Models.Screw.MotionStates.Injecting;
            // Restores the trigger, durations and bits before the assertion so that a missed
            // injection does not leave them changed.
            imm.SecondScrewTrigger = Models.Imm.ScrewTrigger.SOI;
            imm.PackDuration = 5000;
            imm.CoolingDuration = 2000;
            _sim.Ask(string.Format("p15={0}", bits));
            Assert.True(injected);
        }
    }
}
