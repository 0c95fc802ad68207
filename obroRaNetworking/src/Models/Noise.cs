/*
 * Builds time-varying noise signals from XML and writes them back. CreateNoise finds the first
 * child element named after the NoiseClass, such as "PinNoise", and reads its NoiseType attribute
 * to pick a concrete class. It passes the element and an optional default noise to that class, and
 * the default fills in any magnitude or period that is missing or invalid. Each Sample read gives
 * a new value: random values from a generator, or periodic waves based on the time since
 * construction. Write skips output when the noise equals the default, or when it is a NullNoise
 * and there is no default.
 */
using System;
using System.Linq;
using System.Xml;
namespace obroRa.Networking.Models
{
    public abstract class Noise
    {
        /// <summary>
        /// Only affects the element name built by GetClassElementName; the parsing is the same for
        /// both values.
        /// </summary>
        public enum NoiseClass { Profile, Pin }
        private const string _attributeType = "NoiseType";
        /// <summary>
        /// Write saves these names with ToString and CreateNoise reads them back with
        /// Enum.TryParse, so renaming a member breaks files that were already saved.
        /// </summary>
        public enum NoiseType { None = 0x00, DownRamp = 0x01, Random = 0x02, Sawtooth = 0x03, Sinusoidal = 0x04, UpRamp = 0x05 }
        public abstract NoiseType Type { get; }
        /// <summary>
        /// Write calls this after the NoiseType attribute; subclasses call the base first, so
        /// magnitude comes before period and seed.
        /// </summary>
        protected abstract void WriteAttributes(XmlElement element);

        abstract class MagnitudeNoise : Noise
        {
            /// <summary>
            /// A value read from XML is always positive, because GetAttributeValue rejects zero and
            /// negatives; it scales every sample into the range of plus or minus Magnitude.
            /// </summary>
            protected readonly double Magnitude;
            const string _attributeMagnitude = "NoiseMagnitude";

            protected MagnitudeNoise(XmlElement noiseElement, Noise defaultNoise)
            {
                // A default of another noise kind has no magnitude to inherit, so 1.0 is used.
                double defaultMagnitude = (((defaultNoise != null) && (typeof(MagnitudeNoise).IsAssignableFrom(defaultNoise.GetType()))) ? ((MagnitudeNoise)defaultNoise).Magnitude : 1.0);
                if (noiseElement == null)
                    Magnitude = defaultMagnitude;
                else
                    Magnitude = GetAttributeValue(noiseElement, _attributeMagnitude, defaultMagnitude);
            }

            protected override void WriteAttributes(XmlElement element)
            {
                // Uses the same format provider that GetAttributeValue parses with, so the decimal
                // separator matches when the file is read back.
                AppendAttribute(element, _attributeMagnitude, Magnitude.ToString(GpAscii.English));
            }

            protected override bool Compare(object obj)
            {
                var other = (MagnitudeNoise)obj;
                // Exact floating-point equality, so magnitudes that differ only by rounding are
                // unequal and Write will save them.
                if (Magnitude != other.Magnitude)
                    return false;
                return true;
            }
        }

        abstract class PeriodicNoise : MagnitudeNoise
        {
            /// <summary>
            /// Seconds per cycle, used by FractionOfCycle; positive when read from XML.
            /// </summary>
            readonly double _period;
            const string _attributePeriod = "period";

            /// <summary>
            /// The phase is fixed at construction, so two noises with the same period are only in
            /// step if created together.
            /// </summary>
            readonly DateTime _start = DateTime.Now;
            protected PeriodicNoise(XmlElement noiseElement, Noise defaultNoise) : base(noiseElement, defaultNoise)
            {
                // Period is inherited only from a periodic default, else 1 second.
                double defaultPeriod = (((defaultNoise != null) && (typeof(PeriodicNoise).IsAssignableFrom(defaultNoise.GetType()))) ? ((PeriodicNoise)defaultNoise)._period : 1.0);
                if (noiseElement == null)
                    _period = defaultPeriod;
                else
                    _period = GetAttributeValue(noiseElement, _attributePeriod, defaultPeriod);
            }

            /// <summary>
            /// Uses the total elapsed time, reduced modulo the period and divided by it, so the
            /// result lies between 0 and just under 1.
            /// </summary>
            protected double FractionOfCycle => (((DateTime.Now - _start).TotalSeconds % _period) / _period);

            protected override bool Compare(object obj)
            {
                var other = (PeriodicNoise)obj;
                // _start is not compared, so two noises at different phases still count as equal.
                if (_period != other._period)
                    return false;
                return base.Compare(obj);
            }

            protected override void WriteAttributes(XmlElement element)
            {
                base.WriteAttributes(element);
                AppendAttribute(element, _attributePeriod, _period.ToString(GpAscii.English));
            }
        }

        /// <summary>
        /// Gives zero samples, writes no attributes, and any two instances are equal.
        /// </summary>
        class NullNoise : Noise
        {
            public override NoiseType Type => NoiseType.None;

