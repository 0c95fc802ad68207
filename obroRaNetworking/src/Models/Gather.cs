/*
 * Models a data-gathering buffer of 128 elements, each bound to a controller variable through an
 * address string ending in ".a". Tick samples the first Items elements while Enable is Finite or
 * Indefinite, throttled by Period and capped by MaxSamples. Switching into an enabled state clears
 * earlier samples first. CollectSamples turns each sample index into one space-separated text row
 * across the gathered elements. Element addresses come from a static counter shared by every
 * element, starting at 8 and stepping by 8.
 */
using System;
using System.Collections.Generic;

namespace obroRa.Networking.Models
{
    internal class Gather
    {
        public class GatherElement
        {
            /// <summary>
            /// Being static, this counter keeps rising across all Gather instances and every
            /// reassignment: the first address is $8, then $10, then $18 in hex.
            /// </summary>
            private static int _nextFauxAddress = 0x8;

            private int _fauxAddress; // e.g. "$8"
            private GpAscii.Variable _value; // e.g. "Sys.ServoCount"

            internal enum DataType
            {
                Uint32 = 0,
                Int32 = 1,
                Float = 4,
                Double = 5
            }

            private DataType _type;

            private readonly Controller _controller;

            public string Addr
            {
                get
                {
                    // The address is shown in lower-case hex, so 24 reads as "$18".
                    return string.Format("${0:x}", _fauxAddress);
                }
                set
                {
                    _SetElementAddress(value);
                }
            }

            public object Value
            {
                get
                {
                    if (_value != null)
                        return _value.Value;
                    return null;
                }
            }

            public int Type
            {
                get { return (int)_type; }
                set { _type = (DataType)value; }
            }

            private void _SetElementAddress(string address)
            {
                // The address must be at least 3 characters and end in ".a", in any case.
                // "Sys.ServoCount.A" is looked up as "Sys.ServoCount".
                if (address.Length < 3 || address.Substring(address.Length - 2).ToLower() != ".a")
                    throw new ArgumentException();
                address = address.Substring(0, address.Length - 2);

                // Get variable by path e.g. "Sys.ServoCount"
                _value = GpAscii.Variable.GetVariable(_controller, address);
                if (_value == null)
                    throw new ArgumentException();

                // A new faux address is handed out only after the lookup succeeds, so a failed set
                // consumes no address.
                _fauxAddress = _nextFauxAddress;
                _nextFauxAddress += 8;
            }

            private List<object> _samples = new List<object>();

            public GatherElement(Controller controller)
            {
                // Set defaults.
                _controller = controller;
                // By default each element reads Sys.ServoCount as Int32 until an address is
                // assigned.
                _value = GpAscii.Variable.GetVariable(controller, "Sys.ServoCount");
                Type = (int)DataType.Int32;
            }


            /// <summary>
            /// ToArray returns a copy, so callers can't change the stored samples.
            /// </summary>
            public object[] Samples => _samples.ToArray();

            public int SampleCount => _samples.Count;

            public void ResetSamples() => _samples.Clear();

            public void AddSample()
            {
                // This stores the variable's current value at this moment, or null if the element
                // has no variable.
                _samples.Add(Value);
            }
        }
        internal readonly GatherElement[] Elements;

        /// <summary>
        /// Numeric values 0 to 3; the Enable setter refuses Unsupported1.
        /// </summary>
        public enum EnableState
        {
            Disabled,
            Unsupported1,
            Finite,
            Indefinite,
        }

        public int Enable
        {
            get
            {
                return (int)_enable;
            }
            set
            {
                if (value < 0 || value > 3 || value == (int)EnableState.Unsupported1)
                    throw new ArgumentOutOfRangeException();
                _enable = (EnableState)value;
            }
        }

        private EnableState _enable;

        public int Items
        {
            get
            {
                return _items;
            }
            set
            {
                // Items may range from 0 up to the element count, 128.
                if (value < 0 || value > Elements.Length)
                    throw new ArgumentOutOfRangeException();
                _items = value;
            }
        }

        private int _items;

        public int MaxSamples
        {
            get
            {
                return _maxSamples;
            }
            set
            {
                // A MaxSamples of 0 lets no sample through, since the count check in
                // AddToCollection is already met.
                if (value < 0)
                    throw new ArgumentOutOfRangeException();
                _maxSamples = value;
            }
        }

        private int _maxSamples;

        public int Period
        {
            get
            {
                return _period;
            }
            set
            {
                // Period is limited to 0 to 65535, and 0 turns sampling off.
                if (value < 0 || value > 65535)
                    throw new ArgumentOutOfRangeException();
                _period = value;
            }
        }

        private int _period;

        public Gather(Controller controller)
        {
            // Set defaults.
            Elements = new GatherElement[128];
            for (int i = 0; i < Elements.Length; ++i)
            {
                Elements[i] = new GatherElement(controller);
            }
        }

        /// <summary>
        /// This starts as Disabled by default, so the first enabled tick always starts a fresh
        /// collection.
        /// </summary>
        private EnableState _lastEnableState;
        /// <summary>
        /// A double keeps fractional servo cycles, since one tick need not be a whole number of
        /// cycles.
        /// </summary>
        private double _periodCounter;

        public void Tick(Controller controller)
        {
            EnableState enable = (EnableState)Enable;
            if (enable != EnableState.Disabled)
            {
                // Entering Finite or Indefinite clears every element's samples and restarts the
                // period count. Remaining in it keeps appending, up to MaxSamples.
                if (_lastEnableState != enable)
                    StartNewCollection();

                AddToCollection();
            }
            // This is recorded on every tick, including disabled ones, so re-enabling after
            // Disabled clears the old samples again.
            _lastEnableState = enable;
        }

        private void StartNewCollection()
        {
            _periodCounter = 0;

            foreach (GatherElement e in Elements)
                e.ResetSamples();
        }

        private void AddToCollection()
        {
            // Period 0 disables sampling. Period counts servo cycles (Sys.ServoPeriod ms each), and
            // one tick stands for TickInterval / ServoPeriod of them: Period 113 samples about every 50 ms.
            if (Period == 0)
                return;

            _periodCounter += Controller.TickInterval / Controller.ServoPeriod;
            if (_periodCounter < Period) // throttle sampling
                return;
            // The remainder is kept rather than reset. For example, with 2.25 cycles per tick and
            // Period 3, the counter reads 2.25 (no sample) and then 4.5, which samples and leaves
            // 1.5.
            _periodCounter %= Period;

            // Element 0 stands in for all of them, because each round appends one sample to every
            // one of the first Items elements.
            if (Elements[0].SampleCount >= MaxSamples)
                return;

            for (int i = 0; i < Items; ++i)
                Elements[i].AddSample();
        }

        public string[] CollectSamples()
        {
            var list = new List<string>();

            if (Items > 0)
            {
                // One buffer is reused for every row, which works because string.Join copies its
                // contents into a new string.
                string[] row = new string[Items]; // will hold string representation of elements for one sample

                for (int i = 0; i < Elements[0].SampleCount; ++i)
                {
                    for (int j = 0; j < Items; ++j)
                        row[j] = Elements[j].Samples[i].ToString();
                    
                    // For example, samples 3 and 1.5 produce the row "3 1.5".
                    list.Add(string.Join(" ", row));
                }

            }
            // The result is empty when Items is 0 or nothing has been sampled.
            return list.ToArray();
        }
    }
}
