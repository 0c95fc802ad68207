/*
 * Fills a controller's I, P and Q variable banks from an XML setup file, guided by an embedded
 * setup.dsc description. The constructor parses that description into two tables: element-name
 * patterns bound to static handler methods, and setting names bound to address expressions. Load
 * walks the XML depth-first. A matching handler runs first and moves the index counters kept in
 * SetupContext. Mapped attributes and text values are then parsed and stored at addresses that may
 * add those counters. Afterwards pressures may be converted from bars, the best-fitting embedded
 * .eni resource is written over P, and commands are sent per motor.
 */
using System;
using System.IO;
using System.Collections.Generic; 
using System.Globalization;
using System.Reflection;
using System.Text.RegularExpressions;
using System.Xml;

namespace obroRa.Networking.Models
{
    // This class loads setup files and populates
    // the PLC's variables appropriately.
    class SetupLoader
    {
        /// <summary>
        /// Section names allowed in setup.dsc headers. None is only the state before the first
        /// header; a [None] header leaves the parser in that state, so settings under it are
        /// rejected.
        /// </summary>
        enum Sections
        {
            None,
            SpecialElements,
            VariableMapping
        }
        /// <summary>
        /// Values of the setup root's PressureUnits attribute: 0 selects PSI and 1 selects Bars.
        /// Bars makes Load run ConvertPressures after the walk.
        /// </summary>
        enum PressureUnits
        {
            PSI,
            Bars
        }
        /// <summary>
        /// Per-load state shared by every handler and address expression during one Load. It holds
        /// the number format for parsing values, the pressure unit, the AiID numbering offset, and
        /// index counters that postfix address expressions read through '!0' and '!1'.
        /// </summary>
        class SetupContext
        {
            /// <summary>
            /// Keyed by counter number. A counter exists only after SetIndex or ResetIndex, so
            /// reading or incrementing it earlier throws.
            /// </summary>
            readonly Dictionary<int, int> _indexVariables = new Dictionary<int, int>();
            public readonly PressureUnits PressureUnits;
            public readonly NumberFormatInfo Formatter = new NumberFormatInfo();
            /// <summary>
            /// Null until AnalogSetIndex sees the first AiID; after that it stays fixed for the
            /// rest of the load.
            /// </summary>
            public int? aiIdOffset;

            public SetupContext(XmlElement root) 
            {
                // An absent decimal separator keeps the default one; an absent group separator
                // yields an empty string, which the number parser then uses as given.
                string decimalSeparator = root.GetAttribute("DecimalSeparator");
                if (decimalSeparator.Length > 0) Formatter.NumberDecimalSeparator = decimalSeparator;
                Formatter.NumberGroupSeparator = root.GetAttribute("GroupSeparator");
                // Currency and percent separators are set to match, so every separator pair in the
                // formatter agrees with the file's settings.
                Formatter.CurrencyDecimalSeparator = Formatter.NumberDecimalSeparator;
                Formatter.CurrencyGroupSeparator = Formatter.NumberGroupSeparator;
                Formatter.PercentDecimalSeparator = Formatter.NumberDecimalSeparator;
                Formatter.PercentGroupSeparator = Formatter.NumberGroupSeparator;
                if (root.HasAttribute("PressureUnits"))
                {
                    // int.Parse throws on non-numeric text, and numbers other than 0 or 1 raise
                    // InvalidDataException.
                    int n = int.Parse(root.GetAttribute("PressureUnits"));
                    if (n == (int)PressureUnits.PSI) this.PressureUnits = PressureUnits.PSI;
                    else if (n == (int)PressureUnits.Bars) this.PressureUnits = PressureUnits.Bars;
                    else throw new InvalidDataException();
                }
                else
                {
                    // A missing attribute means values are taken as PSI and no conversion is done.
                    this.PressureUnits = PressureUnits.PSI;
                }
            }
            public void SetIndex(int varIndex, int value)
            {
                if (_indexVariables.ContainsKey(varIndex) == false)
                {
                    _indexVariables.Add(varIndex, value);
                }
                else
                {
                    _indexVariables[varIndex] = value;
                }
            }
            /// <summary>
            /// Throws for a counter that was never set, e.g. an address using '!0' before any
            /// handler has set counter 0.
            /// </summary>
            public int GetIndex(int varIndex)
            {
                if (_indexVariables.ContainsKey(varIndex) == false)
                {
                    throw new NotImplementedException();
                }
                return _indexVariables[varIndex];
            }
            /// <summary>
            /// Sets -1 so that the first IncrementIndex yields 0; e.g. Step1 resets counter 1 to -1
            /// and then increments it to 0, and a following step element makes it 1.
            /// </summary>
            public void ResetIndex(int varIndex)
            {
                SetIndex(varIndex, -1);
            }
            /// <summary>
            /// Throws KeyNotFoundException if the counter was never set or reset.
            /// </summary>
            public void IncrementIndex(int varIndex)
            {
                _indexVariables[varIndex]++;
            }
        }
        /// <summary>
        /// Parsed right-hand side of a VariableMapping line: a bank letter I, P or Q, then a base
        /// address, then optionally either '.bit' or '+' with a comma-separated postfix expression.
        /// The '.bit' form sets or clears one bit of the stored value. The '+' form adds the
        /// postfix result to the base address. Parse failures are reported through Error instead of
        /// exceptions.
        /// </summary>
        class AddressExpression
        {
            readonly char _variableBank;
            readonly int _baseAddress;
            /// <summary>
            /// Bit numbers from 0 through 40 inclusive are accepted after '.'.
            /// </summary>
            const int MaxBitNumber = 40;
            /// <summary>
            /// Nonzero only for the '.bit' form; Set uses this to choose bit mode.
            /// </summary>
            readonly long _bitMask;

