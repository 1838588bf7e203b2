Namespace ClassesVirtualPrintServer.Enums

    ''' <summary>
    ''' How copies of a report are printed. Stored in mappings.cfg as its number. The English and
    ''' Czech names of one choice share one value: GlobalSetting, UseGlobalSettings, Nastavení and
    ''' Default follow the program's PrintCopySeparately setting; Separátně prints every copy as its
    ''' own job; Sériově asks the printer driver for all copies in one job.
    ''' </summary>
    Public Enum PrintCopyTypes
        UseGlobalSettings = 0
        GlobalSetting = 0
        Nastavení = 0
        [Default] = 0
        PrintCopyAsSeparateJobs = 1
        Separátně = 1
        PrintCopyViaPrinterDriver = 2
        Sériově = 2
        RAWPrint = 3
    End Enum

    ''' <summary>
    ''' Duplex of a mapping, stored in mappings.cfg as its number. Simplex, DoublesidedNone and
    ''' VypnutyDuplex all mean single-sided printing.
    ''' </summary>
    Public Enum DuplexType
        Simplex = 0
        DoublesidedNone = 0
        VypnutyDuplex = 0
        DoublesidedHorizontal = 1
        Horizontální = 1
        DoublesidedVertical = 2
        Vertikální = 2
    End Enum

End Namespace
