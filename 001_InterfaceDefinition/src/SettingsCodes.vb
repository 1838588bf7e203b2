''' <summary>
''' Kody nastavení
''' </summary>
Public Enum SettingsCodes As Long
    ''' <summary>
    ''' Every member of this Long-based enum has an explicit value, so a member's number does not
    ''' depend on where it sits in the source, and the listing is not in numeric order. A member
    ''' added without a value takes the previous member's value plus one. For example, one inserted
    ''' right after SaveDebtsToInvoice = 28 would get 29, the same number as
    ''' SaveBonusPointsToInvoice, so new codes need an explicit unused value.
    ''' </summary>
    BaseMaturityWireTransfer = 5 'Platnost základna
    CurrencyDefault = 8 'Defaultni kod MENY
    ''' <summary>
    ''' These two adjacent codes take 28 and 29, and no member of this enum uses any value from 9
    ''' through 27.
    ''' </summary>
    SaveDebtsToInvoice = 28 'Ulozit dluhy k fakture
    SaveBonusPointsToInvoice = 29 'Ulozit bonusove body k fakture
    PravidloReferencniCenySkupiny = 105
    ''' <summary>
    ''' The four e-shop terms codes run consecutively from 777 to 780.
    ''' </summary>
    Eshop_ObchodniPodminky = 777
    Eshop_DodaciPodminky = 778
    Eshop_ReklamacniRad = 779
    Eshop_PrihlasovaciPodminky = 780
    ''' <summary>
    ''' The four DisableAccountPrint members take the consecutive values 910 to 913, one per
    ''' document kind named in the suffix, and nothing else in this enum falls in that range.
    ''' </summary>
    DisableAccountPrint_Paragon = 910
    DisableAccountPrint_Faktura = 911
    DisableAccountPrint_Dobropis = 912
    DisableAccountPrint_Proforma = 913
    ''' <summary>
    ''' Eshop_ExpandMarks = 996 sits far from the other e-shop codes, which lie mostly in the
    ''' 2000000x and 7001000xx ranges, so a name prefix says little about a code's numeric range.
    ''' </summary>
    Eshop_ExpandMarks = 996
    SolsarelLicence = 1100 'Licence pro webpart
    SolsarelDemoText = 1101

    ''' <summary>
    ''' Automatické odstranění záložek Přijatá/Objednaná - plné množství
    ''' </summary>
    AutoOriginDelete = 22001

    ''' <summary>
    ''' Statistika - Speciální - ProdejePL
    ''' </summary>
    Statistics_Special_ProdejePL = 70001

    MarginVerifyPercent = 100272

    CorrectionPaymentConfimationType = 100771


    ''' <summary>
    ''' Realizace - zobrazit v přehledu položky realizačních dokladů (místo poznámky)
    ''' </summary>
    Realization_ShowPositionsInRealizationGrid = 110097
    ''' <summary>
    ''' Realizace - založit na uzavřen objednávce (dle dat) pouze objednávka z e-shopu
    ''' </summary>
    Realization_CustomOrdersOnlyForEshopOrders = 110098

    ''' <summary>
    ''' Realizace - zobrazit v přehledu na sloupci partner jméno odběratele (místo poznámky)
    ''' </summary>
    Realization_ShowCustomerNameInRealizationGrid = 110099
    ''' <summary>
    ''' Realizace - zobrazit v přehledu na sloupci partner světlé info s adresou odběratele (místo poznámky)
    ''' </summary>
    Realization_ShowCustomerAddressInRealizationGrid = 110100
    ''' <summary>
    ''' Realizace - zobrazit v přehledu na sloupci partner jméno příjemce (místo poznámky)
    ''' </summary>
    Realization_ShowRecipientNameInRealizationGrid = 110101
    ''' <summary>
    ''' Realizace - zobrazit v přehledu na sloupci partner světlé info s adresou příjemce (místo poznámky)
    ''' </summary>
    Realization_ShowRecipientAddressInRealizationGrid = 110102

    ''' <summary>
    ''' Realizace - zobrazit v přehledu sloupec s "stavem odeslané notifikace" odběratele
    ''' </summary>
    Realization_ShowCustomerNotificationStatusGrid = 110103

    ''' <summary>
    ''' The global variant is the rights code plus one: 200400 and 200401.
    ''' </summary>
    Eshop_ZpetneListy_Rights = 200400
    Eshop_ZpetneListy_Rights_Global = 200401

    ''' <summary>
    ''' Inside the 500000 range the hundreds digit follows the name prefix: 5000xx for basket
    ''' options, 5001xx for order options and 5002xx for the display callback. For example,
    ''' Eshop_Order_ShowDelivery = 500104 is the fourth order option.
    ''' </summary>
    Eshop_Basket_ShowAddItem = 500001
    Eshop_Basket_ShowImportItems = 500002
    Eshop_Order_ShowOrderType = 500101
    Eshop_Order_ShowNotOnStock = 500102
    Eshop_Order_ShowStock = 500103
    Eshop_Order_ShowDelivery = 500104

    Eshop_Display_BoxCallback = 500201

    ''' <summary>
    ''' Intrastat codes pair up across direction, with each Output member equal to its Input
    ''' counterpart plus 1000. For example, Intrastat_TransportInput is 1990252 and
    ''' Intrastat_TransportOutput is 1991252, and the last three digits mean the same setting in
    ''' both. The stat symbol has no correction member, so 254 to 256 are the corrections of
    ''' delivery terms, transport and transaction only.
    ''' </summary>
    Intrastat_DeliveryTermsInput = 1990250
    Intrastat_StatSymbolInput = 1990251
    Intrastat_TransportInput = 1990252
    Intrastat_TransactionInput = 1990253
    Intrastat_DeliveryTermsInputCorrection = 1990254
    Intrastat_TransportInputCorrection = 1990255
    Intrastat_TransactionInputCorrection = 1990256
    Intrastat_DeliveryTermsOutput = 1991250
    Intrastat_StatSymbolOutput = 1991251
    Intrastat_TransportOutput = 1991252
    Intrastat_TransactionOutput = 1991253
    Intrastat_DeliveryTermsOutputCorrection = 1991254
    Intrastat_TransportOutputCorrection = 1991255
    Intrastat_TransactionOutputCorrection = 1991256
    ''' <summary>
    ''' The two remaining Intrastat codes move to the 1992xxx range, which leaves the input and
    ''' output blocks untouched.
    ''' </summary>
    Intrastat_ExRateFromDocument = 1992250
    Intrastat_Language = 1992251

#Region "WMS Nastaveni čtecích zařízení"

    ''' <summary>
    ''' In this region the first device family runs without gaps from 2010001 to 2010053, and the
    ''' second family runs without gaps from 2010101 to 2010211. Because the numbers are contiguous,
    ''' a new option cannot sit beside its symbology siblings without reusing a value. Appending it
    ''' after the last number of a family keeps every existing value unchanged.
    ''' </summary>
    WMSHoneywellDolphin60sCodabarEnabled = 2010001
    WMSHoneywellDolphin60sCodabarConcatEnable = 2010002
    WMSHoneywellDolphin60sCodabarCheckCharacter = 2010003
    WMSHoneywellDolphin60sCodabarIncludeStartStopCharacter = 2010004
    ''' <summary>
    ''' Length limits come as Minimum and Maximum pairs with consecutive values, here 2010005 and
    ''' 2010006. The identifiers must be referenced exactly as they are spelled.
    ''' </summary>
    WMSHoneywellDolphin60sCodabarMinimumLenght = 2010005
    WMSHoneywellDolphin60sCodabarMaximumLenght = 2010006

    WMSHoneywellDolphin60sCode11Enabled = 2010007
    WMSHoneywellDolphin60sCode11CheckCharacter = 2010008
    WMSHoneywellDolphin60sCode11MinimumLenght = 2010009
    WMSHoneywellDolphin60sCode11MaximumLenght = 2010010

    ''' <summary>
    ''' Each symbology group opens with its Enabled member and then lists its options, so the
    ''' Enabled value is the lowest in the group. Here it is 2010011, for six codes up to 2010016.
    ''' </summary>
    WMSHoneywellDolphin60sCode39Enabled = 2010011
    WMSHoneywellDolphin60sCode39FullASCI = 2010012
    WMSHoneywellDolphin60sCode39CheckCharacter = 2010013
    WMSHoneywellDolphin60sCode39IncludeStartStopCharacter = 2010014
    WMSHoneywellDolphin60sCode39MinimumLenght = 2010015
    WMSHoneywellDolphin60sCode39MaximumLenght = 2010016

    WMSHoneywellDolphin60sCode93Enabled = 2010017
    WMSHoneywellDolphin60sCode93MinimumLenght = 2010018
    WMSHoneywellDolphin60sCode93MaximumLenght = 2010019

    WMSHoneywellDolphin60sCode128Enabled = 2010020
    WMSHoneywellDolphin60sCode128MinimumLenght = 2010021
    WMSHoneywellDolphin60sCode128MaximumLenght = 2010022

    ''' <summary>
    ''' The EAN8, EAN13 and UPC groups repeat the same five options after Enabled, in the same
    ''' order, so matching options sit at the same offset from the group's Enabled value. For
    ''' example, 2010023 + 5 = 2010028 and 2010029 + 5 = 2010034, both check character codes.
    ''' </summary>
    WMSHoneywellDolphin60sEAN8Enabled = 2010023
    WMSHoneywellDolphin60sEAN8TwoDigitAddenda = 2010024
    WMSHoneywellDolphin60sEAN8FiveDigitAddenda = 2010025
    WMSHoneywellDolphin60sEAN8AddendaRequired = 2010026
    WMSHoneywellDolphin60sEAN8IncludeAddendaSeparator = 2010027
    WMSHoneywellDolphin60sEAN8SendCheckCharacter = 2010028

    WMSHoneywellDolphin60sEAN13Enabled = 2010029
    WMSHoneywellDolphin60sEAN13TwoDigitAddenda = 2010030
    WMSHoneywellDolphin60sEAN13FiveDigitAddenda = 2010031
    WMSHoneywellDolphin60sEAN13AddendaRequired = 2010032
    WMSHoneywellDolphin60sEAN13IncludeAddendaSeparator = 2010033
    WMSHoneywellDolphin60sEAN13SendCheckCharacter = 2010034

    WMSHoneywellDolphin60sInterLeaved2of5Enabled = 2010035
    WMSHoneywellDolphin60sInterLeaved2of5CheckCharacter = 2010036
    WMSHoneywellDolphin60sInterLeaved2of5MinimumLenght = 2010037
    WMSHoneywellDolphin60sInterLeaved2of5MaximumLenght = 2010038

    WMSHoneywellDolphin60sUPCAEnabled = 2010039
    WMSHoneywellDolphin60sUPCATwoDigitAddenda = 2010040
    WMSHoneywellDolphin60sUPCAFiveDigitAddenda = 2010041
    WMSHoneywellDolphin60sUPCAAddendaRequired = 2010042
    WMSHoneywellDolphin60sUPCAIncludeAddendaSeparator = 2010043
    WMSHoneywellDolphin60sUPCASendCheckCharacter = 2010044
    ''' <summary>
    ''' UPCA adds one numbering-system option after the shared set and UPCE adds two, which is why
    ''' the UPCE group ends at 2010053.
    ''' </summary>
    WMSHoneywellDolphin60sUPCASendNumSys = 2010045

    WMSHoneywellDolphin60sUPCEEnabled = 2010046
    WMSHoneywellDolphin60sUPCETwoDigitAddenda = 2010047
    WMSHoneywellDolphin60sUPCEFiveDigitAddenda = 2010048
    WMSHoneywellDolphin60sUPCEAddendaRequired = 2010049
    WMSHoneywellDolphin60sUPCEIncludeAddendaSeparator = 2010050
    WMSHoneywellDolphin60sUPCESendCheckCharacter = 2010051
    WMSHoneywellDolphin60sUPCEExtendedUPCE = 2010052
    WMSHoneywellDolphin60sUPCESendNumSys = 2010053

    ''' <summary>
    ''' The second family starts at 2010101, so 2010054 to 2010100 are unassigned between the two
    ''' families.
    ''' </summary>
    WMSZebraTC25UPCE0Enabled = 2010101
    WMSZebraTC25UPCE0ReportCheckDigit = 2010102
    WMSZebraTC25UPCE0Preamble = 2010103

    WMSZebraTC25UPCE1Enabled = 2010104
    WMSZebraTC25UPCE1ReportCheckDigit = 2010105
    WMSZebraTC25UPCE1Preamble = 2010106

    WMSZebraTC25UPCAEnabled = 2010107
    WMSZebraTC25UPCAReportCheckDigit = 2010108
    WMSZebraTC25UPCAPreamble = 2010109

    WMSZebraTC25MSIEnabled = 2010110
    ''' <summary>
    ''' This family expresses length limits as Length1 and Length2 instead of minimum and maximum,
    ''' again with consecutive values, here 2010111 and 2010112.
    ''' </summary>
    WMSZebraTC25MSILength1 = 2010111
    WMSZebraTC25MSILength2 = 2010112
    WMSZebraTC25MSIRedundancy = 2010113
    WMSZebraTC25MSICheckDigit = 2010114
    WMSZebraTC25MSICheckDigitScheme = 2010115
    WMSZebraTC25MSIReportCheckDigit = 2010116

    ''' <summary>
    ''' EAN8 has only its Enabled member in this family, so the EAN13 group follows immediately at
    ''' 2010118.
    ''' </summary>
    WMSZebraTC25EAN8Enabled = 2010117

    WMSZebraTC25EAN13Enabled = 2010118
    WMSZebraTC25EAN13ReportCheckDigit = 2010119

    WMSZebraTC25CodabarEnabled = 2010120
    WMSZebraTC25CodabarLength1 = 2010121
    WMSZebraTC25CodabarLength2 = 2010122
    WMSZebraTC25CodabarRedundancy = 2010123
    WMSZebraTC25CodabarClsiEditing = 2010124
    WMSZebraTC25CodabarNotisEditing = 2010125

    WMSZebraTC25Code39Enabled = 2010126
    WMSZebraTC25Code39Length1 = 2010127
    WMSZebraTC25Code39Length2 = 2010128
    WMSZebraTC25Code39VerifyCheckDigit = 2010129
    WMSZebraTC25Code39ReportCheckDigit = 2010130
    WMSZebraTC25Code39FullASCII = 2010131
    WMSZebraTC25Code39Redundancy = 2010132
    WMSZebraTC25Code39ReportCode32Prefix = 2010133
    WMSZebraTC25Code39SecurityLevel = 2010134

    WMSZebraTC25Discrete2of5Enabled = 2010135
    WMSZebraTC25Discrete2of5Length1 = 2010136
    WMSZebraTC25Discrete2of5Length2 = 2010137
    WMSZebraTC25Discrete2of5Redundancy = 2010138

    WMSZebraTC25Interleaved2of5Enabled = 2010139
    WMSZebraTC25Interleaved2of5Length1 = 2010140
    WMSZebraTC25Interleaved2of5Length2 = 2010141
    WMSZebraTC25Interleaved2of5Redundancy = 2010142
    WMSZebraTC25Interleaved2of5CheckDigit = 2010143
    WMSZebraTC25Interleaved2of5ReportCheckDigit = 2010144

    WMSZebraTC25Code11Enabled = 2010145
    WMSZebraTC25Code11Length1 = 2010146
    WMSZebraTC25Code11Length2 = 2010147
    WMSZebraTC25Code11Redundancy = 2010148
    WMSZebraTC25Code11VerifyCheckDigit = 2010149
    WMSZebraTC25Code11ReportCheckDigit = 2010150

    WMSZebraTC25Code93Enabled = 2010151
    WMSZebraTC25Code93Length1 = 2010152
    WMSZebraTC25Code93Length2 = 2010153
    WMSZebraTC25Code93Redundancy = 2010154

    WMSZebraTC25Code128Enabled = 2010155
    WMSZebraTC25Code128Length1 = 2010156
    WMSZebraTC25Code128Length2 = 2010157
    WMSZebraTC25Code128Redundancy = 2010158
    WMSZebraTC25Code128EnableEAN128 = 2010159
    WMSZebraTC25Code128EnableISBT128 = 2010160
    WMSZebraTC25Code128EnablePlainCode128 = 2010161
    WMSZebraTC25Code128ISBT128ConcatMode = 2010162
    WMSZebraTC25Code128CheckISBTTable = 2010163
    WMSZebraTC25Code128SecurityLevel = 2010164

    ''' <summary>
    ''' From here several symbologies have only an Enabled member, so each of them occupies a single
    ''' value.
    ''' </summary>
    WMSZebraTC25PDF417Enabled = 2010165
    WMSZebraTC25Trioptic39Enabled = 2010166
    WMSZebraTC25Trioptic39Redundancy = 2010167

    WMSZebraTC25MicroPDFEnabled = 2010168
    WMSZebraTC25MacroPDFEnabled = 2010169
    WMSZebraTC25MaxicodeEnabled = 2010170
    WMSZebraTC25DatamatrixEnabled = 2010171
    WMSZebraTC25QRCodeEnabled = 2010172
    WMSZebraTC25MacromicroPDFEnabled = 2010173
    WMSZebraTC25GS1DatabarEnabled = 2010174
    WMSZebraTC25GS1DatabarLimitedEnabled = 2010175
    WMSZebraTC25GS1DatabarExpandedEnabled = 2010176

    WMSZebraTC25CompositeABEnabled = 2010177
    WMSZebraTC25CompositeABUCCLinkMode = 2010178
    WMSZebraTC25CompositeABMultiPacketMode = 2010179

    WMSZebraTC25WebcodeEnabled = 2010180
    WMSZebraTC25WebcodeWebcodeSubType = 2010181

    WMSZebraTC25CompositeCEnabled = 2010182
    WMSZebraTC25CompositeCMultiPacketMode = 2010183

    WMSZebraTC25TLC39Enabled = 2010184

    WMSZebraTC25USPostnetEnabled = 2010185
    WMSZebraTC25USPostnetReportCheckDigit = 2010186
    WMSZebraTC25USPlanetEnabled = 2010187
    WMSZebraTC25USPlanetReportCheckDigit = 2010188
    WMSZebraTC25UKPostalEnabled = 2010189
    WMSZebraTC25UKPostalReportCheckDigit = 2010190
    WMSZebraTC25JapanesePostalEnabled = 2010191
    WMSZebraTC25AustralianPostalEnabled = 2010192
    WMSZebraTC25CanadianPostalEnabled = 2010193
    WMSZebraTC25DutchPostalEnabled = 2010194

    WMSZebraTC25Chinese2of5Enabled = 2010195

    WMSZebraTC25AztecEnabled = 2010196
    WMSZebraTC25MicroQREnabled = 2010197

    WMSZebraTC25Korean3of5Enabled = 2010198
    WMSZebraTC25Korean3of5Length1 = 2010199
    WMSZebraTC25Korean3of5Length2 = 2010200
    WMSZebraTC25Korean3of5Redundancy = 2010201

    WMSZebraTC25US4stateEnabled = 2010202
    WMSZebraTC25US4stateFICSEnabled = 2010203

    WMSZebraTC25Matrix2of5Enabled = 2010204
    WMSZebraTC25Matrix2of5Length1 = 2010205
    WMSZebraTC25Matrix2of5Length2 = 2010206
    WMSZebraTC25Matrix2of5Redundancy = 2010207
    WMSZebraTC25Matrix2of5ReportCheckDigit = 2010208
    WMSZebraTC25Matrix2of5VerifyCheckDigit = 2010209

    WMSZebraTC25HANXINEnabled = 2010210
    ''' <summary>
    ''' At 2010211, this is the highest scanner code in the region.
    ''' </summary>
    WMSZebraTC25HANXINHANXINInverse = 2010211

#End Region

    ''' <summary>
    ''' Reklamace - přijímat jen dodáno
    ''' </summary>
    WMSReceiveDeliveredOnly = 2020001
    ''' <summary>
    ''' Nezobrazovat textový výběr místa uložení na košíku ve WMS
    ''' </summary>
    WMSDoNotShowLocationSelectionInBasket = 2020002

    ''' <summary>
    ''' EOP - POST žádost o zboží - Povolené sklady (ID;ID;....)
    ''' </summary>
    WarehouseModule_AllowedStocksForEDI = 2220001

    ''' <summary>
    ''' This code is listed after 2220001 but is numerically smaller at 2030001, another place where
    ''' source order does not follow value.
    ''' </summary>
    WarehouseModule_WarehouseCardProductLabel = 2030001

    ''' <summary>
    ''' Realization and release codes share the 24911xx range and are interleaved by value
    ''' regardless of prefix. The values 2491108, 2491110 and 2491113 are not assigned in this enum.
    ''' </summary>
    Realization_DisableIntermediateExpedition = 2491101
    Realization_DisableRealizationForPartnerWhoAlreadyHasDocumentToday = 2491102

    Release_EnableReleaseOfOrdersFromOtherBranches = 2491103
    Release_EntireOnlyOrdersReleaseOnlyWhenAllItemsArePrepared = 2491104

    ''' <summary>
    ''' Aktuální den jako datum plnění u Realizace, Uvolnění
    ''' </summary>
    CurrentDayAsDateOfSupply = 2491105

    Release_WaitingOrdersReleaseWhenPreparedAtLeastOneNotWaitingOrder = 2491106

    Release_NewOrderSetEntireOnly = 2491107

    ''' <summary>
    ''' The two Allow codes are two apart, 2491109 and 2491111, and so are the two Forbid codes
    ''' below, 2491112 and 2491114.
    ''' </summary>
    AllowCreateNegativInvoice = 2491109

    AllowCreateNegativParagon = 2491111

    ForbidToAddNegativeItemIntoInvoice = 2491112

    ForbidToAddNegativeItemIntoSimpleInvoice = 2491114

    ''' <summary>
    ''' Vystavit bez součástek dotčeného s poznámkou v DD 360
    ''' </summary>
    Release_DisableReleasingOrderWithNote = 2491115

    ''' <summary>
    ''' Nevystavovat doklad pokud se jedná o odběratele s nespárovaným výdejovým účtem (Zálohová faktura)
    ''' </summary>
    Realization_DisableRealizationForPartnerWhoHasUnpairedAdvanceInvoice = 2491116

    ''' <summary>
    ''' Kurzové lístky
    ''' </summary>
    ObdobiKurzu = 19900119

    ''' <summary>
    ''' Doplňování mezd
    ''' </summary>
    DynamicRateType = 19900122


    '-----------------------------------------ESHOP-----------------------------------------'
    Eshop_CatalogItemNumberViewMode = 20000001
    ''' <summary>
    ''' This block numbers members from 20000001 to 20000031 in listing order, except that 20000005
    ''' is unused.
    ''' </summary>
    Eshop_CatalogItemSupplierViewMode = 20000002
    Eshop_CatalogItemSupplierAlternateTextShort = 20000003
    Eshop_CatalogItemSupplierAlternateTextLong = 20000004
    Eshop_DefaultProvozovnaID = 20000006
    Eshop_DefaultBranchID = 20000007
    Eshop_DefaultStockID = 20000008
    Eshop_VisualStyle = 20000009
    Eshop_NumberOfItemsDetail = 20000010
    Eshop_Stocks_ShowStock1Status = 20000011
    Eshop_Stocks_ShowStock2Status = 20000012
    Eshop_Stocks_ShowStock3Status = 20000013
    Eshop_Stocks_IDStock1 = 20000014
    Eshop_Stocks_IDStock2 = 20000015
    Eshop_Stocks_IDStock3 = 20000016
    Eshop_UseTecDoc = 20000017
    Eshop_PageAfterLogin = 20000018
    Eshop_SMTP_Server = 20000019
    Eshop_SMTP_ServerPort = 20000020
    Eshop_SMTP_UseSMTPSSL = 20000021
    ''' <summary>
    ''' The StartTLS code is listed beside the other SMTP settings but is numbered 20000032, one
    ''' above the last sequential member, Eshop_ShowGroupNumbersInElectroCatalog = 20000031.
    ''' </summary>
    Eshop_SMTP_StartTLS = 20000032
    Eshop_SMTP_ServerLogin = 20000022
    Eshop_SMTP_ServerPass = 20000023
    Eshop_SMTP_ServerMailFrom = 20000024
    Eshop_EmailSubject = 20000025
    Eshop_EmailText = 20000026
    Eshop_Name = 20000027
    Eshop_AllowFreeLogin = 20000028
    Eshop_ShowRegistrationLink = 20000029
    Eshop_AllowRestorePassword = 20000030
    Eshop_ShowGroupNumbersInElectroCatalog = 20000031
    ''' <summary>
    ''' Eshop_Url leaves the sequence and takes 20000101.
    ''' </summary>
    Eshop_Url = 20000101
    '-----------------------------------------ESHOP-----------------------------------------'


    ''' <summary>
    ''' Konfigurace pro Google API
    ''' </summary>
    Google_APIkey = 30000331
    ''' <summary>
    ''' The Custom variants below repeat this trio shifted by three, so each code maps to its custom
    ''' counterpart by adding 3. For example, 30000332 becomes 30000335.
    ''' </summary>
    Google_ClientID = 30000332
    Google_CryptoKey = 30000333
    ''' <summary>
    ''' Konfigurace pro Google API pro Custom reporty
    ''' </summary>
    Google_APIkey_Custom = 30000334
    Google_ClientID_Custom = 30000335
    Google_CryptoKey_Custom = 30000336

    ''' <summary>
    ''' Zdroj VAT
    ''' </summary>
    VATSource = 51129081

    ''' <summary>
    ''' The two rounding-related codes continue directly from VATSource, at 51129082 and 51129083.
    ''' </summary>
    MergeRoundingItemsAndRegularItemsInVATOverview = 51129082

    SplitRoundingByVATRates = 51129083

    ''' <summary>
    ''' Warehouse codes split into 7000000x for the first three members and 700101xx for the last
    ''' two.
    ''' </summary>
    Warehouse_LocationSystem = 70000001
    Warehouse_MinMaxPriority = 70000002
    Warehouse_PositionPattern = 70000003

    Warehouse_LocationLevel = 70010101
    Warehouse_ReleaseLocationOrder = 70010102
	
	'----------EVO SETTINGS--------
	PenaltyInvoicePercent = 80000001
    ''' <summary>
    ''' This group runs from 80000001 to 80000003, and NotToIncreaseLockedProductEndPrice continues
    ''' at 80000004 outside the marker comments.
    ''' </summary>
    ViewAmountOnStockInEdi = 80000002
    ''' <summary>
    ''' The square brackets make Description an escaped identifier. The member is still written
    ''' SettingsCodes.Description, and the brackets are not part of its name.
    ''' </summary>
    [Description] = 80000003
    '------------------------------

	NotToIncreaseLockedProductEndPrice = 80000004

	''' <summary>
	''' These two price rules are two apart, at 109909129 and 109909131.
	''' </summary>
	UpdateCustomerPriceOnDelivery = 109909129
    RequireRightForPriceChange = 109909131

    ''' <summary>
    ''' Mzdy - Dočasně pro nastavení, kde jsou kurzovní lístky
    ''' </summary>
    DynamicRate = 199001201

	''' <summary>
	''' This value is not sorted against its neighbours: 200000290 comes after DynamicRate =
	''' 199001201 and before the license codes in the 3300000xx range.
	''' </summary>
	Eshop_ViewDiscount = 200000290

	Mobile_Mobile_LicenseID = 330000001

    ''' <summary>
    ''' The logistic license id and password are consecutive, at 330000011 and 330000012, which is
    ''' ten above the mobile license code.
    ''' </summary>
    Logistic_LicenseID = 330000011
    Logistic_LicensePassword = 330000012

    ''' <summary>
    ''' In the 7001000xx block, 700100029 and 700100030 are unassigned, as are 700100039 to
    ''' 700100049.
    ''' </summary>
    Eshop_ViewOrders = 700100025
    Eshop_ViewInvoices = 700100026
    Eshop_ViewSellInfo = 700100027
    Eshop_ViewMechanicalItemsDetail = 700100028
    Eshop_UseIPBlacklist = 700100031
    Eshop_AccountLock_Use = 700100032
    Eshop_AccountLock_PermanentLock = 700100033
    Eshop_AccountLock_NumberOfSearches = 700100034
    Eshop_ProviderEmailSend = 700100035
    Eshop_ProviderEmail = 700100036
    Eshop_ProviderEmailSendByBranch = 700100037
    Eshop_ProviderErrorEmail = 700100038
    Eshop_ViewBonusInfo = 700100050
    Eshop_ShowOrderPassword = 700100060
    Eshop_DefaultSearchType = 700100070
    Eshop_DefaultSearchTypeAll = 700100071
    Eshop_OrderConfirmTradingTerms = 700100072
    Eshop_OrderDeliveryAddressEnabled = 700100073
    Eshop_OrderNotAvailableItems = 700100074
    Eshop_ShowTecDocMarks = 700100075
    Eshop_ShowTecDocParams = 700100076
    Eshop_Stocks_ViewType = 700100077
    Eshop_Stocks_ControlType = 700100078
    Eshop_Stocks_ViewDistrubutionStocks = 700100079
    Eshop_Delivery_Default = 700100100
    Eshop_CustomFooter_Adress = 700100101
    Eshop_InfoMessageAboutPriceInGridAndDetail = 700100200
    Eshop_Infolist_InvoicesHiddenCollumns = 700100250
    ''' <summary>
    ''' The 9998756xx range mixes a group margin rule and several e-shop codes. The last four
    ''' members, named for auth, login, password and service URL, are consecutive from 999875607 to
    ''' 999875610.
    ''' </summary>
    OchranaMinimalniMarzeSkupiny = 999875602
    ESHOP_UseCaptcha = 999875603
    ESHOP_V9Button = 999875604
    ESHOP_CustomStockTranslate = 999875605
    ESHOP_CustomHeaderStockTranslate = 999875606
    Laximo_Auth = 999875607
    Laximo_Login = 999875608
    Laximo_Password = 999875609
    Laximo_NewWsUrl = 999875610

    ''' <summary>
    ''' The two form-related user codes are consecutive, at 910012808 and 910012809.
    ''' </summary>
    FrmNovecislo_User_OpenNewCard = 910012808

    FrmKarta_Oem_User_LastUsedName = 910012809

    ''' <summary>
    ''' The order split codes use 920000001 and 920000002. The basket and buyback codes step by 100
    ''' to 920000100 and 920000200, and the logo codes continue at 920000300.
    ''' </summary>
    Order_SplitItems = 920000001
    Order_SplitItemsGcpOnly = 920000002

    Basket_UseSellOff = 920000100
    ZpetneListy_PotlacitOdkup = 920000200

    ''' <summary>
    ''' Each additional logo takes three values at offsets 0, 1 and 2, for the image, the tooltip
    ''' and the link. The second logo starts 10 higher, so LogoAdditional2Link = 920000302 + 10 =
    ''' 920000312.
    ''' </summary>
    LogoAdditional1 = 920000300
    LogoAdditional1Tooltip = 920000301
    LogoAdditional1Link = 920000302

    LogoAdditional2 = 920000310
    LogoAdditional2Tooltip = 920000311
    LogoAdditional2Link = 920000312

    Eshop_CustomerRegistration_DefaultBranch = 700100101
    Eshop_CustomerRegistration_DefaultWarehouse = 700100102
    Eshop_CustomerRegistration_DefaultPriceLevel = 700100103

    ''' <summary>
    ''' Provozovna nové ceny eshopu
    ''' </summary>
    EshopPriceLevelBranch = 700100104
    Eshop_AutomaticFillRegistrationOrderConfirmEmail = 700100105
    Eshop_ShowNoteInOrder = 700100106
    Eshop_EmailOrderConfirmation = 700100107

    Eshop_DefaultIdStredisko = 700100108
    Eshop_HideNoteInDeliveryNote = 700100109
    Eshop_ShowWorkshopSelectInOrder = 700100110
    ''' <summary>
    ''' Přejmenování hlavního Skladu na Centrální sklad pouze ve webu
    ''' </summary>
    Eshop_CustomMainWarehouseName = 700100111
    ''' <summary>
    ''' These two members use the 7005001xx range, at 700500100 and 700500101.
    ''' </summary>
    Eshop_Registration_DefaultGridItemList = 700500100

    Eshop_ViewReplacesInPartsTD = 700500101

    ''' <summary>
    ''' Objevovací konverzní kód Zboží.cz (Před odesláním objednávky)
    ''' </summary>
    SklikConversionCodeBeforeOrder = 921000100

    ''' <summary>
    ''' Konstantní retargetingový kód (všude na webu)
    ''' </summary>
    SklikRetargetingID = 921000101

    ''' <summary>
    ''' Super online konverzní kód pro moduly ZBOZI.cz
    ''' </summary>
    ZboziConversionCode = 921000102

    ''' <summary>
    ''' Objevovací konverzní kód Zboží.cz (Před odesláním objednávky)
    ''' </summary>
    SklikConversionCodeBeforeOrderv2 = 921000103

    ''' <summary>
    ''' Values drop back to 610000000 here, although the member before is 921000103. In this block,
    ''' codes mostly step by 5 or 10 between topics and by 1 within a topic, as in the three
    ''' ShowOrder codes from 610000003 to 610000005.
    ''' </summary>
    ShowMOCInSmallCart = 610000000
    HideOrderNote = 610000001
    DisableDeliveryNoteAsPayment = 610000002
    ShowOrderShowStock = 610000003
    ShowOrderShowDeliver = 610000004
    ShowOrderShowNotOnStock = 610000005

    ''' <summary>
    ''' The four script codes are 610000010, 610000020, 610000025 and 610000026.
    ''' </summary>
    GoogleTagManagerScript = 610000010
    GoogleRemarketingScript = 610000020
    GoogleAnalyticsScript = 610000025
    GoogleConversionScript = 610000026

    EnforceOrderConfirmTradingTerms = 610000030

    ''' <summary>
    ''' The feed and sitemap codes take 610000040 to 610000043, with the sitemap code placed between
    ''' two feed codes.
    ''' </summary>
    XmlFeedProperties = 610000040
    XmlFeedEshops = 610000041
    SitemapConfiguration = 610000042
    XmlFeedGroups = 610000043

    IgnoreToleranceDaysLimitWhenInDebt = 610000100

    isCountryRequired = 610000105
    isDeliveryNotesInvoiceStatusRequired = 610000106
    HideRegisterConfirmLinkInEmail = 610000110

    CustomAfterRegistrationEmail = 610000115
    SuggestedItemBeforeAddingToCart = 610000120
    LockedInvoicesOnly = 610000130

    ParseDeliveryInfoInNote = 610000140

    GDPRInOrder = 610000150
    GDPRInRegistration = 610000151

    ''' <summary>
    ''' At 1990100123, RateDivide is the largest value in this enum that still fits a 32-bit
    ''' Integer, whose maximum is 2147483647.
    ''' </summary>
    RateDivide = 1990100123

    ''' <summary>
    ''' From here on, values exceed 2147483647, which is why the enum is declared As Long. With
    ''' default overflow checking, CInt(SettingsCodes.VATCalculationForeign) throws
    ''' OverflowException because 6009090001 does not fit, so these codes must be carried as Long
    ''' throughout.
    ''' </summary>
    VATCalculationForeign = 6009090001

    AutomaticAccountingEnabled = 6009090005

    DocumentsCountryModel = 6009090015

    ''' <summary>
    ''' Povolení/Zakázání rozdělené platby
    ''' </summary>
    SplitPaymentActive = 6009090011

    ''' <summary>
    ''' SplitPaymentPriceCond is SplitPaymentActive plus one, at 6009090012.
    ''' </summary>
    SplitPaymentPriceCond = 6009090012

    ''' <summary>
    ''' CountryModelV2 takes the lower value, 6009090024, one below CountryModel.
    ''' </summary>
    CountryModelV2 = 6009090024
    CountryModel = 6009090025

    Eshop_PauseEshopOrderItems = 6009090026
    ''' <summary>
    ''' The two client credential codes are consecutive, at 6009090031 and 6009090032.
    ''' </summary>
    MicrosoftBINGClientID = 6009090031

    MicrosoftBINGClientSecret = 6009090032

    OverLimitText = 6009090040

    DefaultLanguage = 6009090120

    InfolistInvoicesHiddenCollumns = 6009090130

    HighlightOverdueInvoices = 6009090140
    ShowCustomLinks = 6009090150

    HideLaximoOENumbersToNonBussinesCustomers = 6009090155

    HideOrderConfirmEmail = 6009090160
    SendOrderConfirmEmail = 6009090165

    DisplayICInPersonalRegisterForm = 6009090170
    SentInOrder = 6009090180

    ShowAfterLoginGroupPopup = 6009090190

    HeurekaConversionKey = 6009090200

    CustomLaximoProductMessage = 6009090210

    AllowSubUserMarginManagement = 6009090220

    ''' <summary>
    ''' From here the options step by 10 per topic, as in 6009090230, 6009090240 and 6009090250. A
    ''' sub-option takes the next single value, such as Eshop_HideBasketPDFExport = 6009090311 after
    ''' Eshop_BasketImportTypes = 6009090310.
    ''' </summary>
    ShowSystemReplaces = 6009090230
    UnpackUniversalGroupTitleOnClick = 6009090240
    ShowProductsUnderUniCategories = 6009090250
    Eshop_HideFooterTecDocText = 6009090260
    Eshop_ShowDistributedStocksInDeliveryTimesPopup = 6009090270
    Eshop_HideReplacements = 6009090280
    Eshop_HideSuppliers = 6009090290
    Eshop_HideTecDocPanelInDirectSearch = 6009090300
    Eshop_BasketImportTypes = 6009090310
    Eshop_HideBasketPDFExport = 6009090311
    Eshop_LiveChatScript = 6009090320
    Eshop_UseCentralStocks = 6009090330
    Eshop_CheckedTradingTerms = 6009090340
    Eshop_UseUniversalPartsRelatedGroup = 6009090350
    Eshop_DisplayCityAndStreetInBoxUser = 6009090360
    Eshop_ShowRegistrationCAPTCHA = 6009090370
    Eshop_EnableBlueStateForTomorowDeliveryTime = 6009090380
    ''' <summary>
    ''' The price display options pair an enable code with a default code, 6009090390 with
    ''' 6009090391 and 6009090392 with 6009090393. Numbering then continues in single steps up to
    ''' ThankYouPageDescription = 6009090404.
    ''' </summary>
    Eshop_EnableShowTypePriceVat = 6009090390
    Eshop_DefaultShowTypePriceVat = 6009090391
    Eshop_EnableShowSettingPriceFilter = 6009090392
    Eshop_DefaultSettingPriceFilter = 6009090393
    Eshop_ShowDueDate = 6009090394
    Eshop_ShowUserInTitle = 6009090395

    Eshop_HideOtherStocksForCountry = 6009090396

    Eshop_CountItemForPageUserChange = 6009090397

    Eshop_CustomDeliveryTime = 6009090398

    Eshop_EnabledBetterApplOrders = 6009090399

    Eshop_Mode = 6009090400

    Eshop_IDReloader = 6009090401

    Eshop_TypeOfPriceInOrder = 6009090402

    Eshop_EnableTranslateOfStock = 6009090403

    ThankYouPageDescription = 6009090404

    ''' <summary>
    ''' This code starts an eleven-digit series, 60090900050 to 60090900059. Those values are about
    ''' ten times larger than the ten-digit 6009090xxx codes above, so the two series cannot
    ''' collide.
    ''' </summary>
    VariableSymbolSingleMode = 60090900050

    AddCreditCardFee = 60090900051

    CreditCardFeeAmount = 60090900052

    CreditCardFeeLimit = 60090900053

    CreditCardAssignedService = 60090900054

    AccountingReportCardPayment = 60090900055

    CardPaymentForInvoices = 60090900056

    ''' <summary>
    ''' The three percentage codes are consecutive, from 60090900057 to 60090900059, one per target
    ''' named in the suffix.
    ''' </summary>
    PercentAddIncomDocumnetsToItem = 60090900057

    PercentAddIncomDocumnetsToProduct = 60090900058

    PercentAddIncomDocumnetsToStock = 60090900059

    ''' <summary>
    ''' The route planning codes use 611909000xx, from 61190900002 to 61190900023. The values
    ''' 61190900001 and 61190900008 to 61190900010 are not assigned.
    ''' </summary>
    TollsAvoid = 61190900002

    HighwayAvoid = 61190900003

    FerriesAvoid = 61190900004

    WaypointDefaultParameter = 61190900005

    DefaultTimeofDeparture = 61190900006

    PossibilityToMoveRoutePlanTargets = 61190900007

    CalcTimeMode = 61190900011

    CalcMatrixMode = 61190900012

    ConsolidatePoints = 61190900013

    PointsMoveAllowed = 61190900014

    PointsMoveDistance = 61190900015

    AverageDurationLoadingAndDischarge = 61190900016

    AverageDurationLoading = 61190900017

    EnabledCheckedCompany = 61190900018

    EnabledCheckedCompanyNextStep = 61190900019

    EnabledShowPricesForWorkshop = 61190900020

    IpFtpImageFolder = 61190900021

    ErrorPointsAllowed = 61190900022

    LogisticAlgorithmSource = 61190900023

    ''' <summary>
    ''' These seven codes run consecutively from 71190900001 to 71190900007.
    ''' </summary>
    EETMode = 71190900001

    EETTimeout = 71190900002

    EETRepeatCount = 71190900003

    EETCashOnDelivery = 71190900004

    EETAppActive = 71190900005

    EETDebugMode = 71190900006

    EETLogging = 71190900007

    ''' <summary>
    ''' The first five codes here reuse option names from the series above (timeout, repeat count,
    ''' active, debug mode and logging) at 91190900001 to 91190900005.
    ''' </summary>
    ATrustTimeout = 91190900001
    ATrustRepeatCount = 91190900002
    ATrustActive = 91190900003
    ATrustDebugMode = 91190900004
    ATrustLogging = 91190900005

    ''' <summary>
    ''' The global setting group continues without a gap from 91190900006 to 91190900015, ten
    ''' members in all.
    ''' </summary>
    ATrustGlobalSettingActive = 91190900006
    ATrustGlobalSettingUsername = 91190900007
    ATrustGlobalSettingPassword = 91190900008
    ATrustGlobalSettingZDAID = 91190900009
    ATrustGlobalSettingCertHex = 91190900010
    ATrustGlobalSettingCertData = 91190900011
    ATrustGlobalSettingIDVirtBox = 91190900012
    ATrustGlobalSettingSingleVirtBox = 91190900013
    ATrustGlobalSettingCertSN = 91190900014
    ATrustGlobalSettingCheckData = 91190900015

    ''' <summary>
    ''' Although listed last, these codes fall numerically between the 7119 and 9119 series. The
    ''' largest value in the enum is 91190900015, which is still far below Long's maximum of
    ''' 9223372036854775807.
    ''' </summary>
    LabelPrinter_ServiceURL = 76670700001
    LabelPrinter_ClientID = 76670700002
    LabelPrinter_ClientSecret = 76670700003
    LabelPrinter_Scope = 76670700004

End Enum

''' <summary>
''' Kody jazyků do lang.
''' </summary>
Public Enum SettingsCodesLang As Integer
    ''' <summary>
    ''' SettingsCodesLang is Integer-based, so every value must stay at or below 2147483647, and
    ''' these five run consecutively from 920000100. Order_OrderType_Normal has the same number,
    ''' 920000100, as SettingsCodes.Basket_UseSellOff, so converting either one through its number
    ''' yields the other enum's member.
    ''' </summary>
    Order_OrderType_Normal = 920000100
    Order_OrderType_Stock = 920000101
    Order_OrderType_StockProducer = 920000102
    Order_OrderType_Personal = 920000103
    Order_OrderType_Intra = 920000104
End Enum