            /// <summary>
            /// Postfix program opcodes. PushIndex and PushNumber each consume the next entry of
            /// _operands in order; Add and Multiply consume none.
            /// </summary>
            enum Operators
            {
                Add,
                Multiply,
                PushIndex,
                PushNumber
            };
            /// <summary>
            /// Both lists stay null unless the '+' form is parsed. Set checks whether _operands is
            /// null to decide whether to evaluate the postfix program.
            /// </summary>
            readonly List<Operators> _operators;
            readonly List<int> _operands;
            public readonly string Error;
            public bool HasError { get { return (Error != null && Error.Length > 0); } }

            public AddressExpression(string expression)
            {
                // E.g. 'P' alone fails here.
                if (expression.Length < 2)
                {
                    Error = "address expression must have at least two characters";
                    return;
                }
                // The bank letter is case-insensitive, so 'p10' and 'P10' are the same.
                _variableBank = char.ToUpper(expression[0]);
                if ("IPQ".IndexOf(_variableBank) == -1)
                {
                    Error = string.Format("unsupported variable bank '{0}'", _variableBank); ;
                    return;
                }
                string remainder = expression.Substring(1);
                int n = 0;
                // Counts leading digits; e.g. for 'P1530+!1,16,*' the remainder is '1530+!1,16,*'
                // and n ends at 4.
                for (; n < remainder.Length && char.IsDigit(remainder[n]); n++);
                if (n == 0)
                {
                    Error = "missing base address number after variable bank";
                    return;
                }
                // A digit run too long for an int makes int.Parse throw OverflowException.
                _baseAddress = int.Parse(remainder.Substring(0, n));
                if (n == remainder.Length)
                {
                    //Done, simple 'X0' expression
                    return;
                }
                // The first non-digit chooses the form: '+' for a postfix offset or '.' for a bit
                // number, e.g. 'Q20.3' targets bit 3 of Q[20].
                char adjustment = remainder[n];
                string adjustmentText = remainder.Substring(n + 1);
                if (adjustmentText.Length == 0)
                {
                    Error = string.Format("missing text after adjustment operator '{0}'", adjustment);
                    return;
                }
                if (adjustment == '+')
                {
                    _operands = new List<int>();
                    _operators = new List<Operators>();
                    // Error is assigned through out, so a successful parse leaves it null.
                    SetPostfix(adjustmentText, out Error);
                }
                else if (adjustment == '.')
                {
                    SetBitmask(adjustmentText, out _bitMask, out Error);
                }
                else
                {
                    Error = string.Format("unknown adjustment operator '{0}'", adjustment);
                }
            }
            /// <summary>
            /// E.g. '3' gives mask 8. Text outside 0..40, or text that is not an integer, gives
            /// mask 0 and an error.
            /// </summary>
            void SetBitmask(string text, out long bitMask, out string error)
            {
                int bitNumber;
                if (int.TryParse(text, out bitNumber) && bitNumber >= 0 && bitNumber <= MaxBitNumber)
                {
                    bitMask = 1L << bitNumber;
                    error = null;
                }
                else
                {
                    error = "invalid bit number '" + text + "'";
                    bitMask = 0;
                }
            }
            /// <summary>
            /// Validates the tokens by tracking stack depth without evaluating them, since index
            /// values are only known at Set time. E.g. '!1,16,*,2,+' gives depths 1,2,1,2,1 and is
            /// valid because exactly one value remains. '1,2' leaves two values and is rejected.
            /// </summary>
            void SetPostfix(string text, out string error)
            {
                string[] tokens = text.Split(',');
                int stackSize = 0;
                foreach (string token in tokens)
                {
                    if (token == "+")
                    {
                        if (stackSize < 2)
                        {
                            error = string.Format("postfix expression cannot add with stack of size {0}"
                                               , stackSize);
                            return;
                        }
                        _operators.Add(Operators.Add);
                        stackSize--;
                    }
                    else if (token == "*")
                    {
                        if (stackSize < 2)
                        {
                            error = string.Format("postfix expression cannot multiply with stack of size {0}", stackSize);
                            return;
                        }
                        _operators.Add(Operators.Multiply);
                        stackSize--;
                    }
                    else if (token[0] == '!')
                    {
                        int indexVariable;
                        bool ok = int.TryParse(token.Substring(1), out indexVariable);
                        // Only counters 0 and 1 can be referenced: '!0' or '!1' pass and '!2' is
                        // rejected.
                        if (ok) ok = (indexVariable == 0 || indexVariable == 1);
                        if (ok == false)
                        {
                            error = string.Format("postfix expression invalid index '{0}'", token.Substring(1));
                            return;
                        }
                        _operators.Add(Operators.PushIndex);
                        _operands.Add(indexVariable);
                        stackSize++;
                    }
                    else
                    {
                        int n;
                        if (int.TryParse(token, out n) == false)
                        {
                            error = string.Format("postfix expression invalid number '{0}'", token);
                            return;
                        }
                        _operators.Add(Operators.PushNumber);
                        _operands.Add(n);
                        stackSize++;
                    }
                }
                error = (stackSize == 1) ? null : "postfix expression must leave 1 value on stack";
            }
            /// <summary>
            /// Writes one value into the selected bank. In bit mode it sets or clears the bit in
            /// the value at the base address. Otherwise setupValue goes to the base address plus
            /// the postfix result. E.g. 'P1530+!1,16,*' with counter 1 at 2 writes to P[1562].
            /// </summary>
            public void Set(Controller controller, SetupContext context, double setupValue)
            {
                double[] bank;
                switch (_variableBank)
                {
                    case 'I': bank = controller.I; break;
                    case 'P': case 'p': bank = controller.P; break;
                    case 'Q': case 'q': bank = controller.Q; break;
                    default:
                        throw new NotImplementedException();
                }
                int address = _baseAddress;
                double value;
                if (_bitMask != 0)
                {
                    // The stored double is truncated to a long. E.g. 5 with mask 8 becomes 13 for
                    // a nonzero setupValue, and 13 becomes 5 again for zero.
                    long lValue = (long)bank[_baseAddress];
                    if (setupValue == 0) lValue &= ~_bitMask; else lValue |= _bitMask;
                    value = lValue;
                }
                else
                {
                    value = setupValue;
                    if (_operands != null)
                    {
                        address += ComputePostFix(context);
                    }
                }
                bank[address] = value;
            }
            /// <summary>
            /// Runs the program on an int stack, consuming operand entries in order as push opcodes
            /// appear. Pop order does not matter because addition and multiplication are
            /// commutative. SetPostfix has already ensured that exactly one value remains.
            /// </summary>
            int ComputePostFix(SetupContext context)
            {
                Stack<int> stack = new Stack<int>();
                int n = 0;
                foreach (Operators o in _operators)
                {
                    switch (o)
                    {
                        case Operators.Add: stack.Push(stack.Pop() + stack.Pop()); break;
                        case Operators.Multiply: stack.Push(stack.Pop() * stack.Pop()); break;
                        case Operators.PushIndex: stack.Push(context.GetIndex(_operands[n++])); break;
                        case Operators.PushNumber: stack.Push(_operands[n++]); break;
                        default:
                            throw new NotImplementedException();
                    }
                }
                return stack.Pop();
            }
        }
        /// <summary>
        /// Wraps one embedded .eni resource. It is an XML document whose root 'fauxeni' carries the
        /// controller type and maximum motor count it serves. Its child elements give P indices and
        /// the values to write there.
        /// </summary>
        class EniFile
        {
            readonly XmlDocument _doc = new XmlDocument();

