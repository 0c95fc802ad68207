''' <summary>
''' The texts of the run-data viewer (003), in the same pattern as the rest of the module: each
''' property is I18N_ followed by the key it passes to Language.sTxt.
''' </summary>
Partial Public Module LanguageI18N

    Public ReadOnly Property I18N_AutoScale As String
        Get
            Return Language.sTxt("AutoScale")
        End Get
    End Property

    Public ReadOnly Property I18N_btDone As String
        Get
            Return Language.sTxt("btDone")
        End Get
    End Property

    Public ReadOnly Property I18N_btExit As String
        Get
            Return Language.sTxt("btExit")
        End Get
    End Property

    Public ReadOnly Property I18N_btInspect As String
        Get
            Return Language.sTxt("btInspect")
        End Get
    End Property

    Public ReadOnly Property I18N_btPan As String
        Get
            Return Language.sTxt("btPan")
        End Get
    End Property

    Public ReadOnly Property I18N_btReset As String
        Get
            Return Language.sTxt("btReset")
        End Get
    End Property

    Public ReadOnly Property I18N_btZoom As String
        Get
            Return Language.sTxt("btZoom")
        End Get
    End Property

    ''' <summary>
    ''' Nothing is cached here: every read calls Language.sTxt again, so the text follows
    ''' ActiveLanguage at the moment of the read. A caption assigned once keeps its old language
    ''' until it is read again, for example in a LanguageChanged handler.
    ''' </summary>
    Public ReadOnly Property I18N_ClickCancelToSkipTheRest As String
        Get
            Return Language.sTxt("ClickCancelToSkipTheRest")
        End Get
    End Property

    Public ReadOnly Property I18N_Configure As String
        Get
            Return Language.sTxt("Configure")
        End Get
    End Property

    ''' <summary>
    ''' The first read of any of these properties loads and parses every *.Language.txt file under a
    ''' lock, so it can touch the disk. Later reads use the cached dictionary until LanguagePath is
    ''' set again.
    ''' </summary>
    Public ReadOnly Property I18N_CouldNotProcessPlotFile As String
        Get
            Return Language.sTxt("CouldNotProcessPlotFile")
        End Get
    End Property

    Public ReadOnly Property I18N_Custom As String
        Get
            Return Language.sTxt("Custom")
        End Get
    End Property

    ''' <summary>
    ''' Keys are matched with the dictionary's default case-sensitive comparer, so "cycle" and a
    ''' language-file row keyed "Cycle" are different keys. The lowercase spelling must match column
    ''' 0 of the file exactly.
    ''' </summary>
    Public ReadOnly Property I18N_cycle As String
        Get
            Return Language.sTxt("cycle")
        End Get
    End Property

    Public ReadOnly Property I18N_CycleCannotBe As String
        Get
            Return Language.sTxt("CycleCannotBe")
        End Get
    End Property

    ''' <summary>
    ''' Module members compile to public shared properties, so EnumDescription_I18N can reach this
    ''' one through reflection. The enum value's Description must then be the full property name
    ''' "I18N_Default", not the key "Default".
    ''' </summary>
    Public ReadOnly Property I18N_Default As String
        Get
            Return Language.sTxt("Default")
        End Get
    End Property

    Public ReadOnly Property I18N_Display As String
        Get
            Return Language.sTxt("Display")
        End Get
    End Property

    Public ReadOnly Property I18N_DisplayXAxes As String
        Get
            Return Language.sTxt("DisplayXAxes")
        End Get
    End Property

    Public ReadOnly Property I18N_DisplayYAxes As String
        Get
            Return Language.sTxt("DisplayYAxes")
        End Get
    End Property

    Public ReadOnly Property I18N_ErrorApplyingOptions As String
        Get
            Return Language.sTxt("ErrorApplyingOptions")
        End Get
    End Property

    ''' <summary>
    ''' An empty cell in the active language's column counts as missing and falls back to the
    ''' English column. A row can therefore leave untranslated languages blank, and IsAvailable
    ''' reports a language only when some row fills its column.
    ''' </summary>
    Public ReadOnly Property I18N_errorCreatingTM As String
        Get
            Return Language.sTxt("errorCreatingTM")
        End Get
    End Property

    Public ReadOnly Property I18N_ErrorReadingFile As String
        Get
            Return Language.sTxt("ErrorReadingFile")
        End Get
    End Property

    Public ReadOnly Property I18N_FileNameCannotBe As String
        Get
            Return Language.sTxt("FileNameCannotBe")
        End Get
    End Property

    ''' <summary>
    ''' A literal "\n" inside a language-file cell becomes CrLf when the files are loaded. This lets
    ''' a message span several lines while staying on one tab-separated line of the file.
    ''' </summary>
    Public ReadOnly Property I18N_FollowingError As String
        Get
            Return Language.sTxt("FollowingError")
        End Get
    End Property

    Public ReadOnly Property I18N_ImageScale As String
        Get
            Return Language.sTxt("ImageScale")
        End Get
    End Property

    Public ReadOnly Property I18N_InvalidHeaderValueInPlotFile As String
        Get
            Return Language.sTxt("InvalidHeaderValueInPlotFile")
        End Get
    End Property

    Public ReadOnly Property I18N_InvalidSampleFileNoContent As String
        Get
            Return Language.sTxt("InvalidSampleFileNoContent")
        End Get
    End Property

    Public ReadOnly Property I18N_Language As String
        Get
            Return Language.sTxt("Language")
        End Get
    End Property

    Public ReadOnly Property I18N_Maximum As String
        Get
            Return Language.sTxt("Maximum")
        End Get
    End Property

    Public ReadOnly Property I18N_Minimum As String
        Get
            Return Language.sTxt("Minimum")
        End Get
    End Property

    Public ReadOnly Property I18N_NoPlotInformation As String
        Get
            Return Language.sTxt("NoPlotInformation")
        End Get
    End Property

    Public ReadOnly Property I18N_NumberOfImagesPerRow As String
        Get
            Return Language.sTxt("NumberOfImagesPerRow")
        End Get
    End Property

    ''' <summary>
    ''' Renaming a property breaks any Description attribute that names it. Changing the string
    ''' passed to sTxt needs a matching column-0 entry in the language files instead. Nothing in the
    ''' code keeps the property name and the key in step.
    ''' </summary>
    Public ReadOnly Property I18N_NumberOfSamplesCannotBe As String
        Get
            Return Language.sTxt("NumberOfSamplesCannotBe")
        End Get
    End Property

    Public ReadOnly Property I18N_NumberOfTraces As String
        Get
            Return Language.sTxt("NumberOfTraces")
        End Get
    End Property

    Public ReadOnly Property I18N_Position As String
        Get
            Return Language.sTxt("Position")
        End Get
    End Property

    Public ReadOnly Property I18N_Pressure As String
        Get
            Return Language.sTxt("Pressure")
        End Get
    End Property

    Public ReadOnly Property I18N_PressureUnitCannotBe As String
        Get
            Return Language.sTxt("PressureUnitCannotBe")
        End Get
    End Property

    Public ReadOnly Property I18N_ReportFormat As String
        Get
            Return Language.sTxt("ReportFormat")
        End Get
    End Property

    Public ReadOnly Property I18N_SampleRateCannotBe As String
        Get
            Return Language.sTxt("SampleRateCannotBe")
        End Get
    End Property

    Public ReadOnly Property I18N_Scale As String
        Get
            Return Language.sTxt("Scale")
        End Get
    End Property

    Public ReadOnly Property I18N_ScrewPosition As String
        Get
            Return Language.sTxt("ScrewPosition")
        End Get
    End Property

    ''' <summary>
    ''' When a key is found in no language file, sTxt returns the key itself. A missing row then
    ''' shows "SelectedTraceFile" as raw text on screen instead of failing.
    ''' </summary>
    Public ReadOnly Property I18N_SelectedTraceFile As String
        Get
            Return Language.sTxt("SelectedTraceFile")
        End Get
    End Property

    Public ReadOnly Property I18N_ShowPlotGrid As String
        Get
            Return Language.sTxt("ShowPlotGrid")
        End Get
    End Property

    Public ReadOnly Property I18N_ShowTraceStatistics As String
        Get
            Return Language.sTxt("ShowTraceStatistics")
        End Get
    End Property

    Public ReadOnly Property I18N_time As String
        Get
            Return Language.sTxt("time")
        End Get
    End Property

    Public ReadOnly Property I18N_TimeStampCannotBe As String
        Get
            Return Language.sTxt("TimeStampCannotBe")
        End Get
    End Property

    Public ReadOnly Property I18N_tmFileCanceled As String
        Get
            Return Language.sTxt("tmFileCanceled")
        End Get
    End Property

    Public ReadOnly Property I18N_tmFileCreated As String
        Get
            Return Language.sTxt("tmFileCreated")
        End Get
    End Property

    Public ReadOnly Property I18N_TraceCount As String
        Get
            Return Language.sTxt("TraceCount")
        End Get
    End Property

    Public ReadOnly Property I18N_Velocity As String
        Get
            Return Language.sTxt("Velocity")
        End Get
    End Property

    ''' <summary>
    ''' Adding a text takes a property here and a row in a language file with the key in column 0
    ''' and at least the English column 4. A row with fewer than five columns is skipped while
    ''' loading. Files are read in name order, so a later file's row overwrites an earlier row with
    ''' the same key.
    ''' </summary>
    Public ReadOnly Property I18N_ZonesCountIsZero As String
        Get
            Return Language.sTxt("ZonesCountIsZero")
        End Get
    End Property

End Module
