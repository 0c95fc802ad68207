' Builds and unpacks tar packages and compares directory trees for an updater. CreatePackage
' recurses through AddFilesToPackage, naming entries relative to the source with forward slashes
' via Reformat. ExtractPackage first scans every entry with _ValidatePackageEntries and extracts
' only when none would land outside the target. CompareFiles checks two trees byte by byte.
Imports System.IO
Imports ICSharpCode.SharpZipLib.Tar

Public Class PackageManager

    ''' <summary>
    ''' Reads line by line and stops at the first line containing the text, so a match split across
    ''' two lines is not found.
    ''' </summary>
    Public Shared Function ContainsContent(statusFilePath As String, expectedContent As String) As Boolean
        Using sr As New StreamReader(statusFilePath)
            While Not sr.EndOfStream
                Dim fileContent = sr.ReadLine()

                If (fileContent.Contains(expectedContent)) Then
                    Return True
                End If
            End While
        End Using
        Return False
    End Function

    Public Shared Function GetContent(statusFilePath As String) As String
        Using sr As New StreamReader(statusFilePath)
            Return sr.ReadToEnd()
        End Using
    End Function

    Public Shared Function CompareFiles(directoryPath1 As String, directoryPath2 As String) As String
        Dim directory1Files As String() = Directory.GetFiles(directoryPath1, "*.*", SearchOption.AllDirectories)
        Dim directory2Files As String() = Directory.GetFiles(directoryPath2, "*.*", SearchOption.AllDirectories)

        If Not directory1Files.Count = directory2Files.Count Then
            Return Language.sTxt("UpdaterFileCountMismatch")
        End If

        ' Files are paired by position in the two GetFiles arrays, so the check relies on both
        ' listings returning files in the same relative order. An empty-string result means every
        ' pair matched.
        For i As Integer = 0 To directory1Files.Count - 1
            If Not FilesAreEqual(directory1Files(i), directory2Files(i)) Then
                Return ($"{Language.sTxt("UpdaterFileValidationFailed")} {directory1Files.ElementAt(i)}, {directory2Files(i)}")
            End If
        Next

        Return String.Empty
    End Function

    Public Shared Function FilesAreEqual(filePath1 As String, filePath2 As String) As Boolean
        ' Lengths are compared first, so files of different sizes are never read into memory.
        Return (New FileInfo(filePath1).Length = New FileInfo(filePath2).Length AndAlso File.ReadAllBytes(filePath1).SequenceEqual(File.ReadAllBytes(filePath2)))
    End Function


    Public Shared Sub ExtractPackage(packageFilePath As String, localFilePath As String)
        If Not Directory.Exists(localFilePath) Then
            Directory.CreateDirectory(localFilePath)
        End If

        ' Validation reads the archive in a separate pass before anything is written. If it throws
        ' InvalidDataException, extraction never starts.
        _ValidatePackageEntries(packageFilePath, localFilePath)

        Using inStream As Stream = File.OpenRead(packageFilePath)
            Dim tarArchive As TarArchive = TarArchive.CreateInputTarArchive(inStream)
            tarArchive.ExtractContents(localFilePath)
            tarArchive.Close()
        End Using
    End Sub

    Private Shared Sub _ValidatePackageEntries(packageFilePath As String, localFilePath As String)
        ' Full path with exactly one trailing separator, e.g. C:\out\, so the prefix test below
        ' cannot accept a sibling such as C:\output.
        Dim rootPath = Path.GetFullPath(localFilePath).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar

        Using inStream As Stream = File.OpenRead(packageFilePath)
            Using tarIn As New TarInputStream(inStream)
                Dim entry As TarEntry = tarIn.GetNextEntry()
                While entry IsNot Nothing
                    Dim name = entry.Name
                    If Path.IsPathRooted(name) Then
                        name = name.Substring(Path.GetPathRoot(name).Length)
                    End If
                    name = name.Replace("/"c, Path.DirectorySeparatorChar)

                    Dim destination = Path.GetFullPath(Path.Combine(rootPath, name))
                    ' A separator is appended to the destination so an entry resolving to the
                    ' target itself still matches rootPath. Any ".." segments were already
                    ' resolved by GetFullPath.
                    If Not (destination & Path.DirectorySeparatorChar).StartsWith(rootPath, StringComparison.OrdinalIgnoreCase) Then
                        Throw New InvalidDataException($"Package entry '{entry.Name}' is outside of the target directory.")
                    End If

                    entry = tarIn.GetNextEntry()
                End While
            End Using
        End Using
    End Sub

    Public Shared Function CreatePackage(sourceDirectory As String, packageFileDirectory As String, packageName As String) As String
        Return CreatePackage(sourceDirectory, packageFileDirectory, packageName, Nothing)
    End Function

    Public Shared Function CreatePackage(sourceDirectory As String, packageFileDirectory As String, packageName As String, excludeDirectories As IEnumerable(Of String)) As String
        ' Reformat turns backslashes into slashes and drops a trailing slash, e.g. C:\src\ becomes
        ' C:/src, so RootPath and excluded paths share one form.
        sourceDirectory = sourceDirectory.Reformat()
        packageFileDirectory = packageFileDirectory.Reformat()
        Dim excluded = excludeDirectories?.Select(Function(s) s.Reformat()).ToList()
        Dim packageFilePath As String = Path.Combine(packageFileDirectory, $"{packageName}")

        Using outStream As Stream = File.Create(packageFilePath)
            Dim tarArchive As TarArchive = TarArchive.CreateOutputTarArchive(outStream)
            tarArchive.RootPath = sourceDirectory
            AddFilesToPackage(tarArchive, sourceDirectory, excluded)
            tarArchive.Close()
        End Using

        Return packageFilePath.Reformat()
    End Function

    Public Shared Sub AddFilesToPackage(package As TarArchive, sourceDirectory As String, excludeDirectories As IEnumerable(Of String))

        Dim tarEntry As TarEntry = Nothing
        Dim directoryName As String = String.Empty

        ' The root gets no directory entry of its own. Only subdirectories are tested against the
        ' exclusions, so excluding the root itself has no effect.
        If Path.GetFullPath(sourceDirectory) <> Path.GetFullPath(package.RootPath) Then

            If _SourceContainedInExcluded(sourceDirectory, excludeDirectories) Then
                Return
            End If

            tarEntry = TarEntry.CreateEntryFromFile(sourceDirectory)
            ' Strips RootPath plus one separator from the full path: with RootPath C:/src, the
            ' path C:/src/bin gives "bin". This depends on RootPath having the same length as the
            ' full path's prefix.
            directoryName = Path.GetFullPath(sourceDirectory).Substring(package.RootPath.Length + 1)

            If Not String.IsNullOrEmpty(directoryName) Then
                tarEntry.Name = directoryName.Reformat()
                package.WriteEntry(tarEntry, False)
            End If
        End If

        ' Files
        Dim filesArray = Directory.GetFiles(sourceDirectory)
        For Each filePath In filesArray
            tarEntry = TarEntry.CreateEntryFromFile(filePath)
            ' Files directly in the root have an empty directoryName, so their entry name is just
            ' the file name.
            tarEntry.Name = Path.Combine(directoryName, Path.GetFileName(filePath)).Reformat()
            package.WriteEntry(tarEntry, False)
        Next

        ' Sub folders
        Dim directoriesArray = Directory.GetDirectories(sourceDirectory)
        For Each subDirectory In directoriesArray
            Dim dir = subDirectory.Reformat()
            AddFilesToPackage(package, dir, excludeDirectories)
        Next
    End Sub

    Private Shared Function _SourceContainedInExcluded(sourceDirectory As String, excludedDirectories As IEnumerable(Of String)) As Boolean
        If String.IsNullOrEmpty(sourceDirectory) Then
            Return False
        End If

        If excludedDirectories Is Nothing Then
            Return False
        End If

        ' Matching is exact after trimming and lower-casing. An excluded directory must therefore
        ' be the same reformatted full path the recursion passes in, not a bare folder name.
        Return excludedDirectories.Select(Function(d) (d.Trim().ToLower)).Contains(sourceDirectory.Trim().ToLower())
    End Function
End Class

Public Module PackageManagerExtensions

    <Runtime.CompilerServices.Extension>
    Public Function Reformat(theValue As String) As String
        Return theValue.Replace("\"c, "/"c).TrimEnd("/"c)
    End Function

End Module