            protected override void WriteAttributes(XmlElement element)
            {
                return;
            }
            protected override bool Compare(object obj)
            {
                return true;
            }

            public override double Sample => 0;
        }

        class RandomNoise : MagnitudeNoise
        {
            readonly Random _rng;
            /// <summary>
            /// Keeps the seed text as read so it can be written back unchanged; empty means the
            /// generator was time-seeded.
            /// </summary>
            readonly string _seed;
            const string _attributeSeed = "seed";
            /// <summary>
            /// Unlike magnitude, the seed is never taken from defaultNoise, so each instance gets
            /// its own generator.
            /// </summary>
            public RandomNoise(XmlElement noiseElement, Noise defaultNoise) : base(noiseElement, defaultNoise)
            {
                // An unparsable seed is logged and replaced with a time-seeded generator, and the
                // seed is saved as empty.
                if (noiseElement.HasAttribute(_attributeSeed))
                {
                    _seed = noiseElement.GetAttribute(_attributeSeed);
                    if (int.TryParse(_seed, out int seed))
                    {
                        _rng = new System.Random(seed);
                    }
                    else
                    {
                        Logger.WriteLine($"Invalid random number generator seed {_seed}", true);
                        _rng = new Random();
                        _seed = string.Empty;
                    }
                }
                else
                {
                    _rng = new Random();
                    _seed = string.Empty;
                }
            }

            public override NoiseType Type => NoiseType.Random;

            protected override void WriteAttributes(XmlElement element)
            {
                base.WriteAttributes(element);
                // A valid seed written back reproduces the same sequence after the file is
                // reloaded.
                AppendAttribute(element, _attributeSeed, _seed);
            }

            protected override bool Compare(object obj)
            {
                // Two time-seeded noises with equal magnitude compare equal, because both seeds
                // are empty.
                var other = (RandomNoise)obj;
                // Both the seed and the magnitude are compared.
                return _seed == other._seed && base.Compare(obj);
            }

            /// <summary>
            /// NextDouble gives a value from 0 up to just under 1, so the result runs from
            /// -Magnitude up to just under Magnitude; for example, 0.75 with magnitude 2 gives 1.0.
            /// </summary>
            public override double Sample => ((_rng.NextDouble() - 0.5) * 2.0) * Magnitude;
        }


        class DownRampNoise : PeriodicNoise
        {
            public DownRampNoise(XmlElement noiseElement, Noise defaultNoise) : base(noiseElement, defaultNoise)
            {
            }

            public override NoiseType Type => NoiseType.DownRamp;

            /// <summary>
            /// Falls from +Magnitude at the start of the cycle to near -Magnitude, then jumps back;
            /// for example, fraction 0.25 with magnitude 2 gives 1.0.
            /// </summary>
            public override double Sample => (0.5 - FractionOfCycle) * 2.0 * Magnitude;
        }

        class SawtoothNoise : PeriodicNoise
        {
            public SawtoothNoise(XmlElement noiseElement, Noise defaultNoise) : base(noiseElement, defaultNoise)
            {
            }
            public override NoiseType Type => NoiseType.Sawtooth;

            public override double Sample
            {
                get
                {
                    // n lies from -0.5 up to just under 0.5; for example, fraction 0.75 gives n
                    // 0.25 and a sample of 0, and fraction 0 gives n -0.5 and a sample of
                    // -Magnitude.
                    var n = FractionOfCycle - 0.5;
                    // Triangle wave peaking at Magnitude midway through the range of n, falling to
                    // -Magnitude at both ends.
                    return ((n < 0 ? n + 0.25 : 0.25 - n) * 4.0) * Magnitude;
                }
            }
        }

        class SinusoidalNoise : PeriodicNoise
        {
            public SinusoidalNoise(XmlElement noiseElement, Noise defaultNoise) : base(noiseElement, defaultNoise)
            {
            }
            public override NoiseType Type => NoiseType.Sinusoidal;

            /// <summary>
            /// One full sine cycle per period, starting at zero and rising first.
            /// </summary>
            public override double Sample => Math.Sin(FractionOfCycle * Math.PI * 2.0) * Magnitude;
        }
        class UpRampNoise : PeriodicNoise
        {
            public UpRampNoise(XmlElement noiseElement, Noise defaultNoise) : base(noiseElement, defaultNoise)
            {
            }
            public override NoiseType Type => NoiseType.UpRamp;

            /// <summary>
            /// The mirror of DownRamp: rises from -Magnitude to just under +Magnitude each cycle.
            /// </summary>
            public override double Sample => (FractionOfCycle - 0.5) * 2.0 * Magnitude;
        }

        /// <summary>
        /// For callers with no XML; gives a silent noise.
        /// </summary>
        public static Noise CreateNoise()
        {
            return (new NullNoise());
        }

