' Converts versions between text and a packed integer that stores major, minor and patch in 8 bits
' each. The text input must be three space-separated integers. For example, "1 2 3" packs to (((1
' << 8) + 2) << 8) + 3 = 66051, and StringValue turns 66051 back into "1.2.3".
Imports System.Runtime.CompilerServices

Public Module VersionExtensions

    ''' <summary>
    ''' The number of version parts required, three.
    ''' </summary>
    Const MajorMinorPatchSeparatorCount As Integer = 3

    <Extension>
    Public Function NumberValue(versionString As String) As Integer
        Const errorMessage As String = "Invalid version string!"

        If String.IsNullOrEmpty(versionString) Then
            Throw New Exception(errorMessage)
        End If

        ' Splits on spaces and drops empty entries, so "1  2 3" also gives three parts.
        Dim versionParts = versionString.Split({" "c},
                                               StringSplitOptions.RemoveEmptyEntries)

        If versionParts Is Nothing Then
            Throw New Exception(errorMessage)
        End If

        If versionParts.Count <> MajorMinorPatchSeparatorCount Then
            Throw New Exception(errorMessage)
        End If

        ' Integer.Parse throws FormatException for a part that is not a number.
        Return NumberValue(
            versionParts.Select(Function(p) Integer.Parse(p)).ToArray)
    End Function

    <Extension>
    Public Function NumberValue(versionParts As Integer()) As Integer
        ' Each part should be 0 to 255. A larger part overlaps the field above it when packed.
        Return (((versionParts(0) << 8) + versionParts(1)) << 8) + versionParts(2)
    End Function

    <Extension>
    Public Function StringValue(versionNumber As Integer) As String
        ' Zero returns "0" rather than "0.0.0".
        If versionNumber = 0 Then
            Return 0
        End If
        ' Unpacks the three low bytes. Higher bits are ignored.
        Dim versionArray As Integer() = {
            (versionNumber >> 16) And &HFF,
            (versionNumber >> 8) And &HFF,
            versionNumber And &HFF
        }

        Return StringValue(versionArray)
    End Function

    <Extension>
    Public Function StringValue(versionParts As Integer()) As String
        ' Uses dots, not the space-separated form that NumberValue(String) accepts.
        Return String.Format("{0}.{1}.{2}", versionParts(0), versionParts(1), versionParts(2))
    End Function

End Module