            public readonly bool IsValid;
            readonly Controller.ControllerType _controllerType;
            readonly int _maxMotors;
            public readonly string IniResource;

            public EniFile(string resourcePath)
            {
                // Name of the companion resource that Load reads for the synpid flag; it is
                // computed even when the .eni cannot be loaded.
                IniResource = resourcePath.Replace(".eni", ".ini");
                try
                {
                    // Any exception while loading, such as a malformed resource, marks the file
                    // invalid instead of propagating.
                    _doc.Load(Assembly.GetExecutingAssembly().GetManifestResourceStream(resourcePath));
                }
                catch 
                {
                    IsValid = false;
                    return;
                }
                IsValid = _doc.DocumentElement.Name == "fauxeni";
                if (!IsValid) return;
                // This parse is outside the try, so a 'fauxeni' resource with a bad type or
                // max_motors attribute throws out of Load.
                _controllerType = (Controller.ControllerType)
                    Enum.Parse(typeof(Controller.ControllerType),
                               _doc.DocumentElement.GetAttribute("type"));
                _maxMotors = int.Parse(_doc.DocumentElement.GetAttribute("max_motors"));
            }
            /// <summary>
            /// Checks whether this file can serve the requested controller. An hGate request
            /// accepts hGate or hGateDF files, hGateDF accepts only hGateDF, and any LeGate variant
            /// accepts any of the three LeGate types. SeGate accepts only SeGate, and any other
            /// requested type throws. The motor count must also not exceed max_motors.
            /// </summary>
            public bool Satisfies(Controller.ControllerType controllerType, 
                                  int numMotors)
            {
                switch (controllerType)
                {
                    case Controller.ControllerType.k_hGate:
                        if (_controllerType != Controller.ControllerType.k_hGate &&
                            _controllerType != Controller.ControllerType.k_hGateDF) return false;
                        break;
                    case Controller.ControllerType.k_hGateDF:
                        if (_controllerType != Controller.ControllerType.k_hGateDF) return false;
                        break;
                    case Controller.ControllerType.k_LeGate1:
                    case Controller.ControllerType.k_LeGate2:
                    case Controller.ControllerType.k_LeGate:
                        if (_controllerType != Controller.ControllerType.k_LeGate &&
                            _controllerType != Controller.ControllerType.k_LeGate1 &&
                            _controllerType != Controller.ControllerType.k_LeGate2) return false;
                        break;
                    case Controller.ControllerType.k_SeGate:
                        if (_controllerType != Controller.ControllerType.k_SeGate) return false;
                        break;
                    default:
                        throw new Exception(string.Format("Unsupported controller type {0}", controllerType));
                }
                return (numMotors <= _maxMotors);                
            }
            /// <summary>
            /// Ranks two files that both satisfy the request. When their types differ, the one
            /// whose type equals the request wins; otherwise the smaller max_motors wins, and a tie
            /// keeps other. E.g. for hGate with 3 motors, hGate/8 beats hGateDF/4 on type, and
            /// hGate/4 beats hGate/8.
            /// </summary>
            public bool IsBetter(EniFile other, 
                                 Controller.ControllerType controllerType,
                                 int numMotors)
            {
                if (other == null) return true;
                if (this._controllerType != other._controllerType)
                {
                    if (this._controllerType == controllerType) return true;
                    if (other._controllerType == controllerType) return false;
                }
                return this._maxMotors < other._maxMotors;
            }
            /// <summary>
            /// Sets the controller type and max motor count from the file. Each child element then
            /// writes its value attribute into P at its index attribute; non-element nodes such as
            /// comments are skipped.
            /// </summary>
            public void Write(Controller controller)
            {
                controller.p_Controller_Type = _controllerType;
                controller.p_max_motors = _maxMotors;
                foreach (XmlNode node in _doc.DocumentElement.ChildNodes)
                {
                    if (node.NodeType != XmlNodeType.Element) continue;
                    XmlElement elem = (XmlElement)node;
                    int index = int.Parse(elem.GetAttribute("index"));
                    int value = int.Parse(elem.GetAttribute("value"));
                    controller.P[index] = value;
                }
            }
        }
        /// <summary>
        /// Layout used by ConvertPressures: each block holds 8 steps of 16 P variables, 128 in all.
        /// </summary>
        const int steps_per_motor = 8;
        const int variables_per_step = 16;

