/*
 * Runs a line of text commands against a Controller. The line is upper-cased and then eaten from
 * the left: each leading verb goes either to a handler from a fixed verb table or, if the table
 * lacks it, to a Controller member found by reflection and read or written by name. Each handler
 * takes what it needs from the shared remainder by ref and returns whether to echo its command
 * text, its own response, or nothing, or to fail. Process joins the echoes with CRLF, and one
 * failure makes the whole line return null. The nested Variable turns a dotted address into an
 * object that reads a controller value on demand.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Globalization;
using System.Linq;
using System.Reflection;
using System.Text.RegularExpressions;

namespace obroRa.Networking.Models
{
  // The interface to the controller.
  // GpAscii stands for the "get put ascii" format that this RPC uses.
  class GpAscii
  {
    /// <summary>
    /// Every handler reads from or writes to this controller; it is the root object for all
    /// reflection lookups.
    /// </summary>
    private readonly Controller _controller;

    /// <summary>
    /// Handlers read tokens from commandLineRemainder and leave it just past what they used;
    /// Process later measures how much text was used from its shortened length. Process passes arg
    /// as the Controller MemberInfo for reflected verbs and as null for table verbs.
    /// </summary>
    private delegate ProcessCommandResult ProcessCommand( ref string response, ref string commandLineRemainder, object arg );
    /// <summary>
    /// Process maps each result: EchoCommand adds the text the handler used, EchoResponse adds
    /// response, EchoNothing adds nothing, and Error aborts the whole line with null.
    /// </summary>
    private enum ProcessCommandResult { EchoCommand, EchoResponse, EchoNothing, Error }
    /// <summary>
    /// IgnoreCase is needed because the command text has been upper-cased, while the Controller
    /// members it names are matched by reflection.
    /// </summary>
    private const BindingFlags _bindingFlags = BindingFlags.Instance | BindingFlags.IgnoreCase | BindingFlags.Public | BindingFlags.NonPublic;
    /// <summary>
    /// Parsing and formatting use this culture so decimals always use '.', whatever the machine's
    /// culture is.
    /// </summary>
    public static readonly CultureInfo English = new CultureInfo( "en-US" );
    /// <summary>
    /// Matches only upper-case input. For example, "#1HMZ" gives verb "#" and remainder "1HMZ", and
    /// "P12=3" gives verb "P" and remainder "12=3".
    /// </summary>
    private static Regex _regexVerb = new Regex( @"^\s*([A-Z][A-Z_]*|[&#]|\$\$\$)(.*)" );
    private static Regex _regexBracketedIndex = new Regex( @"^\[([0-9]+)\](.*)" );
    private static Regex _regexEllipsedIndices = new Regex( @"^\s*([0-9]+)\.\.([0-9]+)(.*)" );
    private static Regex _regexInteger = new Regex( @"^\s*([0-9]+)(.*)" );
    /// <summary>
    /// A member name must start with '.' and holds only letters and digits. For example, ".IO[2]"
    /// gives "IO" and leaves "[2]".
    /// </summary>
    private static Regex _regexMemberName = new Regex( @"^\s*\.([A-Z][A-Z0-9]*)(.*)" );
    /// <summary>
    /// The first (.*) is greedy, so the captured text runs to the last quote on the line. In "'A'
    /// 'B'" it captures "A' 'B".
    /// </summary>
    private static Regex _regexQuotedString = new Regex( @"^\s*\'(.*)\'(.*)" );
    /// <summary>
    /// Accepts forms such as "5", "-3.", "+.25" and "1.5", with no exponent.
    /// </summary>
    private static Regex _regexSignedFloat = new Regex( @"^\s*([-+]?(?:(?:[0-9]+(?:\.[0-9]*)?)|(?:\.[0-9]+)))(.*)" );
    /// <summary>
    /// Greedy up to the last 'X'. Group 1 is the optional scale factor: "-&gt;2.5X" gives "2.5",
    /// and "-&gt;X" gives an empty string.
    /// </summary>
    private static Regex _regexAxisAssignment = new Regex( @"^->(.*)X" );

    /// <summary>
    /// Cleared on the first Oops, so only the first unrecognized command seen by this instance is
    /// logged.
    /// </summary>
    bool _oopsOnlyOnce = true;  // If this is set, we write the stack trace to the output.

    /// <summary>
    /// The keys are exact upper-case verbs. A verb not found here is looked up as a Controller
    /// member in Process.
    /// </summary>
    Dictionary<string, ProcessCommand> _commandLookup = new Dictionary<string, ProcessCommand>();

    internal GpAscii( Controller controller )
    {
      _controller = controller;
      // The table must be filled before Process is called.
      InitializeCommandLookup();
    }

    private void Oops( string part1, string part2 = null )
    {
      if ( _oopsOnlyOnce )
      {
        _oopsOnlyOnce = false;
        // part2, when given, is joined with a '/' for the log line.
        var command = part2 == null ? part1 : $"{part1}/{part2}";
        Logger.WriteLine( $"Unrecognized command: {command}", true );
        var stackTrace = new StackTrace( true );
        Logger.WriteLine( stackTrace.ToString(), true );
      }
    }

    /// <summary>
    /// Dictionary.Add throws on a duplicate key, so each verb may appear only once. Aliases such as
    /// DIS and DISABLE map to the same handler.
    /// </summary>
    private void InitializeCommandLookup()
    {
      _commandLookup.Add( @"&", ProcessAmpersand );
      _commandLookup.Add( @"#", ProcessHash );
      _commandLookup.Add( @"$$$", ProcessReset );
      _commandLookup.Add( @"CMD", ProcessCmd );
      _commandLookup.Add( @"DIS", ProcessDisable );
      _commandLookup.Add( @"DISABLE", ProcessDisable );
      _commandLookup.Add( @"ECAT", ProcessEcat );
      _commandLookup.Add( @"ENA", ProcessEnable );
      _commandLookup.Add( @"ENABLE", ProcessEnable );
      _commandLookup.Add( @"I", ProcessIVariable );
      _commandLookup.Add( @"FLOAD", ProcessFload );
      _commandLookup.Add( @"FSAVE", ProcessFsave );
      _commandLookup.Add( @"GATHER", ProcessGather );
      _commandLookup.Add( @"MOTOR", ProcessMotor );
      _commandLookup.Add( @"P", ProcessPVariable );
      _commandLookup.Add( @"Q", ProcessQVariable );
      _commandLookup.Add( @"SYS", ProcessSys );
      _commandLookup.Add( @"UNDEFINE", ProcessUndefine );
    }

    // Returns concatenated response when all commands are processed (including commands echoes, etc.)
    // Returns null if any of the commands is not processed.
    public string Process( string cmd )
    {
      // All later parsing relies on upper case: the regexes match only capitals, and the table
      // keys are upper case.
      var commandLineRemainder = cmd.ToUpper();
      var responses = new List<string>();

      string verb;
      // Each pass strips at least the verb, so the loop always ends. Empty input returns just
      // "\r\n".
      while ( commandLineRemainder.Length > 0 )
      {
        // A working copy, so that after the handler runs, the difference in length from
        // commandLineRemainder gives the exact text the command used.
        var commandLine = commandLineRemainder;

        // Get the verb.
        if ( !GetVerb( ref commandLine, out verb ) )
        {
          Oops( commandLineRemainder );
          return null;
        }

        ProcessCommand processCommand;
        object dataLocation;
        if ( _commandLookup.ContainsKey( verb ) )
        {
          processCommand = _commandLookup[verb];
          dataLocation = null;
        }
        else
        {
          // With IgnoreCase, a verb such as "FOO" finds a member named "Foo". If there are several
          // matches, the first is used.
          var members = typeof( Controller ).GetMember( verb, _bindingFlags );
          if ( members == null || members.Length == 0 )
          {
            Oops( commandLineRemainder );
            return null;
          }

          processCommand = ProcessNamedVariable;
          dataLocation = members[0];
        }

        var response = string.Empty;
        switch ( processCommand( ref response, ref commandLine, dataLocation ) )
        {
        case ProcessCommandResult.EchoNothing: break;
        // Echoes only the text this command used. For "ENA PLC 1,2 #1K", the handler leaves "#1K",
        // so 15 − 3 = 12 characters, "ENA PLC 1,2 ", are echoed trimmed as "ENA PLC 1,2".
        case ProcessCommandResult.EchoCommand: responses.Add( commandLineRemainder.Substring( 0, commandLineRemainder.Length - commandLine.Length ).Trim() ); break;
        case ProcessCommandResult.EchoResponse: responses.Add( response ); break;
        default: Oops( commandLineRemainder ); return null;
        }
        // The next pass starts where the handler stopped.
        commandLineRemainder = commandLine;
      }

      // A trailing CRLF is always added, so the result of a single read ends with "\r\n".
      return string.Join( "\r\n", responses.ToArray() ) + "\r\n";
    }

    private bool GetVerb( ref string commandLineRemainder, out string verb )
    {
      verb = string.Empty;
      var match = _regexVerb.Match( commandLineRemainder );
      if ( match.Success == false ) { return false; }
      verb = match.Groups[1].Value;
      // TrimStart lets the next token start right away. The token readers below follow the same
      // pattern, and on no match they leave the remainder untouched.
      commandLineRemainder = match.Groups[2].Value.TrimStart();
      return true;
    }

    private bool GetBracketedIndex( ref string commandLineRemainder, out int index )
    {
      return MatchInteger( ref commandLineRemainder, out index, _regexBracketedIndex );
    }

    private bool GetEllipsedIndices( ref string commandLineRemainder, out int index1, out int index2 )
    {
      index1 = index2 = 0;
      var match = _regexEllipsedIndices.Match( commandLineRemainder );
      if ( match.Success == false ) { return false; }
      index1 = int.Parse( match.Groups[1].Value );
      index2 = int.Parse( match.Groups[2].Value );
      // A reversed range such as "5..3" is rejected without using any input, so callers can still
      // try other forms.
      if ( index1 > index2 ) { return false; }
      commandLineRemainder = match.Groups[3].Value.TrimStart();
      return true;
    }

    private bool GetInteger( ref string commandLineRemainder, out int value )
    {
      return MatchInteger( ref commandLineRemainder, out value, _regexInteger );
    }

    // Handles entries like 1, 2, 3..5, 6, 7..10
    private bool GetIntegerList( ref string commandLineRemainder, out List<int> list )
    {
       // Results come out in input order, and duplicates are kept. For example, "1,3..5" gives [1,
       // 3, 4, 5].
       list = new List<int>();
      while ( true )
      {
        // The range form is tried first; otherwise "3..5" would be read as the integer 3, leaving
        // "..5".
        if ( GetEllipsedIndices( ref commandLineRemainder, out int index1, out int index2 ) ) { while ( index1 <= index2 ) { list.Add( index1++ ); } }
        else if ( GetInteger( ref commandLineRemainder, out int index ) ) { list.Add( index ); }
        else { return false; }

        // The list ends at the first token not followed by a comma. If the element after a comma
        // does not parse, the whole list fails.
        if ( commandLineRemainder.Length == 0 || commandLineRemainder[0] != ',' ) { break; }
        commandLineRemainder = commandLineRemainder.Substring( 1 );
      }
      return true;
    }

    private bool GetMemberName( ref string commandLineRemainder, out string value )
    {
      return MatchString( ref commandLineRemainder, out value, _regexMemberName );
    }

    private bool GetQuotedString( ref string commandLineRemainder, out string value )
    {
      return MatchString( ref commandLineRemainder, out value, _regexQuotedString );
    }

    private bool GetSignedFloat( ref string commandLineRemainder, out double value )
    {
      value = double.NaN;
      var match = _regexSignedFloat.Match( commandLineRemainder );
      if ( match.Success == false ) { return false; }
      // The regex has already limited the text to digits, a sign and '.', and English makes '.'
      // the decimal point.
      value = double.Parse( match.Groups[1].Value, English );
      commandLineRemainder = match.Groups[2].Value.TrimStart();
      return true;
    }

    bool MatchInteger( ref string commandLineRemainder, out int value, Regex regex )
    {
      value = 0;
      var match = regex.Match( commandLineRemainder );
      if ( match.Success == false ) { return false; }
      // The regex allows only digits, so the value is never negative.
      value = int.Parse( match.Groups[1].Value );
      commandLineRemainder = match.Groups[2].Value.TrimStart();
      return true;
    }

    bool MatchString( ref string commandLineRemainder, out string value, Regex regex )
    {
      value = string.Empty;
      var match = regex.Match( commandLineRemainder );
      if ( match.Success == false ) { return false; }
      value = match.Groups[1].Value;
      commandLineRemainder = match.Groups[2].Value.TrimStart();
      return true;
    }

    string BuildResponse( string format, object[] args )
    {
      // A format error gives an empty response rather than an exception.
      try { return string.Format( English, format, args ); } catch ( Exception ) { return string.Empty; };
    }

    /// <summary>
    /// Handles "&amp;" followed by coordinate numbers and a sub-verb: "&amp;1#2-&gt;X" defines an
    /// axis, "&amp;1A" aborts, "&amp;1B5R" begins buffer 5, and F, P and V report values. Any other
    /// sub-verb is left for Process to run as a command of its own.
    /// </summary>
    ProcessCommandResult ProcessAmpersand( ref string response, ref string commandLineRemainder, object arg )
    {
      // Get the coordinated set(s).
      if ( GetIntegerList( ref commandLineRemainder, out List<int> coordinatedSets ) == false ) { return ProcessCommandResult.Error; }

      // Get the next verb.
      var verbAndRest = commandLineRemainder;
      if ( GetVerb( ref commandLineRemainder, out var verb ) == false ) { return ProcessCommandResult.Error; }

      if ( verb == "#" )
      {
        // Only one coordinate number is allowed here, because an axis is defined in exactly one
        // set.
        if ( coordinatedSets.Count > 1 ) { return ProcessCommandResult.Error; }

        if ( GetInteger( ref commandLineRemainder, out int motor ) == false ) { return ProcessCommandResult.Error; }

        // Get the axis designator and optional scale factor.
        var match = _regexAxisAssignment.Match( commandLineRemainder );
        if ( match.Success == false ) { return ProcessCommandResult.Error; }
        commandLineRemainder = commandLineRemainder.Substring( match.Length );
        // Whatever follows the closing 'X' must be whitespace or the end of the line, so "->2XY"
        // is rejected.
        if ( commandLineRemainder.Length > 0 && !char.IsWhiteSpace( commandLineRemainder[0] ) ) { return ProcessCommandResult.Error; }
        double scaleFactor;
        // An empty factor ("->X") means a scale of 1.
        if ( match.Groups[1].Length == 0 ) { scaleFactor = 1.0; }
        else if ( double.TryParse( match.Groups[1].Value, out scaleFactor ) == false ) { return ProcessCommandResult.Error; }

        _controller.DefineAxis( coordinatedSets[0], motor, scaleFactor );
        return ProcessCommandResult.EchoCommand;
      }
      else if ( verb == "A" )
      {
        foreach ( var i in coordinatedSets ) { _controller.Coord[i].Abort(); }
        return ProcessCommandResult.EchoCommand;
      }
      else if ( verb == "B" )
      {
        if ( coordinatedSets.Count > 1 ) { return ProcessCommandResult.Error; }
        if ( GetInteger( ref commandLineRemainder, out int buffer ) == false ) { return ProcessCommandResult.Error; }
        if ( GetVerb( ref commandLineRemainder, out string runCommand ) == false ) { return ProcessCommandResult.Error; }
        // The buffer number must be followed by the verb R, as in "&1B5R".
        if ( runCommand != "R" ) { return ProcessCommandResult.Error; }
        foreach ( var i in coordinatedSets ) { _controller.Coord[i].Begin( buffer ); }
        return ProcessCommandResult.EchoCommand;
      }
      else if ( verb == "F" )
      {
        var responseFs = new List<string>();
        // Each listed number indexes Motor directly. For example, "&1,2F" gives two lines, "X1F=…"
        // and "X2F=…".
        foreach ( var i in coordinatedSets ) { responseFs.Add( BuildResponse( "X{0}F={1}", new object[] { i, _controller.Motor[i].PosError.ToString( English ) } ) ); }
        response = string.Join( "\r\n", responseFs );
        return ProcessCommandResult.EchoResponse;
      }
      else if ( verb == "P" )
      {
        var responsePs = new List<string>();
        foreach ( var i in coordinatedSets )
        {
          // Sets with no axis assignment report "No Motors" instead of a position.
          if ( _controller.Coord[i].HasAxisAssignment == false ) { responsePs.Add( "No Motors" ); }
          else { responsePs.Add( string.Format( "X{0}", _controller.Coord[i].AxisValue.ToString( English ) ) ); }
        }
        response = string.Join( "\r\n", responsePs );
        return ProcessCommandResult.EchoResponse;
      }
      else if ( verb == "V" )
      {
        var responseVs = new List<string>();
        foreach ( var i in coordinatedSets ) { responseVs.Add( BuildResponse( "X{0}V={1}", new object[] { i, _controller.Motor[i].ActVel.ToString( English ) } ) ); }
        response = string.Join( "\r\n", responseVs );
        return ProcessCommandResult.EchoResponse;
      }
      else if ( verb == "UNDEFINE" )
      {
        foreach ( var ii in coordinatedSets ) { _controller.UndefineAxes( ii ); }
        return ProcessCommandResult.EchoCommand;
      }

      if ( verb.Length > 0 )
      {
        // Puts the unhandled verb back, so "&n" itself is used up silently and the next pass of
        // Process runs the verb on its own. For example, "&1 I10" then reads I10.
        commandLineRemainder = verbAndRest;
        return ProcessCommandResult.EchoNothing;
      }

      return ProcessCommandResult.Error;
    }

    /// <summary>
    /// Handles the I, P and Q arrays. "P5", "P[5]" or "P3..7" read values, and "P5=2.5" or
    /// "P[5]=2.5" writes and then reports the new value. A range is read-only.
    /// </summary>
    ProcessCommandResult ProcessArrayVariable( ref string response, ref string commandLineRemainder, double[] array, char letter )
    {
      int index2;
      var isRange = false;
      if ( GetBracketedIndex( ref commandLineRemainder, out int index1 ) ) { index2 = index1; }
      else if ( GetEllipsedIndices( ref commandLineRemainder, out index1, out index2 ) ) { isRange = true; }
      else if ( GetInteger( ref commandLineRemainder, out index1 ) ) { index2 = index1; }
      else { return ProcessCommandResult.Error; }

      // The range check has already ensured index1 ≤ index2, so checking index2 against the length
      // keeps every printed index inside the array.
      if ( index2 >= array.Length ) { return ProcessCommandResult.Error; }

      if ( index1 == index2 && !isRange && commandLineRemainder.Length > 0 && commandLineRemainder[0] == '=' )
      {
        commandLineRemainder = commandLineRemainder.Substring( 1 );
        // The parsed value is stored straight into the array element through the out argument. If
        // parsing fails, the element is set to NaN and Error is returned.
        if ( GetSignedFloat( ref commandLineRemainder, out array[index1] ) == false ) { return ProcessCommandResult.Error; }
      }

      var responses = new List<string>();
      while ( index1 <= index2 )
      {
        // Gives one "letter index=value" line per index. For example, "Q2..3" gives "Q2=…" and
        // "Q3=…", joined by CRLF.
        responses.Add( BuildResponse( "{0}{1}={2}", new object[] { letter, index1, array[index1].ToString( English ) } ) );
        ++index1;
      }
      response = string.Join( "\r\n", responses );

      return ProcessCommandResult.EchoResponse;
    }

    ProcessCommandResult ProcessCmd( ref string response, ref string commandLineRemainder, object arg )
    {
      // This guy recursively processes the enclosed string and returns the response to this RPC.
      if ( GetQuotedString( ref commandLineRemainder, out var cmd ) == false ) { return ProcessCommandResult.Error; }
      // The nested result ends with CRLF, so it is trimmed to keep the outer join from doubling
      // line breaks. A failed inner command makes this one fail too.
      response = Process( cmd )?.Trim();
      return response == null ? ProcessCommandResult.Error : ProcessCommandResult.EchoResponse;
    }

    ProcessCommandResult ProcessDisable( ref string response, ref string commandLineRemainder, object arg )
    {
      return ProcessEnableDisable( false, ref commandLineRemainder, arg );
    }

    ProcessCommandResult ProcessEcat( ref string response, ref string commandLineRemainder, object arg )
    {
      // Get a '[' ']' enclosed ECAT index.
      if ( GetBracketedIndex( ref commandLineRemainder, out int ecatIndex ) == false ) { return ProcessCommandResult.Error; }
      // Only the ECAT index is checked against an array length here. The form must be exactly
      // ECAT[n].IO[m].DATA, and it can only be read.
      if ( ecatIndex >= _controller.ECAT.Length ) { return ProcessCommandResult.Error; }

      // Make sure the next token is ECAT's IO.
      if ( GetMemberName( ref commandLineRemainder, out var memberName ) == false ) { return ProcessCommandResult.Error; }
      if ( memberName != "IO" ) { return ProcessCommandResult.Error; }

      // Get a '[' ']' enclosed IO index.
      if ( GetBracketedIndex( ref commandLineRemainder, out var ioIndex ) == false ) { return ProcessCommandResult.Error; }

      // Make sure the next token is IO's DATA.
      if ( GetMemberName( ref commandLineRemainder, out memberName ) == false ) { return ProcessCommandResult.Error; }
      if ( memberName != "DATA" ) { return ProcessCommandResult.Error; }

      response = BuildResponse( "ECAT[{0}].IO[{1}].DATA={2}", new object[] { ecatIndex, ioIndex, _controller.ECAT[ecatIndex].IO[ioIndex].Data.ToString( English ) } );

      return ProcessCommandResult.EchoResponse;
    }

    ProcessCommandResult ProcessEnable( ref string response, ref string commandLineRemainder, object arg )
    {
      return ProcessEnableDisable( true, ref commandLineRemainder, arg );
    }

    /// <summary>
    /// Accepts only "PLC" followed by an integer list. For example, "DIS PLC 1..3,7" disables PLCs
    /// 1, 2, 3 and 7 in that order.
    /// </summary>
    ProcessCommandResult ProcessEnableDisable( bool enable, ref string commandLineRemainder, object arg )
    {
      // Get verb.
      if ( GetVerb( ref commandLineRemainder, out var verb ) == false ) { return ProcessCommandResult.Error; }

      // can only process PLC for now.
      if ( verb != "PLC" ) { return ProcessCommandResult.Error; }

      // Get the list of plc indices that the operation applies to.
      if ( GetIntegerList( ref commandLineRemainder, out var indices ) == false ) { return ProcessCommandResult.Error; }

      if ( enable )
      {
        foreach ( var index in indices ) { _controller.EnablePLC( index ); }
      }
      else
      {
        foreach ( var index in indices ) { _controller.DisablePLC( index ); }
      }

      return ProcessCommandResult.EchoCommand;
    }

    ProcessCommandResult ProcessFload( ref string response, ref string commandLineRemainder, object arg )
    {
      // Only logs through Oops and echoes. Any text after the verb is left for Process to parse as
      // further commands.
      Oops( @"FLOAD" );
      return ProcessCommandResult.EchoCommand;
    }

    ProcessCommandResult ProcessFsave( ref string response, ref string commandLineRemainder, object arg )
    {
      Oops( @"FSAVE" );
      return ProcessCommandResult.EchoCommand;
    }

    /// <summary>
    /// Reads or writes GATHER.NAME, where NAME is a property of Gather itself or, failing that, of
    /// the indexed element, as in "GATHER.MOTOR[0]". Any exception, such as a bad element index,
    /// becomes Error through the catch.
    /// </summary>
    ProcessCommandResult ProcessGather( ref string response, ref string commandLineRemainder, object arg )
    {
      try
      {
        if ( GetMemberName( ref commandLineRemainder, out var memberName ) == false ) { return ProcessCommandResult.Error; }

        // handle Gather.motor[0]
        object target = _controller.Gather;
        var propInfo = target.GetType().GetProperty( memberName, _bindingFlags );
        string copyOfVar;

        if ( propInfo == null )
        {
          if ( GetBracketedIndex( ref commandLineRemainder, out int index ) == false ) { return ProcessCommandResult.Error; }
          target = _controller.Gather.Elements[index];
          propInfo = target.GetType().GetProperty( memberName, _bindingFlags );
          copyOfVar = $@"GATHER.{memberName.ToUpper()}[{index}]";
        }
        else
        {
          copyOfVar = $@"GATHER.{memberName.ToUpper()}";
        }

        // Get set or get value.
        if ( propInfo == null ) { return ProcessCommandResult.Error; }
        // A write needs at least one character after '='.
        if ( commandLineRemainder.Length > 1 && commandLineRemainder[0] == '=' )
        {
          commandLineRemainder = commandLineRemainder.Substring( 1 );
          if ( propInfo.PropertyType == typeof( string ) )
          {
            // A string property takes the rest of the line as it stands, in upper case, and
            // nothing after it is parsed as another command.
            propInfo.SetValue( target, commandLineRemainder );
            commandLineRemainder = string.Empty;
          }
          else if ( propInfo.PropertyType == typeof( int ) )
          {
            if ( GetInteger( ref commandLineRemainder, out int value ) == false ) { return ProcessCommandResult.Error; }
            propInfo.SetValue( target, value );
          }
          else
          {
            return ProcessCommandResult.Error;
          }
        }
        // Both reads and writes report the current value, so a write echoes what was stored.
        response = $@"{copyOfVar}={propInfo.GetValue( target )}";
        return ProcessCommandResult.EchoResponse;
      }
      catch
      {
        return ProcessCommandResult.Error;
      }
    }

    ProcessCommandResult ProcessIVariable( ref string response, ref string commandLineRemainder, object arg )
    {
      return ProcessArrayVariable( ref response, ref commandLineRemainder, _controller.I, 'I' );
    }

    /// <summary>
    /// Reads or writes a motor member, as in "MOTOR[0].NAME" or "MOTOR[0].NAME=1". A field is tried
    /// first and a property second. Only bool, int and double members are supported by DecodeValue
    /// and EncodeValue.
    /// </summary>
    ProcessCommandResult ProcessMotor( ref string response, ref string commandLineRemainder, object arg )
    {
      if ( GetBracketedIndex( ref commandLineRemainder, out int index ) == false ) { return ProcessCommandResult.Error; }
      if ( index >= _controller.Motor.Length ) { return ProcessCommandResult.Error; }
      var motor = _controller.Motor[index];

      // Get member name.
      if ( GetMemberName( ref commandLineRemainder, out var memberName ) == false ) { return ProcessCommandResult.Error; }

      // Get type of variable.
      var fieldInfo = typeof( Motor ).GetField( memberName, _bindingFlags );
      PropertyInfo propInfo;
      Type type;
      if ( fieldInfo != null )
      {
        propInfo = null;
        type = fieldInfo.FieldType;
      }
      else
      {
        propInfo = typeof( Motor ).GetProperty( memberName, _bindingFlags );
        if ( propInfo == null ) { return ProcessCommandResult.Error; }
        type = propInfo.PropertyType;
      }

      if ( commandLineRemainder.Length > 1 && commandLineRemainder[0] == '=' )
      {
        commandLineRemainder = commandLineRemainder.Substring( 1 ).Trim();
        // The whole rest of the line is the value, so nothing after a motor write is run as
        // another command. An unsupported member type throws out of Process.
        var value = DecodeValue( type, commandLineRemainder, out var valid );
        commandLineRemainder = "";

        if ( valid == false ) { return ProcessCommandResult.Error; }

        if ( fieldInfo != null )
        {
          fieldInfo.SetValue( motor, value );
        }
        else
        {
          propInfo.SetValue( motor, value );
        }
        return ProcessCommandResult.EchoCommand;
      }
      else
      {
        var value = fieldInfo != null ? fieldInfo.GetValue( motor ) : propInfo.GetValue( motor );
        // The member name is echoed as it was typed (upper case), not as declared.
        response = $@"MOTOR[{index}].{memberName}={EncodeValue( type, value )}";
        return ProcessCommandResult.EchoResponse;
      }
    }

    /// <summary>
    /// Accepted bool forms are TRUE, T, FALSE, F or any number, with nonzero meaning true: "2"
    /// gives true and "0.0" gives false. A result with valid false must not be stored.
    /// </summary>
    object DecodeValue( Type type, string value, out bool valid )
    {
      valid = true;
      if ( type == typeof( bool ) )
      {
        value = value.ToUpper();
        if ( value == "TRUE" || value == "T" ) { return true; }
        if ( value == "FALSE" || value == "F" ) { return false; }
        if ( int.TryParse( value, out var intValue ) ) { return intValue != 0; }
        if ( double.TryParse( value, NumberStyles.Float, GpAscii.English, out var doubleValue ) ) { return doubleValue != 0.0; }
        valid = false;
        return false;
      }
      else if ( type == typeof( int ) )
      {
        if ( int.TryParse( value, out var intValue ) ) { return intValue; }
        valid = false;
        return 0;
      }
      else if ( type == typeof( double ) )
      {
        if ( double.TryParse( value, NumberStyles.Float, GpAscii.English, out var doubleValue ) ) { return doubleValue; }
        valid = false;
        return 0;
      }
      else
      {
        throw new NotImplementedException( $@"DecodeValue has not implemented for type {type}" );
      }
    }

    string EncodeValue( Type type, object value )
    {
      if ( type == typeof( bool ) )
      {
        // A bool is reported as "1" or "0", which DecodeValue accepts back.
        return ( bool )value ? @"1" : @"0";
      }
      else if ( type == typeof( int ) )
      {
        return ( ( int )value ).ToString();
      }
      else if ( type == typeof( double ) )
      {
        return ( ( double )value ).ToString( GpAscii.English );
      }
      else
      {
        throw new NotImplementedException( $@"EncodeValue has not implemented for type {type}" );
      }
    }

    /// <summary>
    /// Handles a verb that names a Controller member, as in "NAME", "NAME=1", "NAME[4]" or
    /// "NAME[4]=2.5". Brackets must be present exactly when the member is an array.
    /// </summary>
    ProcessCommandResult ProcessNamedVariable( ref string response, ref string commandLineRemainder, object arg )
    {
      // Get the type and variable we are storing the result to.
      var member = arg as MemberInfo;
      Type type;
      FieldInfo fieldInfo;
      PropertyInfo propInfo;
      switch ( member.MemberType )
      {
      case MemberTypes.Field: fieldInfo = member as FieldInfo; propInfo = null; type = fieldInfo.FieldType; break;
      case MemberTypes.Property: fieldInfo = null; propInfo = member as PropertyInfo; type = propInfo.PropertyType; break;
      default: return ProcessCommandResult.Error;
      }
      object target;
      // Reads the current member value. For an array this is the array object, whose element is
      // changed in place below.
      if ( fieldInfo != null ) { target = fieldInfo.GetValue( _controller ); } else { target = propInfo.GetValue( _controller ); }

      // See if it is an array.
      var isArray = GetBracketedIndex( ref commandLineRemainder, out var arrayIndex );
      if ( isArray != type.IsArray ) { return ProcessCommandResult.Error; }  // scalar when we expect array or vice versa
      if ( isArray )
      {
        // Because the regex allows only digits, only the upper bound needs checking.
        if ( arrayIndex >= ( ( Array )target ).Length ) { return ProcessCommandResult.Error; }
        type = type.GetElementType();
      }

      // Detect write operations.
      if ( commandLineRemainder.Length > 0 && commandLineRemainder[0] == '=' )
      {
        if ( fieldInfo != null )
        {
          // Readonly fields and setter-less properties refuse every write, including writes to
          // single elements of an array they hold.
          if ( fieldInfo.IsInitOnly ) { return ProcessCommandResult.Error; } // read only.  Error on write operation.
        }
        else
        {
          if ( propInfo.CanWrite == false ) { return ProcessCommandResult.Error; }  // read only.  Error on write operation.
        }

        commandLineRemainder = commandLineRemainder.Substring( 1 ).Trim();
        var value = DecodeValue( type, commandLineRemainder, out var valid );
        commandLineRemainder = string.Empty;  // eat the rest of the line since we cannot parse them as multiple commands.
        if ( valid == false ) { return ProcessCommandResult.Error; }

        // For an array, the element is set and the same array is assigned back. For a scalar, the
        // decoded value replaces the target.
        if ( isArray ) { ( ( Array )target ).SetValue( value, arrayIndex ); } else { target = value; }

        if ( fieldInfo != null ) { fieldInfo.SetValue( _controller, target ); } else { propInfo.SetValue( _controller, target ); }
        return ProcessCommandResult.EchoCommand;
      }
      else
      {
        // Uses the declared name in upper case, for example "NAME[5]=2".
        response = member.Name.ToUpper();           // first build something like Motor --or-- Motor[5]
        if ( isArray ) { response += $"[{arrayIndex}]"; }
        response += $"={EncodeValue( type, isArray ? ( ( Array )target ).GetValue( arrayIndex ) : target )}";  // then build something like Motor=true  -- or -- Motor[5]=2.0
        return ProcessCommandResult.EchoResponse;
      }
    }

    ProcessCommandResult ProcessPVariable( ref string response, ref string commandLineRemainder, object arg )
    {
      return ProcessArrayVariable( ref response, ref commandLineRemainder, _controller.P, 'P' );
    }

    ProcessCommandResult ProcessQVariable( ref string response, ref string commandLineRemainder, object arg )
    {
      return ProcessArrayVariable( ref response, ref commandLineRemainder, _controller.Q, 'Q' );
    }

    /// <summary>
    /// "$$$" must stand alone on the line. It only logs and echoes.
    /// </summary>
    ProcessCommandResult ProcessReset( ref string response, ref string commandLineRemainder, object arg )
    {
      if ( string.IsNullOrWhiteSpace( commandLineRemainder ) == false ) { return ProcessCommandResult.Error; }
      Oops( "$$$" );
      return ProcessCommandResult.EchoCommand;
    }

    /// <summary>
    /// Handles "#n" followed by a motor verb, as in "#1HMZ", "#1K" or "#1OUT5".
    /// </summary>
    ProcessCommandResult ProcessHash( ref string response, ref string commandLineRemainder, object arg )
    {
      if ( GetInteger( ref commandLineRemainder, out int motor ) == false ) { return ProcessCommandResult.Error; }
      if ( motor >= _controller.Motor.Length ) { return ProcessCommandResult.Error; }
      if ( GetVerb( ref commandLineRemainder, out var verb ) == false ) { return ProcessCommandResult.Error; }

      if ( verb == "HMK" )
      {
        _controller.Motor[motor].HomeKill();
        return ProcessCommandResult.EchoCommand;
      }
      else if ( verb == "HMZ" )
      {
        _controller.Motor[motor].HomeZero();
        return ProcessCommandResult.EchoCommand;
      }
      else if ( verb == "J" )
      {
        // Jog receives the raw rest of the line, and that text is then used up.
        _controller.Jog( motor, commandLineRemainder );
        commandLineRemainder = "";
        return ProcessCommandResult.EchoCommand;
      }
      else if ( verb == "K" )
      {
        _controller.Motor[motor].Kill();
        return ProcessCommandResult.EchoCommand;
      }
      else if ( verb == "OUT" )
      {
        if ( GetSignedFloat( ref commandLineRemainder, out var value ) == false ) { return ProcessCommandResult.Error; }
        _controller.Motor[motor].Out( value );
        // Any text after the output value is discarded rather than parsed.
        commandLineRemainder = "";
        return ProcessCommandResult.EchoCommand;
      }

      return ProcessCommandResult.Error;
    }

    /// <summary>
    /// Reads a Controller member by name, including static ones. An unknown name is logged through
    /// Oops and reported as "0" rather than failing the line.
    /// </summary>
    ProcessCommandResult ProcessSys( ref string response, ref string commandLineRemainder, object arg )
    {
      if ( GetMemberName( ref commandLineRemainder, out var memberName ) == false ) { return ProcessCommandResult.Error; }
      string value;
      var memberInfos = typeof( Controller ).GetMember( memberName, MemberTypes.Field | MemberTypes.Property, BindingFlags.Instance | BindingFlags.IgnoreCase | BindingFlags.Public | BindingFlags.Static | BindingFlags.NonPublic );
      if ( memberInfos.Length == 0 ) { Oops( $"SYS.{memberName}" ); value = @"0"; }
      else if ( memberInfos[0].MemberType == MemberTypes.Property ) { value = ( memberInfos[0] as PropertyInfo ).GetValue( _controller ).ToString(); }
      else { value = ( memberInfos[0] as FieldInfo ).GetValue( _controller ).ToString(); }
      response = $"SYS.{memberName}={value}";
      return ProcessCommandResult.EchoResponse;
    }

    ProcessCommandResult ProcessUndefine( ref string response, ref string commandLineRemainder, object arg )
    {
      if ( GetVerb( ref commandLineRemainder, out var verb ) == false ) { return ProcessCommandResult.Error; }
      if ( verb != "ALL" ) { return ProcessCommandResult.Error; }
      // Undefines the axes of every coordinate set, from index 0 up to Coord.Length − 1.
      for ( var i = 0; i < _controller.Coord.Length; ++i ) { _controller.UndefineAxes( i ); }
      return ProcessCommandResult.EchoCommand;
    }

    /// <summary>
    /// Resolves an address once and then reads its value on each access of Value. Only GetVariable
    /// can create one.
    /// </summary>
    public class Variable
    {
      private readonly PropertyInfo _propInfo;
      private readonly object _target;

      private readonly Array _array;
      private readonly int _index;

      /// <summary>
      /// Checked in order: an array element is re-read from the array; with no property, the object
      /// captured at resolution time is returned as is; otherwise the property is read again from
      /// its owner.
      /// </summary>
      public object Value { get { return _array != null ? _array.GetValue( _index ) : _propInfo == null ? _target : _propInfo.GetValue( _target ); } }

      Variable( object target, PropertyInfo propInfo )
      {
        _propInfo = propInfo;
        _target = target;
      }

      // An element of an array of values (e.g. Sys.P[17]) is read from the array each time, not copied once.
      Variable( Array array, int index )
      {
        _array = array;
        _index = index;
      }

      /// <summary>
      /// Walks an address such as "A.B[2].C" from the controller, one member name at a time. Names
      /// must be capitals and digits to match the member-name regex. Any name that is not found, or
      /// a bad index, gives null.
      /// </summary>
      public static Variable GetVariable( Controller controller, string address )
      {
        if ( string.IsNullOrWhiteSpace( address ) ) { return null; }
        // The leading '.' lets the first name match the same member-name regex as the later ones.
        address = "." + address.Trim();
        var gpAscii = controller.GpAscii;  // we must be able access the controller here, so don't make a new GpAscii object.
        var target = ( object )controller;
        var propInfo = default( PropertyInfo );
        while ( address.Length > 0 )
        {
          // A property found in the last step is read only when a further step needs its owner, so
          // a property at the end stays live and is read through Value.
          if ( propInfo != null ) { target = propInfo.GetValue( target ); propInfo = null; }
          if ( gpAscii.GetMemberName( ref address, out var memberName ) == false ) { return null; }

          var fieldInfo = target.GetType().GetField( memberName, _bindingFlags );
          Type type;
          if ( fieldInfo != null )
          {
            // Fields are read at once, so a path ending in a field returns the value as it was
            // during this call.
            target = fieldInfo.GetValue( target );
            type = fieldInfo.FieldType;
          }
          else
          {
            propInfo = target.GetType().GetProperty( memberName, _bindingFlags );
            if ( propInfo == null ) { return null; }
            type = propInfo.PropertyType;
          }

          if ( type.IsArray )
          {
            // An array-valued property is read here so it can be indexed.
            if ( propInfo != null ) { target = propInfo.GetValue( target ); propInfo = null; }
            if ( gpAscii.GetBracketedIndex( ref address, out var index ) == false ) { return null; }
            // An element at the end of the address is kept as array plus index, so Value always
            // reads the element's current contents.
            if ( address.Length == 0 && propInfo == null ) { return new Variable( target as Array, index ); }
            target = ( target as Array ).GetValue( index );
          }
        }

        // The address has ended on a member name: either the owner with its last property, or,
        // with propInfo null, the value of a field.
        return new Variable( target, propInfo );
      }
    }
  }
}
