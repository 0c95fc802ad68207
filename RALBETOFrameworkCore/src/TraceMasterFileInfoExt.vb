Public Module TraceMasterFileInfoExt

    <Runtime.CompilerServices.Extension()>
    Public Function FullFilePath(traceMasterFileInfo As TraceMasterFileInfo) As String
        ' The folder part is the shared constant "User/TraceMaster", so every file lands in that
        ' subfolder under the root path.
        Return IO.Path.Combine(traceMasterFileInfo.TraceMasterFolderRootPath, TraceMasterFileInfo.TraceMasterFolderName, traceMasterFileInfo.FileName)
    End Function

    <Runtime.CompilerServices.Extension()>
    Public Function FileName(traceMasterFileInfo As TraceMasterFileInfo) As String
        ' Gives "prefix.variable.0000000" followed by the extension with no dot added. For
        ' example, prefix "A", variable "B" and ".json" give "A.B.0000000.json", so the extension
        ' must carry its own leading dot.
        Return String.Format("{0}.{1}.{2}{3}", traceMasterFileInfo.TraceMasterFileNamePrefix, traceMasterFileInfo.TraceMasterFileNameVariablePart,
                                               TraceMasterNameFixedSuffix(), traceMasterFileInfo.TraceMasterFileExtension)
    End Function

    <Runtime.CompilerServices.Extension()>
    Public Function FullTraceMasterFilePathForVariableNamePart(settingsSvc As ISettingsSvc, traceMasterFileInfo As TraceMasterFileInfo, variableNamePart As String) As String
        Return IO.Path.Combine(traceMasterFileInfo.TraceMasterFolderRootPath, TraceMasterFileInfo.TraceMasterFolderName,
                               TraceMasterFullNameFromVariablePart(settingsSvc, traceMasterFileInfo, variableNamePart))
    End Function

    <Runtime.CompilerServices.Extension()>
    Public Function TraceMasterNameFixedPrefix(settingsSvc As ISettingsSvc) As String
        Return PlottingCaptureExt.TraceFileTimeStamp(settingsSvc)
    End Function

    Public Function TraceMasterNameFixedSuffix() As String
        ' Zero padded to seven digits always gives "0000000".
        Return String.Format("{0:D7}", 0)
    End Function

    Public Function TraceMasterFullNameFromVariablePart(settingsSvc As ISettingsSvc, traceMasterFileInfo As TraceMasterFileInfo, variableNamePart As String) As String
        ' Like FileName, this relies on the extension carrying its own leading dot. It takes the prefix
        ' from the settings time stamp rather than from TraceMasterFileNamePrefix.
        Return String.Format("{0}", TraceMasterNameFixedPrefix(settingsSvc)) &
                String.Format(".{0}.{1}", variableNamePart, TraceMasterNameFixedSuffix()) &
                String.Format("{0}", traceMasterFileInfo.TraceMasterFileExtension)
    End Function
End Module