        /// <summary>
        /// Set by Load from the chosen .ini resource's 'synpid=' line; it becomes true only when
        /// the character after '=' is '1'.
        /// </summary>
        public bool UseSynpid = false;
        /// <summary>
        /// Maps a setting name to its target address. The name is an element name, an attribute
        /// name, or a 'Parent.Name' form. Filled by the constructor from [VariableMapping].
        /// </summary>
        readonly Dictionary<string, AddressExpression> _variableMapping = new Dictionary<string, AddressExpression>();
        delegate void SpecialElementHandler(Controller controller, SetupContext context, XmlElement elem);
        /// <summary>
        /// Anchored element-name patterns mapped to handlers, filled from [SpecialElements].
        /// </summary>
        readonly Dictionary<Regex, SpecialElementHandler> _specialElements = new Dictionary<Regex, SpecialElementHandler>();
        /// <summary>
        /// Per-setting value transforms that ComputeValue applies after parsing.
        /// </summary>
        readonly Dictionary<string, Func<double, double>> _specialHandlers = new Dictionary<string, Func<double, double>>();

        /// <summary>
        /// Reads the first embedded resource whose name ends in 'setup.dsc'. Blank and '#' comment
        /// text is skipped, '[Name]' switches section, and other lines must be 'lhs = rhs' inside a
        /// section. Any malformed line throws with its line number, so a bad description prevents
        /// creating a SetupLoader.
        /// </summary>
        public SetupLoader()
        {
            StreamReader reader = null;
            Assembly asm = Assembly.GetExecutingAssembly();
            foreach (string name in asm.GetManifestResourceNames())
            {
                if (name.EndsWith("setup.dsc"))
                {
                    reader = new StreamReader(asm.GetManifestResourceStream(name));
                    break;
                }
            }
            if (reader == null)
            {
                throw new Exception("Cannot find resource setup.dsc");
            }
            Sections section = Sections.None;
            int lineNumber = 0;
            while (reader.EndOfStream == false)
            {
                string line = reader.ReadLine();
                lineNumber++;
                // Text from '#' onward is a comment; a line starting with '#' is skipped outright.
                int n = line.IndexOf('#');
                if (n == 0)
                {
                    continue;
                }
                if (n > 0) line = line.Substring(0, n);
                line = line.Trim();
                int len = line.Length;
                if (len == 0) continue;
                // Requiring len > 2 keeps '[]' out of this branch; it then fails below as a
                // setting missing '='.
                if (len > 2 && line[0] == '[' && line[len - 1] == ']')
                {
                    string sectionName = line.Substring(1, len - 2);
                    sectionName = sectionName.Trim();
                    if (sectionName.Length == 0)
                    {
                        throw new Exception(string.Format("{0} section header on line {1} is empty", "Error reading setup.dsc:", lineNumber));
                    }
                    if (Enum.IsDefined(typeof(Sections), sectionName) == false)
                    {
                        throw new Exception(string.Format("{0} section header '{1}' on line {2} is not valid", "Error reading setup.dsc:", sectionName, lineNumber));
                    }
                    section = (Sections)Enum.Parse(typeof(Sections), sectionName);
                }
                else
                {
                    if (section == Sections.None)
                    {
                        throw new Exception(string.Format("{0} line {1} is outside any section header", "Error reading setup.dsc:", lineNumber));
                    }
                    // Splits at the first '=', so the right-hand side may itself contain '='.
                    int eq = line.IndexOf('=');
                    if (eq < 0)
                    {
                        throw new Exception(string.Format("{0} setting on line {1} is missing the '='", "Error reading setup.dsc:", lineNumber));
                    }
                    if (eq == 0)
                    {
                        throw new Exception(string.Format("{0} setting on line {1} has no left-hand side", "Error reading setup.dsc:", lineNumber));
                    }
                    if (eq == len-1)
                    {
                        throw new Exception(string.Format("{0} setting on line {1} has no right-hand side", "Error reading setup.dsc:", lineNumber));
                    }
                    string lhs = line.Substring(0, eq);
                    string rhs = line.Substring(eq + 1);
                    lhs = lhs.Trim();
                    rhs = rhs.Trim();
                    if (lhs.Length == 0)
                    {
                        throw new Exception(string.Format("{0} setting on line {1} has no left-hand side", "Error reading setup.dsc:", lineNumber));
                    }
                    if (rhs.Length == 0)
                    {
                        throw new Exception(string.Format("{0} setting on line {1} has no right-hand side", "Error reading setup.dsc:", lineNumber));
                    }
                    if (section == Sections.SpecialElements)
                    {
                        Regex regex;
                        try
                        {
                            // Anchoring makes the pattern match the whole element name, or the
                            // whole 'Parent.Element' string, never a substring.
                            regex = new Regex("^" + lhs + "$");
                        }
                        catch (Exception e)
                        {
                            throw new Exception(string.Format("{0} bad regular expression on line {1}"
                                                            , "Error reading setup.dsc:", lineNumber), e);
                        }
                        // The right-hand side names a private static method of this class. It must
                        // have the SpecialElementHandler signature; otherwise CreateDelegate, with
                        // throwOnBindFailure false, returns null and the line is rejected.
                        MethodInfo mi = GetType().GetMethod(rhs, BindingFlags.Static | BindingFlags.NonPublic);
                        if (mi == null)
                        {
                            throw new Exception(string.Format("{0} unsupported special element handler '{1}' on line {2}", "Error reading setup.dsc:", rhs, lineNumber));
                        }
                        SpecialElementHandler seh = (SpecialElementHandler)Delegate.CreateDelegate(typeof(SpecialElementHandler), mi, false);
                        if (seh == null)
                        {
                            throw new Exception(string.Format("{0} unsupported special element handler '{1}' on line {2}", "Error reading setup.dsc:", rhs, lineNumber));
                        }
                        _specialElements.Add(regex, seh);
                    }
                    else if (section == Sections.VariableMapping)
                    {
                        // Names are compared case-sensitively, and repeating a name is an error.
                        if (_variableMapping.ContainsKey(lhs))
                        {
                            throw new Exception(string.Format("{0} duplicate variable name '{1}' on line {2}", "Error reading setup.dsc:", lhs, lineNumber));
                        }
                        // Parse errors come back through Error, e.g. 'P10+' reports missing text
                        // after '+'.
                        AddressExpression expression = new AddressExpression(rhs);
                        if (expression.HasError)
                        {
                            throw new Exception(string.Format("{0} line {1} {2}", "Error reading setup.dsc:", lineNumber, expression.Error));
                        }
                        _variableMapping.Add(lhs, expression);
                    }
                    else
                    {
                        throw new Exception(string.Format("{0} unhandled section {1}", "Error reading setup.dsc:", section));
                    }
                }
            }
        }
        /// <summary>
        /// Finds and reads the setup XML and maps its values into the controller. It then runs, in
        /// this order, the steps that need the complete result: pressure conversion, .eni selection
        /// by controller type and motor count, the synpid flag, and per-motor commands.
        /// </summary>
        public void Load(Controller controller, string name)
        {
            string fileName = Path.GetFileName(name);
            // A name without an extension gets '.xml', so 'line3' becomes 'line3.xml'.
            if (Path.GetExtension(fileName).Length == 0)
            {
                fileName += ".xml";
            }
            string dirName = Path.GetDirectoryName(name);
            string setupPath = null;
            // Search order is the directory given in name, the current directory, 'Setups', then
            // the User/Setups/obroRa subpath. The first existing file wins.
            string[] subPaths = { dirName, "", "Setups", Path.Combine("User", "Setups", "obroRa") };
            foreach (string subPath in subPaths)
            {
                string path = Path.Combine(subPath, fileName);
                if (File.Exists(path))
                {
                    setupPath = path;
                    break;
                }
            }
            if (setupPath == null)
            {
                throw new Exception(string.Format("Setup file {0} not found", name));
            }
            Logger.WriteLine(string.Format("SetupLoader: reading setup file {0}", setupPath), true);
            XmlDocument doc = new XmlDocument();
            doc.Load(setupPath);
            XmlElement setupElem = doc.DocumentElement;
            if (setupElem.Name != "Setup")
            {
                throw new Exception(string.Format("Expected root element 'Setup', found '{0}'", setupElem.Name));
            }
            controller.p_num_motors = 0;        // Will eventually equal the number of 'Step1' elements.
            // The context reads separators and pressure units from the root's attributes before
            // any value is parsed.
            SetupContext context = new SetupContext(setupElem);
            ProcessSetupElement(controller, setupElem, context);

            // Runs after the whole walk because it needs both the per-input flags and the pressure
            // values already in P.
            if (context.PressureUnits == PressureUnits.Bars) ConvertPressures(controller);
            EniFile defaultEniFile = null;
            Assembly asm = Assembly.GetExecutingAssembly();
            // Every embedded resource whose last dot-separated part is 'eni' is considered;
            // invalid or unsuitable ones are ignored.
            foreach (string resourceName in asm.GetManifestResourceNames())
            {
                string[] tokens = resourceName.Split('.');
                if (tokens[tokens.Length - 1] == "eni")
                {
                    EniFile eniFile = new EniFile(resourceName);
                    if (eniFile.IsValid && eniFile.Satisfies(controller.p_Controller_Type, controller.p_num_motors))
                    {
                        if (eniFile.IsBetter(defaultEniFile, controller.p_Controller_Type, controller.p_num_motors))
                        {
                            defaultEniFile = eniFile;
                        }
                    }
                }
            }
            if (defaultEniFile == null)
            {
                throw new Exception(string.Format("Cannot find compatible eni file for a {0} controller with {1} nozzles", controller.p_Controller_Type, controller.p_num_motors));
            }
            // Written after the setup values, so any P index listed in the .eni overrides the
            // value from the setup file.
            defaultEniFile.Write(controller);
            {
                //Find out import synpid variables
                StreamReader reader = new StreamReader(asm.GetManifestResourceStream(defaultEniFile.IniResource));
                while (reader.EndOfStream == false)
                {
                    string line = reader.ReadLine();
                    // Only the first 'synpid=' line counts; if none exists, UseSynpid keeps its
                    // previous value.
                    if (line.StartsWith("synpid="))
                    {
                        UseSynpid = line[7] == '1';
                        break;
                    }
                }
            }
            // Starts at 1, so with a Motor length of 4 the commands go to motors 1 to 3. Each uses
            // P[p_i_cnts_per_mm + n - 1], e.g. n=2 with 1000 there sends '&2#2->1000X'.
            for (int n = 1; n < controller.Motor.Length; n++)
            {
                controller.Cmd(string.Format("&{0}#{1}->{2}X", n, n, controller.P[Controller.p_i_cnts_per_mm+n-1]));
            }
        }
        /// <summary>
        /// Converts P values from bars to PSI in three groups: the 48 per-input values, the step
        /// target pressures of 24 blocks, and the profile pressures. Each change is gated by a
        /// flagged input or an in-use profile slot. Values are multiplied in place, so a second
        /// call would convert them again.
        /// </summary>
        void ConvertPressures(Controller controller)
        {
            for (int n = 0; n < 48; n++)
            {
                // P[148+n] equal to 1 flags input n+1, and its value at P[244+n] is converted.
                if (controller.P[148+n] == 1)
                {
                    ConvertBarsToPsi(ref controller.P[244+n]);  //AI_1..48_convert_bar_psi
                }
            }
            for (int n = 0; n < 24; n++)  //Steps
            {
                int m = 0;
                // Blocks start 128 variables apart, e.g. n=1 starts at 1658.
                int v = 1530 + n * variables_per_step * steps_per_motor;        //The number in this expression is the script variable number, don't mess with
                while (m < steps_per_motor)
                {
                    // Offset 14 holds a one-based input index, with 0 meaning none, and that
                    // input's flag decides whether offset 15 is converted. E.g. n=1, m=2 gives
                    // v=1690, so P[1704] is checked and P[1705] converted.
                    if (controller.P[v+14] != 0)
                    {
                        int a = (int)controller.P[v+14]-1;//AI_Index-1
                        if (controller.P[148 + a] == 1)
                        {
                            ConvertBarsToPsi(ref controller.P[v + 15]);     //NS_x_Target_Pressure
                        }
                    }
                    m++;
                    v += variables_per_step;
                }
            }
            // Visits the odd addresses 7001 to 7719, 360 in all. ProcessProfile fills each
            // profile's 30 slots from 7000 with -1, so slots left untouched are skipped.
            for (int n = 7001; n < 7720; n += 2)
            {
                if (controller.P[n] != -1)
                {
                    ConvertBarsToPsi(ref controller.P[n]);      //SigProfile_x_pressure
                }
            }
        }
        #region
        /// <summary>
        /// Special-element handler that takes the first text child, or an empty string if there is
        /// none, and converts it with QVariables.FromAiDescription. The resulting values are copied
        /// into Q starting at QVariables.AiDescriptionIndex of counter 0, so counter 0 must already
        /// be set.
        /// </summary>
        static void ProcessAiDescription(Controller controller, 
                                         SetupContext context,
                                         XmlElement elem)
        {
            string description = string.Empty;
            foreach (XmlNode node in elem.ChildNodes)
            {
                if (node.NodeType == XmlNodeType.Text)
                {
                    description = ((XmlText)node).Value; break;
                }
            }
            double[] values = QVariables.FromAiDescription(description);
            Array.Copy(values, 0, controller.Q, QVariables.AiDescriptionIndex(context.GetIndex(0)), values.Length);
        }
        /// <summary>
        /// A 'Step1' element starts a new motor: counter 1 is reset and the motor count grows.
        /// Every matched element then advances counter 1, so Step1 sees 0 and later matched
        /// elements see 1, 2 and so on. Before the first Step1 this throws unless counter 1 was set
        /// elsewhere.
        /// </summary>
        static void ProcessStartOfStep(Controller controller,
                                       SetupContext context,
                                       XmlElement elem)
        {
            if (elem.Name == "Step1")
            {
                context.ResetIndex(1);
                controller.p_num_motors++;
            }
            context.IncrementIndex(1);
        }
        /// <summary>
        /// Starts a profile. Counter 1 is reset so its points count from 0. The 30 P slots at 7000
        /// + 30 × counter 0 are filled with -1; e.g. counter 0 at 2 clears P[7060] to P[7089].
        /// </summary>
        static void ProcessProfile(Controller controller,
                                   SetupContext context,
                                   XmlElement elem)
        {
            context.ResetIndex(1);
            int baseAddress = 7000 + context.GetIndex(0) * 30;
            for (int n = 0; n < 30; n++)
            {
                controller.P[baseAddress+n] = -1;
            }
        }
        /// <summary>
        /// Advances counter 1 once per point, so the first point sees 0.
        /// </summary>
        static void ProcessProfilePoint(Controller controller,
                                   SetupContext context,
                                   XmlElement elem)
        {
            context.IncrementIndex(1);
        }
        /// <summary>
        /// Restarts counter 0 at -1, so the next IncrementIndex0 makes it 0.
        /// </summary>
        static void ResetIndex0(Controller controller,
                                SetupContext context,
                                XmlElement elem)
        {
            context.ResetIndex(0);
        }
        /// <summary>
        /// Advances counter 0; it throws if counter 0 was never set.
        /// </summary>
        static void IncrementIndex0(Controller controller,
                                SetupContext context,
                                XmlElement elem)
        {
            context.IncrementIndex(0);
        }
        /// <summary>
        /// Sets counter 0 from the first AiID descendant, if any, minus the offset fixed by the
        /// first AiID seen in the load. E.g. a first id of 1 sets offset 1, so ids 1 and 3 give
        /// counters 0 and 2; a first id of 0 keeps ids as they are.
        /// </summary>
        static void AnalogSetIndex(Controller controller,
                                   SetupContext context,
                                   XmlElement elem)
        {
            // GetElementsByTagName searches all descendants, not only direct children.
            XmlNodeList aiIDElems = elem.GetElementsByTagName("AiID");
            if (aiIDElems.Count > 0)
            {
                XmlElement aiIDElem = (XmlElement)aiIDElems[0];
                //Zero based index for 1.5+ versions, one based index for 1.4- versions
                //Defaults to one based and switches to zero if necessary
                int id = int.Parse(aiIDElem.InnerText);
                if (context.aiIdOffset == null) context.aiIdOffset = (id == 0) ? 0 : 1;
                context.SetIndex(0, int.Parse(aiIDElem.InnerText)-(int)context.aiIdOffset);
            }
        }
        #endregion
        /// <summary>
        /// Processes one element, then recurses into its child elements in document order. At most
        /// one special handler runs, and it runs before the element's attributes and children are
        /// resolved, so the counters it sets apply to them. Names are tried plain first, then
        /// qualified: attribute 'Id' on 'Step' tries 'Id' then 'Step.Id'.
        /// </summary>
        void ProcessSetupElement(Controller controller,
                                 XmlElement elem,
                                 SetupContext context)
        {
            foreach (Regex pattern in _specialElements.Keys)
            {
                bool ok = pattern.Match(elem.Name).Success;
                // The qualified 'Parent.Element' form lets a pattern target an element only under
                // a given parent.
                if (ok == false && elem.ParentNode != null)
                {
                    ok = pattern.Match(string.Format("{0}.{1}", elem.ParentNode.Name, elem.Name)).Success;
                }
                if (ok == false)
                {
                    continue;
                }
                _specialElements[pattern](controller, context, elem);
                break;
            }

            // Attributes and texts whose names are not mapped are ignored.
            foreach (XmlAttribute attr in elem.Attributes)
            {
                if (ResolveSetupValue(controller, attr.Name, attr.Value, context) == false)
                {
                    ResolveSetupValue(controller, string.Format("{0}.{1}", elem.Name, attr.Name), attr.Value, context);
                }
            }
            foreach (XmlNode child in elem.ChildNodes)
            {
                if (child.NodeType == XmlNodeType.Element)
                {
                    ProcessSetupElement(controller, (XmlElement)child, context);
                }
                else if (child.NodeType == XmlNodeType.Text)
                {
                    string value = ((XmlText)child).Value;
                    // Text under an element is looked up by the element's name, then by
                    // 'Parent.Element'.
                    if (ResolveSetupValue(controller, elem.Name, value, context) == false)
                    {
                        ResolveSetupValue(controller, string.Format("{0}.{1}", elem.ParentNode.Name, elem.Name), value, context);
                    }
                }
            }
        }
        /// <summary>
        /// Returns false without parsing when the name is not mapped, so callers can try the
        /// qualified name. For a mapped name, a value that cannot be parsed throws.
        /// </summary>
        bool ResolveSetupValue(Controller controller, string name, string value, SetupContext context)
        {
            if (_variableMapping.ContainsKey(name) == false) return false;
            double setupValue = ComputeValue(name, value, context);
            _variableMapping[name].Set(controller, context, setupValue);
            return true;
        }
        //Convert a string in setup file into its double representation applying
        //any unit conversion or other handler.
        double ComputeValue(string name, string value, SetupContext context)
        {
            double setupValue = ComputeValue(value, context);
            if (_specialHandlers.ContainsKey(name))
            {
                setupValue = _specialHandlers[name](setupValue);
            }
            return setupValue;
        }
        /// <summary>
        /// Parses with the file's separators and NumberStyles.Number, which allows signs and group
        /// separators but no exponent. E.g. with DecimalSeparator ',' and GroupSeparator '.',
        /// '1.000,5' gives 1000.5. Failing that, a few fixed words map to fixed numbers, and any
        /// other text throws NotImplementedException.
        /// </summary>
        double ComputeValue(string value, SetupContext context)
        {
            double result;
            if (double.TryParse(value, NumberStyles.Number, context.Formatter, out result))
            {
                return result;
            }
            if (value == "False") return 0;
            if (value == "True") return 1;
            if (value == "SP") return 0;
            if (value == "LeGate") return 6;
            if (value == "SeGate") return 0;
            if (value == "hGate") return 2;
            if (value == "hGateDF") return 5;
            throw new NotImplementedException();
        }
        /// <summary>
        /// Multiplies in place by the number of PSI in one bar, so 2 bar becomes about 29.01 PSI.
        /// </summary>
        void ConvertBarsToPsi(ref double pressure)
        {
            pressure *= 14.503773800721815;
        }
    }
}