        /// <summary>
        /// When the element is missing or its type is bad, this returns the default instance itself
        /// rather than a copy, so both references share one phase or one random generator.
        /// </summary>
        public static Noise CreateNoise(XmlElement parentElement, NoiseClass noiseClass, Noise defaultNoise = null)
        {
            XmlElement noiseElement = null;
            string elementClass = GetClassElementName(noiseClass);

            // Only direct children are searched, and the first matching element wins; any later
            // ones are ignored.
            foreach (XmlNode node in parentElement.ChildNodes)
            {
                if (node.NodeType != XmlNodeType.Element)
                    continue;
                if (node.Name == elementClass)
                {
                    noiseElement = (XmlElement)node;
                    break;
                }
            }

            if (noiseElement == null)
            {
                if (defaultNoise != null)
                    return defaultNoise;
                else
                    return (new NullNoise());
            }

            string typeString = noiseElement.GetAttribute(_attributeType);
            // Enum.TryParse also accepts numeric text, so "2" selects Random.
            if (!Enum.TryParse(typeString, out NoiseType type))
            {
                Logger.WriteLine($"Unrecognized NoiseType {typeString}", true);
                if (defaultNoise != null)
                    return defaultNoise;
                else
                    return (new NullNoise());
            }
            // An explicit None builds a new NullNoise even when a default exists, so None in the
            // file overrides the default.
            switch (type)
            {
                case NoiseType.None:
                    return (new NullNoise());
                case NoiseType.DownRamp:
                    // The noise element is passed, so attributes are read from it.
                    return (new DownRampNoise(noiseElement, defaultNoise));
                case NoiseType.Random:
                    return (new RandomNoise(noiseElement, defaultNoise));
                case NoiseType.Sawtooth:
                    return (new SawtoothNoise(noiseElement, defaultNoise));
                case NoiseType.Sinusoidal:
                    return (new SinusoidalNoise(noiseElement, defaultNoise));
                case NoiseType.UpRamp:
                    return (new UpRampNoise(noiseElement, defaultNoise));
            }
            // Reached when numeric text parses to a value with no named member, for example "9".
            Logger.WriteLine($"Unimplemented noise type {type}", true);
            if (defaultNoise != null)
                return defaultNoise;
            else
                return (new NullNoise());
        }

        public void Write(XmlElement parent, NoiseClass noiseClass, Noise defaultNoise = null)
        {
            // An exact type check, so only NullNoise itself counts as null noise.
            bool isNullNoise = (GetType() == typeof(NullNoise));

            // A NullNoise with a default it does not equal is still written, as type None, so that
            // reading the file back gives None instead of the default.
            if (defaultNoise != null)
            {
                // there is a default
                if (this.Equals(defaultNoise))
                {
                    // we are just the default, don't add ourself explicitly
                    return;
                }
            }
            else
            {
                // there is no default
                if (isNullNoise)
                {
                    return;
                }
            }

            // The element is created in the parent's document and added as its last child, which
            // is where CreateNoise looks for it.
            XmlElement noiseElement = parent.OwnerDocument.CreateElement(GetClassElementName(noiseClass));
            parent.AppendChild(noiseElement);

            // The type is written first, then WriteAttributes saves magnitude, period and seed.
            AppendAttribute(noiseElement, _attributeType, Type.ToString());
            WriteAttributes(noiseElement);
        }

        protected void AppendAttribute(XmlElement elem, string attrName, string attrValue)
        {
            // The attribute is created from the element's own document so it can be attached to
            // that element.
            XmlAttribute attribute = elem.OwnerDocument.CreateAttribute(attrName);
            attribute.Value = attrValue;

            elem.Attributes.Append(attribute);
        }
        protected abstract bool Compare(object obj);
        public override bool Equals(object obj)
        {
            // Throws if obj is null. Different noise types are never equal, so Compare can cast
            // without checking the type.
            if (GetType() != obj.GetType())
                return false;
            return Compare(obj);
        }
        public override int GetHashCode()
        {
            // Uses reference hashing while Equals compares values, so equal noises can have
            // different hashes in hashed collections.
            return base.GetHashCode();
        }

        /// <summary>
        /// Each read gives a fresh value: periodic noises read the clock and random noise advances
        /// its generator, so two reads in a row usually differ.
        /// </summary>
        public abstract double Sample
        {
            get;
        }

        static string GetClassElementName(NoiseClass noiseClass)
        {
            // For example, Pin gives "PinNoise"; Write and CreateNoise must both use this so that
            // output can be read back.
            return ($"{noiseClass}Noise");
        }

        protected double GetAttributeValue(XmlElement noiseElement, string attrName, double defaultValue)
        {
            // A missing attribute quietly returns the default with no log; for example, "0.5"
            // returns 0.5, while "-3" is logged and replaced by the default.
            if (noiseElement.HasAttribute(attrName))
            {
                var newValue = -1.0;
                string s = noiseElement.GetAttribute(attrName);
                // Values that are zero or negative fall back to the default as well as text that
                // does not parse.
                if (!double.TryParse(s, System.Globalization.NumberStyles.Number, GpAscii.English, out newValue) || newValue <= 0)
                {
                    Logger.WriteLine($"Invalid {attrName} with value {s}", true);
                    newValue = defaultValue;
                }
                return newValue;
            }
            return defaultValue;
        }
    }
}
