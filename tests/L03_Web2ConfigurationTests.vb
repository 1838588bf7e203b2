Imports InterfaceDefinition
Imports Xunit

''' <summary>
''' L3: WEB2Configuration.GetConfiguration reads the shop configuration file through
''' Web2ConfigurationLoader, or gives the defaults; the title and CMS fallbacks, TecDocLanguages and
''' AudaconNewVersionTecRMI from appSettings.
''' </summary>
Public Class L03_Web2ConfigurationTests

    ''' <summary>
    ''' Writes the XML to a uniquely named file in the temp folder and returns its path; callers
    ''' delete the file in a Finally block.
    ''' </summary>
    Private Shared Function WriteConfig(xml As String) As String
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "web2_" & Guid.NewGuid().ToString("N") & ".config")
        IO.File.WriteAllText(file, xml)
        Return file
    End Function

    <Fact>
    Public Sub ConfigurationFileIsLoadedOverTheDefaults()
        Dim file As String = WriteConfig(
            "<?xml version=""1.0"" encoding=""utf-8""?>" &
            "<WEB2Configuration>" &
            "<TecDocCountryDE>true</TecDocCountryDE>" &
            "<EShopType>Other</EShopType>" &
            "<HartStockTitle>Hart Praha</HartStockTitle>" &
            "<TecDocCountryCZ>true</TecDocCountryCZ>" &
            "<TecDocCountryNL>true</TecDocCountryNL>" &
            "<EshopVersion>8</EshopVersion>" &
            "</WEB2Configuration>")
        Try
            ' Values present in the file replace the defaults; EShopType is given by its member
            ' name, Other.
            Dim cf As WEB2Configuration = WEB2Configuration.GetConfiguration(file)

            Assert.Equal(WEB2Configuration.EshopTypes.Other, cf.EShopType)
            Assert.Equal("Hart Praha", cf.HartStockTitle)
            ' Fixed order CZ, SK, PL, GB, FR, DE, NL.
            Assert.Equal({"CZ", "DE", "NL"}, cf.TecDocLanguages)
            ' The file has no CmsEnabled element, yet the loaded configuration reports CMS as
            ' enabled.
            Assert.True(cf.CmsEnabled)
            ' Settings absent from the file keep their defaults.
            Assert.Equal(37, cf.CatalogAuDaConManufacturer)
            Assert.Equal(50000, cf.XmlFeedAmountOfProductsPerFile)
            Assert.Equal("DS", cf.DistributionStocksTitle)
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub MissingFileGivesFreshDefaultsAndBadFileThrows()
        Dim missing As String = IO.Path.Combine(IO.Path.GetTempPath(), "web2_missing_" & Guid.NewGuid().ToString("N") & ".config")
        ' A path that does not exist is not an error: the call returns defaults, with no TecDoc
        ' languages and CMS off.
        Dim cf As WEB2Configuration = WEB2Configuration.GetConfiguration(missing)
        Assert.Equal(WEB2Configuration.EshopTypes.PartsWithTecDoc, cf.EShopType)
        Assert.Empty(cf.TecDocLanguages)
        Assert.Equal("HART", cf.HartStockTitle)
        Assert.False(cf.CmsEnabled)
        ' Each call builds a new instance, so changing one result does not affect the next call.
        Assert.NotSame(cf, WEB2Configuration.GetConfiguration(missing))

        Dim bad As String = WriteConfig("<WEB2Configuration><EShopType>")
        Try
            ' Truncated XML raises InvalidOperationException instead of falling back to the
            ' defaults.
            Assert.Throws(Of InvalidOperationException)(Function() WEB2Configuration.GetConfiguration(bad))
        Finally
            IO.File.Delete(bad)
        End Try
    End Sub

    <Fact>
    Public Sub TitleAndCmsFallbacks()
        Dim cf As WEB2Configuration = WEB2Configuration.GetDefaultConfiguration
        cf.HartStockTitle = "Hart"
        Assert.Equal("Hart", cf.HartStockTitle)
        ' An empty or Nothing title is replaced on read by HART or DS, while any other value comes
        ' back as it was set.
        cf.HartStockTitle = ""
        Assert.Equal("HART", cf.HartStockTitle)
        cf.DistributionStocksTitle = "Sklad D"
        Assert.Equal("Sklad D", cf.DistributionStocksTitle)
        cf.DistributionStocksTitle = Nothing
        Assert.Equal("DS", cf.DistributionStocksTitle)

        ' While EshopVersionsAllow is true, CmsEnabled reads true whatever was stored; once it is
        ' false, the stored value shows again.
        cf.CmsEnabled = False
        cf.EshopVersionsAllow = True
        Assert.True(cf.CmsEnabled)
        cf.EshopVersionsAllow = False
        Assert.False(cf.CmsEnabled)
        cf.CmsEnabled = True
        Assert.True(cf.CmsEnabled)
    End Sub

    <Fact>
    Public Sub AudaconNewVersionTecRMIIsReadFromAppSettings()
        ' An absent key reads as False. "True" and "0" convert as Boolean strings, and "ano" fails
        ' the conversion with InvalidCastException.
        Assert.Equal(False, AudaconFlagWith(""))
        Assert.Equal(True, AudaconFlagWith("<add key=""AudaconNewVersionTecRMI"" value=""True"" />"))
        Assert.Equal(False, AudaconFlagWith("<add key=""AudaconNewVersionTecRMI"" value=""0"" />"))
        Assert.Equal("InvalidCastException", AudaconFlagWith("<add key=""AudaconNewVersionTecRMI"" value=""ano"" />"))
    End Sub

    ''' <summary>
    ''' Reads the flag in a new application domain whose configuration file, written here, holds the
    ''' given appSettings entries. Returns the flag or the name of the exception.
    ''' </summary>
    Private Shared Function AudaconFlagWith(entries As String) As Object
        ' Each run needs its own domain, because a domain's configuration file is fixed when the
        ' domain is created and appSettings are read from it.
        Dim file As String = WriteConfig("<?xml version=""1.0""?><configuration><appSettings>" & entries & "</appSettings></configuration>")
        ' ApplicationBase points at the test folder so the new domain can load the assembly that
        ' holds WEB2Configuration.
        Dim setup As New AppDomainSetup With {.ApplicationBase = AppDomain.CurrentDomain.BaseDirectory, .ConfigurationFile = file}
        Dim domain As AppDomain = AppDomain.CreateDomain("L03_appSettings", Nothing, setup)
        Try
            ' DoCallBack runs the shared method inside the new domain. The outcome comes back
            ' through the domain's "result" data slot as a Boolean or a String.
            domain.DoCallBack(AddressOf ReadAudaconFlag)
            Return domain.GetData("result")
        Finally
            ' The domain is unloaded before the file is deleted, and both steps run even when the
            ' callback throws.
            AppDomain.Unload(domain)
            IO.File.Delete(file)
        End Try
    End Function

    Private Shared Sub ReadAudaconFlag()
        Try
            ' The instance is built inside the new domain so that the flag comes from that
            ' domain's appSettings.
            AppDomain.CurrentDomain.SetData("result", New WEB2Configuration().AudaconNewVersionTecRMI)
        Catch ex As Exception
            ' Only the exception's type name is stored, so the caller compares a plain string.
            AppDomain.CurrentDomain.SetData("result", ex.GetType().Name)
        End Try
    End Sub

End Class
