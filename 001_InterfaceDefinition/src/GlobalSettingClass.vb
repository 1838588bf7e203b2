Imports System.Xml

''' <summary>
''' Settings holder for one shop. Fields marked NonSerialized are not written by the runtime
''' formatters. After a round trip they hold type defaults (False, 0, Nothing), not the initial
''' values written beside them: SendOrderConfirmEmail comes back False, the -1 IDs come back 0, and
''' the time offset comes back 0. All other fields, including those behind auto-properties, are
''' carried over.
''' </summary>
<Serializable()>
Public Class GlobalSettingClass

#Region "časová synchronizace"

    ''' <summary>
    ''' Set only by SetCustomDeliveryTime and read only by GetCustomDeliveryTime. It is independent
    ''' of the time offset below, and neither method in this region reads it.
    ''' </summary>
    <NonSerialized()>
    Dim _customDeliveryTime As Boolean = False

    ''' <summary>
    ''' Signed offset that GetSpecialTimeNow adds to the local clock. It is negative when the
    ''' synchronised time lags: passing 11:59:58 while the local clock shows 12:00:00 stores -2000.
    ''' Only SynchronizedSpecialTime writes it.
    ''' </summary>
    <NonSerialized()>
    Dim _timeDifferentInMilisecond As Double = 0

    ''' <summary>
    ''' The offset is fixed at the moment of this call. Later drift of either clock is not followed
    ''' until the next call.
    ''' </summary>
    Public Sub SynchronizedSpecialTime(ByVal value As DateTime)
        ' Offset in milliseconds between the given time and the local clock. For example, value
        ' 12:00:05 against a local 12:00:00 stores 5000. Subtraction ignores DateTime.Kind, so
        ' value must be in the same zone as DateTime.Now, or the zone gap ends up in the offset.
        _timeDifferentInMilisecond = (value - DateTime.Now).TotalMilliseconds
    End Sub

    ''' <summary>
    ''' Returns local time shifted by the stored offset. With 5000 stored and the local clock at
    ''' 12:10:00, the result is 12:10:05. Each call reads DateTime.Now again, so two calls differ by
    ''' the real time that passed between them.
    ''' </summary>
    Public Function GetSpecialTimeNow() As DateTime
        ' Before any synchronisation, or after deserialization, the offset is 0 and this returns
        ' plain local time.
        Return DateTime.Now.AddMilliseconds(_timeDifferentInMilisecond)
    End Function

#End Region

#Region "Better appl orders"

    ''' <summary>
    ''' Read and written only through SetEnabledBetterApplOrders and GetEnabledBetterApplOrders,
    ''' which sit in the second region of the same name further down.
    ''' </summary>
    <NonSerialized()>
    Dim enabledBetterApplOrders As Boolean = False

#End Region

#Region "Režim eshopu"

    ''' <summary>
    ''' Starts as Running on a new instance. SetEshopMode casts any Integer into it without a check.
    ''' After deserialization it holds the underlying value 0, which equals Running only if that
    ''' member is 0.
    ''' </summary>
    <NonSerialized()>
    Dim EshopMode As Enums.EshopMode = Enums.EshopMode.Running

    ''' <summary>
    ''' Has no initializer, so it is 0 both on a new instance and after a round trip.
    ''' SetEshopIDReloader writes it and GetIDReloader reads it.
    ''' </summary>
    <NonSerialized()>
    Dim EshopIDReloader As Integer

    ''' <summary>
    ''' Nothing on a new instance as well as after a round trip, because it has no initializer.
    ''' Callers of GetDescritpion must handle Nothing.
    ''' </summary>
    <NonSerialized()>
    Dim Description As String

#End Region

#Region "Typ ceny v objednávce"

    ''' <summary>
    ''' Starts as ChildPrice. SetTypeOfPriceInOrder replaces it without validation, and a
    ''' deserialized instance holds the enum's underlying 0.
    ''' </summary>
    <NonSerialized()>
    Dim _orderPriceType As Enums.TypeOfPriceInOrder = Enums.TypeOfPriceInOrder.ChildPrice

#End Region

#Region "Translate of stock"

    ''' <summary>
    ''' Switched only through SetEnableTranslateOfStock. It is kept apart from _CustomStockTranslate
    ''' and _CustomHeaderStockTranslate, and this class never derives one from another.
    ''' </summary>
    <NonSerialized()>
    Dim _enableTranslateOfStock As Boolean = False

#End Region

#Region "Captcha"

    ''' <summary>
    ''' Distinct from ShowRegistrationCAPTCHA further down. Each has its own setter and getter, and
    ''' neither is derived from the other here.
    ''' </summary>
    <NonSerialized()>
    Dim _UseCaptcha As Boolean = False

    ''' <summary>
    ''' Empty on a new instance but Nothing after deserialization, because string initializers are
    ''' not rerun then. GetV9Button returns whichever of the two is held.
    ''' </summary>
    <NonSerialized()>
    Dim _V9Button As String = String.Empty

#End Region

#Region "GDPR"

    ''' <summary>
    ''' Registration-side flag of the two GDPR regions. _GDPRinOrder is a separate field with its
    ''' own pair of methods.
    ''' </summary>
    <NonSerialized()>
    Dim _GDPRInRegistration As Boolean = False

#End Region

#Region "Automaticke vyplnovani confirm emailu pri registraci"

    ''' <summary>
    ''' Accessed through SetAutomaticFillRegistrationOrderConfirmEmail and
    ''' GetAutomaticFillRegistrationOrderConfirmEmail, in the region of the same name near the end.
    ''' </summary>
    <NonSerialized()>
    Dim _AutomaticFillRegistrationOrderConfirmEmail As Boolean = False

#End Region

    ''' <summary>
    ''' True on a new instance and False after a round trip. Independent of the serialized
    ''' _HideOrderNote and of _HideNoteInDeliveryNote; no method here reconciles the three.
    ''' </summary>
    <NonSerialized()>
    Dim _ShowNoteInOrder As Boolean = True

    ''' <summary>
    ''' Order-side GDPR flag, set by SetGDPRinOrder and independent of _GDPRInRegistration.
    ''' </summary>
    <NonSerialized()>
    Private _GDPRinOrder As Boolean = False

    ''' <summary>
    ''' Paired with SetCustomStockTranslate and GetCustomStockTranslate, and False until set.
    ''' </summary>
    <NonSerialized()>
    Private _CustomStockTranslate As Boolean = False

    <NonSerialized()>
    Private _CustomHeaderStockTranslate As Boolean = False

    ''' <summary>
    ''' Held as the text given and returned unchanged by GetLaximoAuth. It is empty on a new
    ''' instance and Nothing after deserialization.
    ''' </summary>
    <NonSerialized()>
    Private _LaximoAuth As String = String.Empty

    <NonSerialized()>
    Private _LaximoLogin As String = String.Empty

    ''' <summary>
    ''' Set by SetLaximoWsNewUrl. Its form is not checked, so any text, including empty text, is
    ''' stored.
    ''' </summary>
    <NonSerialized()>
    Private _LaximoWsNewUrl As String = String.Empty

    ''' <summary>
    ''' Stored and returned exactly as given. Unlike SMTPServerPass, its getter does not trim, so
    ''' surrounding spaces are kept.
    ''' </summary>
    <NonSerialized()>
    Private _LaximoPassword As String = String.Empty

    ''' <summary>
    ''' -1 is the initial value for these IDs and levels. Being NonSerialized, they read 0 after a
    ''' round trip, not -1.
    ''' </summary>
    <NonSerialized()>
    Private _CustomerRegistrationDefaultWarehouse As Integer = -1

    ''' <summary>
    ''' Read through GetCustomerRegistrationDefaultPriceLevel, and -1 until
    ''' SetCustomerRegistrationDefaultPriceLevel runs.
    ''' </summary>
    <NonSerialized()>
    Private _CustomerRegistrationDefaultPriceLevel As Integer = -1

    ''' <summary>
    ''' Set and read only through SetEshopPriceLevelBranch and GetEshopPriceLevelBranch, in the
    ''' region near the end.
    ''' </summary>
    <NonSerialized()>
    Private _EshopPriceLevelBranch As Integer = -1

    ''' <summary>
    ''' Text returned by GetOrderCustomConfirmation. It is separate from the serialized
    ''' iCustomTextOnOrder behind CustomTextOnOrder, and the two are never copied into each other.
    ''' </summary>
    <NonSerialized()>
    Dim _OrderCustomConfirmation As String = String.Empty


#Region "Hlavní středisko"

    ''' <summary>
    ''' Separate from iGlobal_IDStredisko, which the constructor also sets to -1 but which is
    ''' serialized. After a round trip this field reads 0, while GLOBAL_IDStredisko keeps its stored
    ''' value.
    ''' </summary>
    <NonSerialized()>
    Private _DefaultIdStredisko As Integer = -1

    ''' <summary>
    ''' Written by SetSubMainWarehouse and read back by GetNameMainWarehouse. Empty on a new
    ''' instance.
    ''' </summary>
    <NonSerialized()>
    Private _subMainWarehouse As String = String.Empty

#End Region

#Region "Export poznámky z objednávky"

    ''' <summary>
    ''' One of three note flags, alongside _ShowNoteInOrder and the serialized _HideOrderNote. Each
    ''' is set on its own.
    ''' </summary>
    <NonSerialized()>
    Private _HideNoteInDeliveryNote As Boolean = False

#End Region

#Region "select workshop in order with realization betwen workshops"

    ''' <summary>
    ''' Set and read only by SetShowWorkshopSelectInOrder and GetShowWorkshopSelectInOrder.
    ''' </summary>
    <NonSerialized()>
    Private _ShowWorkshopSelectInOrder As Boolean = False

#End Region

    ''' <summary>
    ''' _NA (-1) is the state of a new instance before any load result is set.
    ''' </summary>
    Public Enum GlobalSettingLoadResponse
        ''' <summary>
        ''' The constructor assigns this value to LoadingReponse, so a settings object that has not
        ''' been loaded can be told apart from every result below.
        ''' </summary>
        _NA = -1
        ''' <summary>
        ''' The members are spaced 1, 4 and 9. Because this is an Integer-based enum, a cast of 0, 2
        ''' or any other unlisted number is still accepted and matches no member.
        ''' </summary>
        OK = 1
        BarDatabeseVerzion = 4
        ErrorInLoading = 9
    End Enum

    ''' <summary>
    ''' Per-language switch plus the catalogue language used for it. The initial values of the plain
    ''' fields apply only to instances built by a constructor; deserialization restores the stored
    ''' values.
    ''' </summary>
    <Serializable()>
    Public Class LanguagesSetting

        ''' <summary>
        ''' Backs DefaultLanguage. It is serialized, so a deserialized instance keeps the stored
        ''' language rather than CZ.
        ''' </summary>
        Private iLocalizationDefaultLanguage As Enums.Languages = Enums.Languages.CZ
        Private iLocalizationDefaultTecDocLanguage As Enums.Languages = Enums.Languages.CZ

        ''' <summary>
        ''' Each language has a Boolean switch and a catalogue language. With the parameterless
        ''' constructor every switch starts False, including CZ.
        ''' </summary>
        Private iCZ As Boolean = False
        Private iCZ_TD As Enums.TecDocLanguages = Enums.TecDocLanguages.cs
        Private iPL As Boolean = False
        Private iPL_TD As Enums.TecDocLanguages = Enums.TecDocLanguages.pl
        Private iEN As Boolean = False
        Private iEN_TD As Enums.TecDocLanguages = Enums.TecDocLanguages.en
        Private iDE As Boolean = False
        Private iDE_TD As Enums.TecDocLanguages = Enums.TecDocLanguages.de
        Private iSK As Boolean = False
        ''' <summary>
        ''' SK defaults to the cs catalogue language, the same as CZ.
        ''' </summary>
        Private iSK_TD As Enums.TecDocLanguages = Enums.TecDocLanguages.cs
        Private iNL As Boolean = False
        Private iNL_TD As Enums.TecDocLanguages = Enums.TecDocLanguages.nl
        Private iHU As Boolean = False
        Private iHU_TD As Enums.TecDocLanguages = Enums.TecDocLanguages.hu
        Private iRU As Boolean = False
        Private iRU_TD As Enums.TecDocLanguages = Enums.TecDocLanguages.ru
        Private iEE As Boolean = False
        Private iEE_TD As Enums.TecDocLanguages = Enums.TecDocLanguages.et
        Private iLV As Boolean = False
        Private iLV_TD As Enums.TecDocLanguages = Enums.TecDocLanguages.lv
        Private iLT As Boolean = False
        Private iLT_TD As Enums.TecDocLanguages = Enums.TecDocLanguages.lt
        ''' <summary>
        ''' Backs UserCanChange. The second constructor sets it from its third argument, canChange.
        ''' </summary>
        Private iUserCanChange As Boolean = False

        ''' <summary>
        ''' Leaves only the field initializers in effect: CZ as default language, every switch
        ''' False, and the listed catalogue-language defaults.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Sets only the languages up to LT. AR, FR, IT, PT, RO, ES, TR and the UA to AT pairs keep
        ''' False and the zero value of TecDocLanguages.
        ''' </summary>
        Public Sub New(ByVal lang As Enums.Languages, tdlang As Enums.TecDocLanguages, ByVal canChange As Boolean, ByVal CZ As Boolean, ByVal CZ_TD As Enums.TecDocLanguages, ByVal PL As Boolean, ByVal PL_TD As Enums.TecDocLanguages, ByVal EN As Boolean, ByVal EN_TD As Enums.TecDocLanguages, ByVal DE As Boolean, ByVal DE_TD As Enums.TecDocLanguages, ByVal SK As Boolean, ByVal SK_TD As Enums.TecDocLanguages, ByVal NL As Boolean, ByVal NL_TD As Enums.TecDocLanguages, ByVal HU As Boolean, ByVal HU_TD As Enums.TecDocLanguages, ByVal RU As Boolean, ByVal RU_TD As Enums.TecDocLanguages, ByVal EE As Boolean, ByVal EE_TD As Enums.TecDocLanguages, ByVal LV As Boolean, ByVal LV_TD As Enums.TecDocLanguages, ByVal LT As Boolean, ByVal LT_TD As Enums.TecDocLanguages)
            ' Arguments come in this order: default language, default catalogue language,
            ' canChange, then one switch and one catalogue language per language from CZ to LT.
            ' The instance built for iLocalizationSetting in the outer class passes True only for
            ' CZ, with cs, and False for canChange.
            iLocalizationDefaultLanguage = lang
            iLocalizationDefaultTecDocLanguage = tdlang
            iUserCanChange = canChange
            ' Inside this constructor CZ, PL and the other parameter names shadow the properties
            ' of the same name. The right-hand sides therefore read the arguments, not the
            ' properties.
            iCZ = CZ
            iCZ_TD = CZ_TD
            iPL = PL
            iPL_TD = PL_TD
            iEN = EN
            iEN_TD = EN_TD
            iDE = DE
            iDE_TD = DE_TD
            iSK = SK
            iSK_TD = SK_TD
            iNL = NL
            iNL_TD = NL_TD
            iHU = HU
            iHU_TD = HU_TD
            iRU = RU
            iRU_TD = RU_TD
            iEE = EE
            iEE_TD = EE_TD
            iLV = LV
            iLV_TD = LV_TD
            iLT = LT
            iLT_TD = LT_TD
        End Sub

        ''' <summary>
        ''' Plain pass-through to iLocalizationDefaultLanguage. No check ties it to the language
        ''' switches, so the default can name a language whose switch is False.
        ''' </summary>
        Public Property DefaultLanguage() As Enums.Languages
            Get
                Return iLocalizationDefaultLanguage
            End Get
            Set(ByVal value As Enums.Languages)
                iLocalizationDefaultLanguage = value
            End Set
        End Property

        Public Property DefaultTecDocLanguage() As Enums.TecDocLanguages
            Get
                Return iLocalizationDefaultTecDocLanguage
            End Get
            Set(ByVal value As Enums.TecDocLanguages)
                iLocalizationDefaultTecDocLanguage = value
            End Set
        End Property

        ''' <summary>
        ''' Read and written as stored, with no link to any language switch.
        ''' </summary>
        Public Property UserCanChange() As Boolean
            Get
                Return iUserCanChange
            End Get
            Set(ByVal value As Boolean)
                iUserCanChange = value
            End Set
        End Property

        ''' <summary>
        ''' Setting CZ does not change CZ_TD. No setter in this class keeps a switch and its
        ''' catalogue language in step.
        ''' </summary>
        Public Property CZ() As Boolean
            Get
                Return iCZ
            End Get
            Set(ByVal value As Boolean)
                iCZ = value
            End Set
        End Property

        ''' <summary>
        ''' Defaults to cs, and the constructor argument CZ_TD overwrites it.
        ''' </summary>
        Public Property CZ_TD() As Enums.TecDocLanguages
            Get
                Return iCZ_TD
            End Get
            Set(ByVal value As Enums.TecDocLanguages)
                iCZ_TD = value
            End Set
        End Property

        Public Property PL() As Boolean
            Get
                Return iPL
            End Get
            Set(ByVal value As Boolean)
                iPL = value
            End Set
        End Property

        Public Property PL_TD() As Enums.TecDocLanguages
            Get
                Return iPL_TD
            End Get
            Set(ByVal value As Enums.TecDocLanguages)
                iPL_TD = value
            End Set
        End Property

        Public Property EN() As Boolean
            Get
                Return iEN
            End Get
            Set(ByVal value As Boolean)
                iEN = value
            End Set
        End Property

        Public Property EN_TD() As Enums.TecDocLanguages
            Get
                Return iEN_TD
            End Get
            Set(ByVal value As Enums.TecDocLanguages)
                iEN_TD = value
            End Set
        End Property

        Public Property DE() As Boolean
            Get
                Return iDE
            End Get
            Set(ByVal value As Boolean)
                iDE = value
            End Set
        End Property

        Public Property DE_TD() As Enums.TecDocLanguages
            Get
                Return iDE_TD
            End Get
            Set(ByVal value As Enums.TecDocLanguages)
                iDE_TD = value
            End Set
        End Property

        ''' <summary>
        ''' Switch for SK. Its catalogue language is held separately in iSK_TD.
        ''' </summary>
        Public Property SK() As Boolean
            Get
                Return iSK
            End Get
            Set(ByVal value As Boolean)
                iSK = value
            End Set
        End Property

        Public Property SK_TD() As Enums.TecDocLanguages
            Get
                Return iSK_TD
            End Get
            Set(ByVal value As Enums.TecDocLanguages)
                iSK_TD = value
            End Set
        End Property

        Public Property NL() As Boolean
            Get
                Return iNL
            End Get
            Set(ByVal value As Boolean)
                iNL = value
            End Set
        End Property

        Public Property NL_TD() As Enums.TecDocLanguages
            Get
                Return iNL_TD
            End Get
            Set(ByVal value As Enums.TecDocLanguages)
                iNL_TD = value
            End Set
        End Property

        Public Property HU() As Boolean
            Get
                Return iHU
            End Get
            Set(ByVal value As Boolean)
                iHU = value
            End Set
        End Property

        Public Property HU_TD() As Enums.TecDocLanguages
            Get
                Return iHU_TD
            End Get
            Set(ByVal value As Enums.TecDocLanguages)
                iHU_TD = value
            End Set
        End Property

        Public Property RU() As Boolean
            Get
                Return iRU
            End Get
            Set(ByVal value As Boolean)
                iRU = value
            End Set
        End Property

        Public Property RU_TD() As Enums.TecDocLanguages
            Get
                Return iRU_TD
            End Get
            Set(ByVal value As Enums.TecDocLanguages)
                iRU_TD = value
            End Set
        End Property

        ''' <summary>
        ''' ET reads and writes the EE fields, so the EE values given to the constructor appear
        ''' here.
        ''' </summary>
        Public Property ET() As Boolean
            Get
                Return iEE
            End Get
            Set(ByVal value As Boolean)
                iEE = value
            End Set
        End Property

        ''' <summary>
        ''' Reads and writes iEE_TD, the catalogue language given to the constructor as EE_TD.
        ''' Defaults to et.
        ''' </summary>
        Public Property ET_TD() As Enums.TecDocLanguages
            Get
                Return iEE_TD
            End Get
            Set(ByVal value As Enums.TecDocLanguages)
                iEE_TD = value
            End Set
        End Property

        Public Property LV() As Boolean
            Get
                Return iLV
            End Get
            Set(ByVal value As Boolean)
                iLV = value
            End Set
        End Property

        Public Property LV_TD() As Enums.TecDocLanguages
            Get
                Return iLV_TD
            End Get
            Set(ByVal value As Enums.TecDocLanguages)
                iLV_TD = value
            End Set
        End Property

        Public Property LT() As Boolean
            Get
                Return iLT
            End Get
            Set(ByVal value As Boolean)
                iLT = value
            End Set
        End Property

        Public Property LT_TD() As Enums.TecDocLanguages
            Get
                Return iLT_TD
            End Get
            Set(ByVal value As Enums.TecDocLanguages)
                iLT_TD = value
            End Set
        End Property

        ''' <summary>
        ''' Backed by the private auto-property iAR rather than a plain field, with the same outward
        ''' behaviour. It is False on a new instance because neither constructor sets it.
        ''' </summary>
        Public Property AR() As Boolean
            Get
                Return Me.iAR
            End Get
            Set(ByVal value As Boolean)
                Me.iAR = value
            End Set
        End Property

        ''' <summary>
        ''' Returns the zero value of TecDocLanguages until set, because neither constructor assigns
        ''' it.
        ''' </summary>
        Public Property AR_TD() As Enums.TecDocLanguages
            Get
                Return Me.iAR_TD
            End Get
            Set(ByVal value As Enums.TecDocLanguages)
                Me.iAR_TD = value
            End Set
        End Property

        ''' <summary>
        ''' Private auto-properties: their hidden backing fields are serialized with the class like
        ''' the plain fields above.
        ''' </summary>
        Private Property iAR As Boolean

        Private Property iAR_TD As Enums.TecDocLanguages

        ''' <summary>
        ''' FR follows the AR pattern: a public pass-through to a private auto-property, left False
        ''' by both constructors.
        ''' </summary>
        Public Property FR() As Boolean
            Get
                Return Me.iFR
            End Get
            Set(ByVal value As Boolean)
                Me.iFR = value
            End Set
        End Property

        Public Property FR_TD() As Enums.TecDocLanguages
            Get
                Return Me.iFR_TD
            End Get
            Set(ByVal value As Enums.TecDocLanguages)
                Me.iFR_TD = value
            End Set
        End Property

        Private Property iFR As Boolean

        Private Property iFR_TD As Enums.TecDocLanguages

        ''' <summary>
        ''' Pass-through to the private auto-property iIT. Setting IT leaves IT_TD unchanged.
        ''' </summary>
        Public Property IT() As Boolean
            Get
                Return Me.iIT
            End Get
            Set(ByVal value As Boolean)
                Me.iIT = value
            End Set
        End Property

        Public Property IT_TD() As Enums.TecDocLanguages
            Get
                Return Me.iIT_TD
            End Get
            Set(ByVal value As Enums.TecDocLanguages)
                Me.iIT_TD = value
            End Set
        End Property

        Private Property iIT As Boolean

        Private Property iIT_TD As Enums.TecDocLanguages

        ''' <summary>
        ''' Pass-through to iPT. No constructor argument exists for PT, so only this setter changes
        ''' it.
        ''' </summary>
        Public Property PT() As Boolean
            Get
                Return Me.iPT
            End Get
            Set(ByVal value As Boolean)
                Me.iPT = value
            End Set
        End Property

        Public Property PT_TD() As Enums.TecDocLanguages
            Get
                Return Me.iPT_TD
            End Get
            Set(ByVal value As Enums.TecDocLanguages)
                Me.iPT_TD = value
            End Set
        End Property

        Private Property iPT As Boolean

        Private Property iPT_TD As Enums.TecDocLanguages

        ''' <summary>
        ''' Pass-through to iRO, which stays False until set.
        ''' </summary>
        Public Property RO() As Boolean
            Get
                Return Me.iRO
            End Get
            Set(ByVal value As Boolean)
                Me.iRO = value
            End Set
        End Property

        Public Property RO_TD() As Enums.TecDocLanguages
            Get
                Return Me.iRO_TD
            End Get
            Set(ByVal value As Enums.TecDocLanguages)
                Me.iRO_TD = value
            End Set
        End Property

        Private Property iRO As Boolean

        Private Property iRO_TD As Enums.TecDocLanguages

        ''' <summary>
        ''' Pass-through to iES. ES_TD below is set separately.
        ''' </summary>
        Public Property ES() As Boolean
            Get
                Return Me.iES
            End Get
            Set(ByVal value As Boolean)
                Me.iES = value
            End Set
        End Property

        Public Property ES_TD() As Enums.TecDocLanguages
            Get
                Return Me.iES_TD
            End Get
            Set(ByVal value As Enums.TecDocLanguages)
                Me.iES_TD = value
            End Set
        End Property

        Private Property iES As Boolean

        Private Property iES_TD As Enums.TecDocLanguages

        ''' <summary>
        ''' Pass-through to iTR, the last language reached through a public property.
        ''' </summary>
        Public Property TR() As Boolean
            Get
                Return Me.iTR
            End Get
            Set(ByVal value As Boolean)
                Me.iTR = value
            End Set
        End Property

        Public Property TR_TD() As Enums.TecDocLanguages
            Get
                Return Me.iTR_TD
            End Get
            Set(ByVal value As Enums.TecDocLanguages)
                Me.iTR_TD = value
            End Set
        End Property

        Private Property iTR As Boolean

        Private Property iTR_TD As Enums.TecDocLanguages

        ''' <summary>
        ''' Plain field set only through setUA. It is False until then and is serialized with the
        ''' class.
        ''' </summary>
        Private iUA As Boolean
        Private iUA_TD As Enums.TecDocLanguages
        ''' <summary>
        ''' UA and the languages after it are exposed through get/set methods, not properties, so
        ''' anything that enumerates public properties does not see them.
        ''' </summary>
        Public Function getUA() As Boolean
            Return iUA
        End Function
        ''' <summary>
        ''' Stores the switch. getUA_TD and setUA_TD handle the catalogue language separately.
        ''' </summary>
        Public Sub setUA(ByVal value As Boolean)
            iUA = value
        End Sub
        Public Function getUA_TD() As Enums.TecDocLanguages
            Return iUA_TD
        End Function
        ''' <summary>
        ''' Stores the catalogue language for UA, assigning the parameter UA_TD to iUA_TD.
        ''' </summary>
        Public Sub setUA_TD(ByVal UA_TD As Enums.TecDocLanguages)
            iUA_TD = UA_TD
        End Sub

        ''' <summary>
        ''' HR follows the UA pattern: a plain serialized field pair reached only through get and
        ''' set methods.
        ''' </summary>
        Private iHR As Boolean
        Private iHR_TD As Enums.TecDocLanguages
        Public Function getHR() As Boolean
            Return iHR
        End Function
        Public Sub setHR(ByVal value As Boolean)
            iHR = value
        End Sub
        Public Function getHR_TD() As Enums.TecDocLanguages
            Return iHR_TD
        End Function
        Public Sub setHR_TD(ByVal HR_TD As Enums.TecDocLanguages)
            iHR_TD = HR_TD
        End Sub

        ''' <summary>
        ''' SR uses the same field-pair pattern, with get and set methods only.
        ''' </summary>
        Private iSR As Boolean
        Private iSR_TD As Enums.TecDocLanguages
        Public Function getSR() As Boolean
            Return iSR
        End Function
        Public Sub setSR(ByVal value As Boolean)
            iSR = value
        End Sub
        Public Function getSR_TD() As Enums.TecDocLanguages
            Return iSR_TD
        End Function
        Public Sub setSR_TD(ByVal SR_TD As Enums.TecDocLanguages)
            iSR_TD = SR_TD
        End Sub

        ''' <summary>
        ''' SI uses the same pattern, and is False and the zero catalogue value until set.
        ''' </summary>
        Private iSI As Boolean
        Private iSI_TD As Enums.TecDocLanguages
        Public Function getSI() As Boolean
            Return iSI
        End Function
        Public Sub setSI(ByVal value As Boolean)
            iSI = value
        End Sub
        Public Function getSI_TD() As Enums.TecDocLanguages
            Return iSI_TD
        End Function
        Public Sub setSI_TD(ByVal SI_TD As Enums.TecDocLanguages)
            iSI_TD = SI_TD
        End Sub

        ''' <summary>
        ''' AT is the last pair, again reached only through get and set methods. It stays False with
        ''' the zero value until set.
        ''' </summary>
        Private iAT As Boolean
        Private iAT_TD As Enums.TecDocLanguages
        Public Function getAT() As Boolean
            Return iAT
        End Function
        Public Sub setAT(ByVal value As Boolean)
            iAT = value
        End Sub
        Public Function getAT_TD() As Enums.TecDocLanguages
            Return iAT_TD
        End Function
        Public Sub setAT_TD(ByVal AT_TD As Enums.TecDocLanguages)
            iAT_TD = AT_TD
        End Sub

    End Class

#Region "Konstruktor"

    ''' <summary>
    ''' Field initializers run before this body. The strings set here are empty rather than Nothing,
    ''' so the trimming getters do not throw on a new instance.
    ''' </summary>
    Sub New()

        'nacita server response by default, protoze jinak to sype vyjimku
        LoadingReponse = GlobalSettingLoadResponse._NA

        'Defaultni textaky
        iLoadingReponseText = ""
        ' Empty text here lets GLOBAL_EshopName trim without throwing on an instance that was
        ' never loaded.
        iGLOBAL_EshopName = ""
        ' Without this line the ID would be 0, since the field has no initializer. -1 is the value
        ' this class gives it before any setter runs.
        iGlobal_IDProvozovna = -1
        ' The same -1 goes into iGlobal_IDStredisko. The NonSerialized _DefaultIdStredisko also
        ' starts at -1, through its own initializer.
        iGlobal_IDStredisko = -1

        'by default. to sem muze pridat kazdy, je to jenom eshop
        iGlobal_ViewDiscount = False

        ' These four flags are already False by type default. Assigning them keeps every view flag
        ' set explicitly in one place.
        iGlobal_ViewInvoices = False
        iGlobal_ViewMechanicItemDetails = False
        iGlobal_ViewOrders = False
        iGlobal_ViewSellInfo = False

        'True by default
        UseDeliveryTimes = True

        ' AdresaSidla and StockView are non-null on a new instance.
        iAdresaSidla = New RALMETECPartners.Adresa()
        ' StockView returns this object until it is replaced.
        iStockView = New StockViewSetting(False)
    End Sub

#End Region

    ''' <summary>
    ''' The constructor sets this to _NA. Without that the enum field would hold 0, which is none of
    ''' the listed members.
    ''' </summary>
    Private iLoadingReponse As GlobalSettingLoadResponse
    ''' <summary>
    ''' The constructor sets this to empty text. LoadingReponseText does not trim, so Nothing would
    ''' pass through unchanged.
    ''' </summary>
    Private iLoadingReponseText As String

    ''' <summary>
    ''' Backs GLOBAL_EshopName, whose getter trims.
    ''' </summary>
    Private iGLOBAL_EshopName As String
    ''' <summary>
    ''' Backs GLOBAL_IDProvozovna, and holds -1 from the constructor until set.
    ''' </summary>
    Private iGlobal_IDProvozovna As Integer
    Private iGlobal_IDStredisko As Integer

    ''' <summary>
    ''' The five view flags from here are serialized and set to False by the constructor.
    ''' </summary>
    Private iGlobal_ViewDiscount As Boolean
    Private iGlobal_ViewInvoices As Boolean
    Private iGlobal_ViewMechanicItemDetails As Boolean
    Private iGlobal_ViewOrders As Boolean
    Private iGlobal_ViewSellInfo As Boolean

    Private iGLOBAL_AdresaSidla As RALMETECPartners.Adresa
    Private iGLOBAL_AdresaProvozovny As RALMETECPartners.Adresa

    ''' <summary>
    ''' Private field named like a property. The constructor sets it True, and it is exposed only
    ''' through getUseDeliveryTimes and setUseDeliveryTimes. Being serialized, it keeps its stored
    ''' value after a round trip.
    ''' </summary>
    Private UseDeliveryTimes As Boolean

    ''' <summary>
    ''' Backs AdresaSidla. The constructor assigns a new instance, so it is not Nothing on a fresh
    ''' object.
    ''' </summary>
    Private iAdresaSidla As RALMETECPartners.Adresa

    ''' <summary>
    ''' Backs StockView, whose getter returns the stored field directly.
    ''' </summary>
    Private iStockView As StockViewSetting
    ''' <summary>
    ''' Auto-property with an initializer. Its hidden backing field is serialized, so the stored
    ''' control type survives a round trip.
    ''' </summary>
    Public Property StockControlType As Enums.StockControlTypes = Enums.StockControlTypes.StocksControl
    ''' <summary>
    ''' Unlike ShowStockToNotLoggedUsers, this property has no setter filter, so any StockViewTypes
    ''' value is stored.
    ''' </summary>
    Public Property StockViewType As Enums.StockViewTypes = Enums.StockViewTypes.SymbolImages
    ''' <summary>
    ''' Enumerated in ascending key order.
    ''' </summary>
    Public Property CenterOperatingTimes As SortedDictionary(Of Integer, OperatingTime) = New SortedDictionary(Of Integer, OperatingTime)

    ''' <summary>
    ''' Backs UseTecDoc, and is False until set.
    ''' </summary>
    Private iUseTecDoc As Boolean = False
    ''' <summary>
    ''' CStr(-1) gives the text "-1", which TecDocProvider returns until a provider is set.
    ''' </summary>
    Private iTecDocProvider As String = CStr(-1)
    ''' <summary>
    ''' The empty initial text lets the trimming getter TecDocLang run on a new instance.
    ''' </summary>
    Private iTecDocLang As String = ""
    Private iTecDocCountry As String = ""
    Private iTecDocCountryGroup As String = ""

    ''' <summary>
    ''' The SMTP fields start empty or 0. SMTPServer returns its text untrimmed, while the login,
    ''' password and sender are trimmed on read.
    ''' </summary>
    Private iSMTPServer As String = ""
    ''' <summary>
    ''' The port is 0 until SMTPServerPort is set, and no range check is made here.
    ''' </summary>
    Private iSMTPServerPort As Integer = 0
    Private iSMTPServerLogin As String = ""
    Private iSMTPServerPass As String = ""
    Private iSMTPUseSSL As Boolean = False
    Private iSMTPServerMailFrom As String = ""

    ''' <summary>
    ''' The registration button shows by default. The lost-password and free-login buttons start
    ''' hidden.
    ''' </summary>
    Private iLoginPageShowRegistrationButton As Boolean = True
    Private iLoginPageShowLostPwdButton As Boolean = False
    Private iLoginPageShowFreeLoginButton As Boolean = False
    ''' <summary>
    ''' Starts as WelcomePage, and PageAfterLogin stores any value given.
    ''' </summary>
    Private iPageAfterLogin As Enums.WebKatalogShowAfterLogin = Enums.WebKatalogShowAfterLogin.WelcomePage

    ''' <summary>
    ''' Each instance gets its own DenniSleva object, which the DenniSleva property returns.
    ''' </summary>
    Private iDenniSleva As InterfaceDefinition.RALMETECSetting.DenniSleva = New RALMETECSetting.DenniSleva()

    ''' <summary>
    ''' The limit is off by default. When enabled, SearchRequestLimitPerDay gives the count, 30
    ''' unless changed. Nothing in this class counts requests.
    ''' </summary>
    Private iSearchRequestLimited As Boolean = False
    Private iSearchRequestLimitPermanentBlock As Boolean = False
    ''' <summary>
    ''' Defaults to 30 requests per day. It is stored as given, so 0 or a negative number is
    ''' accepted.
    ''' </summary>
    Private iSearchRequestLimitPerDay As Integer = 30

    ''' <summary>
    ''' Info-section switches, all False by default and serialized. Each is exposed through a
    ''' property of the same name without the i prefix.
    ''' </summary>
    Private iInfoSection_BonusSystem As Boolean = False
    Private iInfoSection_Orders_AllowExport_XML As Boolean = False
    Private iInfoSection_Orders_AllowExport_PDF As Boolean = False
    Private iInfoSection_Invoices_AllowExport_XML As Boolean = False
    Private iInfoSection_Invoices_AllowExport_PDF As Boolean = False
    Private iInfoSection_Invoices_AllowExport_APM As Boolean = False

    ''' <summary>
    ''' The empty initial text lets ImagesPath trim on a new instance.
    ''' </summary>
    Private iImagesPath As String = ""

    ''' <summary>
    ''' Backs ProviderEmailSend. ProviderEmailSendByBranch is a separate auto-property.
    ''' </summary>
    Private iProviderEmailSend As Boolean = False
    ''' <summary>
    ''' Backs ProviderEmail, which trims on read.
    ''' </summary>
    Private iProviderEmail As String = ""
    ''' <summary>
    ''' Backs ProviderErrorEmail, which returns the text untrimmed.
    ''' </summary>
    Private iProviderErrorEmail As String = ""

    'jazyky
    Private iLocalizationSetting As LanguagesSetting = New LanguagesSetting(Enums.Languages.CZ, Enums.TecDocLanguages.cs, False, True, Enums.TecDocLanguages.cs, False, Enums.TecDocLanguages.pl, False, Enums.TecDocLanguages.en, False, Enums.TecDocLanguages.de, False, Enums.TecDocLanguages.cs, False, Enums.TecDocLanguages.nl, False, Enums.TecDocLanguages.hu, False, Enums.TecDocLanguages.ru, False, Enums.TecDocLanguages.et, False, Enums.TecDocLanguages.lv, False, Enums.TecDocLanguages.lt)

    ''' <summary>
    ''' Has no initializer, so it is False until AllowStockChangeBeforeOrder is set.
    ''' </summary>
    Private iAllowStockChangeBeforeOrder As Boolean
    ''' <summary>
    ''' Holds -1 until DefaultTransportID is set.
    ''' </summary>
    Private iDefaultTransportID As Integer = -1
    Private iDefaultViewAllManu As Boolean = False
    ''' <summary>
    ''' The default search mode is ALL, and the text position below defaults to StartsWith.
    ''' </summary>
    Private iDefaultSearchType As Enums.SearchModeNumbers = Enums.SearchModeNumbers.ALL
    Private iDefaultSearchTextPosition As Enums.SearchModeTextPosition = Enums.SearchModeTextPosition.StartsWith


    ''' <summary>
    ''' Backs CustomTextOnOrder, which is returned untrimmed.
    ''' </summary>
    Private iCustomTextOnOrder As String = ""

    ''' <summary>
    ''' Initialized directly to SymbolImages, so the property's setter filter does not apply to this
    ''' starting value.
    ''' </summary>
    Private iShowStockToNotLoggedUsers As Enums.StockViewTypes = Enums.StockViewTypes.SymbolImages

    ''' <summary>
    ''' Buying while not logged in is allowed by default.
    ''' </summary>
    Private iAllowBuyToNotLoggedUsers As Boolean = True

    ''' <summary>
    ''' Plain text code, kept apart from the enum-based languages in iLocalizationSetting. Nothing
    ''' here keeps the two in step.
    ''' </summary>
    Private iTecDocDefaultLanguages As String = "CZ"
    ''' <summary>
    ''' Backs ExpandMarks, and is False by default.
    ''' </summary>
    Private iExpandMarks As Boolean = False
    'Zobrazit Heslo u prihlášení do objednávky
    Private iShowOrderPwd As Boolean = True

    ''' <summary>
    ''' This field and the other Object fields below hold boxed Booleans, or an Integer for
    ''' ApsiViceDodavateluPartner. The typed properties convert on every read, which holds because
    ''' their setters store only those types.
    ''' </summary>
    Private _OrderConfirmTradingTerms As Object = False

    ''' <summary>
    ''' Boxed Boolean reached through getEnforceOrderConfirmTradingTerms and
    ''' setEnforceOrderConfirmTradingTerms rather than through a property.
    ''' </summary>
    Private _EnforceOrderConfirmTradingTerms As Object = False

    ''' <summary>
    ''' Root element of the last XML text that setXmlFeedProperties accepted, or Nothing.
    ''' </summary>
    <NonSerialized()>
    Dim _XmlFeedProperties As XmlNode

    ''' <summary>
    ''' Serialized, unlike most flags read through get and set methods, so it survives a round trip.
    ''' </summary>
    Dim _UseToleranceDaysLimitWhenInDebt As Boolean = False

    ''' <summary>
    ''' Read by getHideRegisterConfirmLinkInEmail. It is False both on a new instance and after
    ''' deserialization.
    ''' </summary>
    <NonSerialized()>
    Dim HideRegisterConfirmLinkInEmail As Boolean = False

    ''' <summary>
    ''' Boxed True. OrderDeliveryAddressEnabled converts it to Boolean on read.
    ''' </summary>
    Dim _OrderDeliveryAddressEnabled As Object = True

    ''' <summary>
    ''' Boxed True behind OrderNotAvailableItems.
    ''' </summary>
    Dim _OrderNotAvailableItems As Object = True

    ''' <summary>
    ''' Boxed False behind ApsiViceDodavatelu.
    ''' </summary>
    Private _ApsiViceDodavatelu As Object = False

    ''' <summary>
    ''' Holds a boxed Integer, -1 on a new instance. ApsiViceDodavateluPartner converts it back on
    ''' read.
    ''' </summary>
    Private _ApsiViceDodavateluPartner As Object = -1

    ''' <summary>
    ''' The seven catalogue descriptions are serialized, start empty and are returned without
    ''' trimming.
    ''' </summary>
    Dim _CatalogDescriptionTecDoc As String = String.Empty
    Dim _CatalogDescriptionAci As String = String.Empty
    Dim _CatalogDescriptionElectro As String = String.Empty
    Dim _CatalogDescriptionCarBody As String = String.Empty
    Dim _CatalogDescriptionDirect As String = String.Empty
    Dim _CatalogDescriptionUni As String = String.Empty
    Dim _CatalogDescriptionService As String = String.Empty

    ''' <summary>
    ''' Serialized note flag reached through getHideOrderNote and setHideOrderNote.
    ''' </summary>
    Dim _HideOrderNote As Boolean = False

    ''' <summary>
    ''' Serialized and True by default. Read through getVisibleOrderShowStockInSetting, and
    ''' independent of the Order_ShowStock auto-property.
    ''' </summary>
    Dim _OrderShowStockInSetting As Boolean = True

    ''' <summary>
    ''' True by default and read through getVisibleOrderShowDeliverInSetting. Separate from
    ''' Order_ShowDelivery.
    ''' </summary>
    Dim _OrderShowDeliverInSetting As Boolean = True

    ''' <summary>
    ''' True by default and read through getVisibleOrderShowNotOnStockInSetting. Separate from
    ''' Order_ShowNotOnStock.
    ''' </summary>
    Dim _OrderShowNotOnStockInSetting As Boolean = True

    ''' <summary>
    ''' Serialized and False by default, reached through getDisableDeliveryNoteAsPayment and its
    ''' setter.
    ''' </summary>
    Dim _DisableDeliveryNoteAsPayment As Boolean = False

    ''' <summary>
    ''' Serialized, so it survives a round trip, while the conversion script below does not.
    ''' </summary>
    Dim _GoogleRemarketingScript As String = String.Empty
    ''' <summary>
    ''' NonSerialized, so this script reads Nothing after deserialization even though the
    ''' remarketing script above is kept.
    ''' </summary>
    <NonSerialized()>
    Dim _GoogleConversionScript As String = String.Empty

    <NonSerialized()>
    Dim _HeurekaConversionKey As String = String.Empty

    <NonSerialized()>
    Dim _CustomLaximoProductMessage As String = String.Empty

    ''' <summary>
    ''' Serialized, like the other flags down to _HideWithVATOnOrderPDF.
    ''' </summary>
    Dim _HideFavouriteStarButton As Boolean = False
    'Kód Pixelu pro Facebook
    Dim _FacebookPixelScript As String = String.Empty

    ''' <summary>
    ''' Serialized, and set by setIsCountryRequired.
    ''' </summary>
    Dim _isCountryRequired As Boolean = False

    Dim _isBasketSumWithVAT As Boolean = False

    Dim _IsDeliveryNotesInvoiceStatusRequired As Boolean = False

    Dim _HideWithVATOnOrderPDF As Boolean = False

#Region "Výběr vybraného tabu při načítání detailu produktu"

    ''' <summary>
    ''' Serialized and starts at Description. Set and read by setDefaultSelectedTabProductDetail and
    ''' getDefaultSelectedTabProductDetail.
    ''' </summary>
    Dim _DefaultSelectedTabProductDetail As Enums.DetailMainSelectedTabID = Enums.DetailMainSelectedTabID.Description

    ''' <summary>
    ''' -1 is cast into the enum whether or not a member has that value. The field is NonSerialized,
    ''' so after a round trip it reads 0.
    ''' </summary>
    <NonSerialized()>
    Dim _DefaultSelectedTabProductGrid As Enums.DetailMainSelectedTabID = -1

#End Region

    ''' <summary>
    ''' False until setSuggestedItemBeforeAddingToCart runs.
    ''' </summary>
    <NonSerialized()>
    Dim SuggestedItemBeforeAddingToCart As Boolean = False

    <NonSerialized()>
    Dim LockedInvoicesOnly As Boolean = False

    <NonSerialized()>
    Dim ParseDeliveryInfoInNote As Boolean = False

    ''' <summary>
    ''' Root element of the last template XML that setCustomAfterRegistrationEmail accepted, or
    ''' Nothing.
    ''' </summary>
    <NonSerialized()>
    Dim CustomAfterRegistrationEmail As XmlNode = Nothing

    <NonSerialized()>
    Dim AllowSubUserManagement As Boolean = False

    <NonSerialized()>
    Dim AllowSubUserMarginManagement As Boolean = False

    ''' <summary>
    ''' Text stored as given by SetInfolistInvoicesHiddenCollumns. No format is imposed here.
    ''' </summary>
    <NonSerialized()>
    Dim InfolistInvoicesHiddenCollumns As String = String.Empty

    <NonSerialized()>
    Dim HighlightOverdueInvoices As Boolean = False

    ''' <summary>
    ''' Starts as None. SetReturnItemsRightsGlobal replaces it with any Rights value.
    ''' </summary>
    <NonSerialized()>
    Dim ReturnItemsRightsGlobal As InterfaceDefinition.RALMETEC.ZpetneListy.Enums.Rights = RALMETEC.ZpetneListy.Enums.Rights.None


    <NonSerialized()>
    Dim ShowCustomLinks As Boolean = False


    <NonSerialized()>
    Dim ViewReplacesInPartsTD As Boolean = False


    <NonSerialized()>
    Dim HideLaximoOENumbersToNonBussinesCustomers As Boolean = False


    ''' <summary>
    ''' Independent of SendOrderConfirmEmail below. Both can be True at once, and nothing here
    ''' reconciles them.
    ''' </summary>
    <NonSerialized()>
    Dim HideOrderConfirmEmail As Boolean = False


    ''' <summary>
    ''' True on a new instance but False after deserialization, so SetSendOrderConfirmEmail must be
    ''' called again to restore True.
    ''' </summary>
    <NonSerialized()>
    Dim SendOrderConfirmEmail As Boolean = True


    <NonSerialized()>
    Dim EnabledCheckedCompany As Boolean = False


    <NonSerialized()>
    Dim IpFtpImageFolder As String = String.Empty

    <NonSerialized()>
    Dim ShowDueDate As Boolean = False

#Region "Povolit kontrolu ičo ve 2.kroku objednávky"


    ''' <summary>
    ''' True on a new instance and False after a round trip. EnabledCheckedCompany, by contrast,
    ''' starts False in both cases.
    ''' </summary>
    <NonSerialized()>
    Dim EnabledCheckedCompanyNextStep As Boolean = True

#End Region


    <NonSerialized()>
    Dim DisplayICInPersonalRegisterForm As Boolean = False

    <NonSerialized()>
    Dim SentInOrder As Boolean = False

    ''' <summary>
    ''' True by default, and returned by GetShowAfterLoginGroupPopup.
    ''' </summary>
    <NonSerialized()>
    Dim ShowAfterLoginGroupPopup As Boolean = True

    ''' <summary>
    ''' True by default. GetShowSystemReplaces returns it as text.
    ''' </summary>
    <NonSerialized()>
    Dim ShowSystemReplaces As Boolean = True

    <NonSerialized()>
    Dim UnpackUniversalGroupTitleOnClick As Boolean = False

    ''' <summary>
    ''' True by default, and read back as text by GetShowProductsUnderUniCategories.
    ''' </summary>
    <NonSerialized()>
    Dim ShowProductsUnderUniCategories As Boolean = True

    ''' <summary>
    ''' True by default. It is returned as a Boolean, unlike its neighbours that are read as text.
    ''' </summary>
    <NonSerialized()>
    Dim HideFooterTecDocText As Boolean = True

    <NonSerialized()>
    Dim ShowDistributedStocksInDeliveryTimesPopup As Boolean = False

    <NonSerialized()>
    Dim HideReplacements As Boolean = False

    <NonSerialized()>
    Dim HideSuppliers As Boolean = False

    <NonSerialized()>
    Dim HideTecDocPanelInDirectSearch As Boolean = False

    ''' <summary>
    ''' Nothing until SetBasketImportTypes or GetBasketImportTypes first runs.
    ''' </summary>
    <NonSerialized()>
    Dim BasketImportTypes As List(Of Enums.EshopBasketImportType)

    <NonSerialized()>
    Dim LiveChatScript As String = String.Empty

    <NonSerialized()>
    Dim UseCentralStocks As Boolean = False

    <NonSerialized()>
    Dim CheckedTradingTerms As Boolean = False

    <NonSerialized()>
    Dim UseUniversalPartsRelatedGroup As Boolean = False

    <NonSerialized()>
    Dim DisplayCityAndStreetInBoxUser As Boolean = False

    <NonSerialized()>
    Dim ShowEETMessageInFooter As Boolean = False


    <NonSerialized()>
    Dim ShowRegistrationCAPTCHA As Boolean = False


    <NonSerialized()>
    Dim HideBasketPDFExport As Boolean = False

    <NonSerialized()>
    Dim EnableBlueStateForTomorowDeliveryTime As Boolean = False

    <NonSerialized()>
    Dim EnableShowTypePriceVat As Boolean = False
    ''' <summary>
    ''' Integer kept as given by SetDefaultShowTypePriceVat, with no range check.
    ''' </summary>
    <NonSerialized()>
    Dim DefaultShowTypePriceVat As Integer = 0
    ''' <summary>
    ''' A Boolean, although SetEnableShowSettingPriceFilter takes an Integer and maps it.
    ''' </summary>
    <NonSerialized()>
    Dim EnableShowSettingPriceFilter As Boolean = False
    ''' <summary>
    ''' Integer, 0 by default, stored as given.
    ''' </summary>
    <NonSerialized()>
    Dim DefaultSettingPriceFilter As Integer = 0
    <NonSerialized()>
    Dim ShowUserInTitle As Boolean = False

    ''' <summary>
    ''' Text stored as given, and empty by default.
    ''' </summary>
    <NonSerialized()>
    Dim HideOtherStocksForCountry As String = ""

    ''' <summary>
    ''' Page size starts at 50. It is NonSerialized, so a deserialized instance reads 0 until it is
    ''' set again.
    ''' </summary>
    <NonSerialized()>
    Dim CountItemForPageUserChange As Integer = 50

    ''' <summary>
    ''' True on a new instance. Paired with SetEnabledShowPricesForWorkshop and
    ''' GetEnabledShowPricesForWorkshop, whose names differ from the field's.
    ''' </summary>
    <NonSerialized()>
    Dim ShowPricesForWorkshop As Boolean = True


    ''' <summary>
    ''' Each instance gets its own list, not a shared one.
    ''' </summary>
    Public Property DeliveryTimes2Supplier As RALMETEC.DeliveryTimesList = New RALMETEC.DeliveryTimesList()
    ''' <summary>
    ''' Branch list, separate from the supplier list above.
    ''' </summary>
    Public Property DeliveryTimes2Branch As RALMETEC.DeliveryTimesList = New RALMETEC.DeliveryTimesList()

    ''' <summary>
    ''' The basket and order switches from here are auto-properties, True by default and serialized
    ''' through their hidden backing fields.
    ''' </summary>
    Public Property Basket_ShowAddItem As Boolean = True
    Public Property Basket_ShowImportItems As Boolean = True

    Public Property Order_ShowOrderType As Boolean = True
    Public Property Order_ShowNotOnStock As Boolean = True
    Public Property Order_ShowStock As Boolean = True
    Public Property Order_ShowDelivery As Boolean = True

    ''' <summary>
    ''' Reached through GetPausedItems and SetPausedItems.
    ''' </summary>
    <NonSerialized()>
    Dim _PausedItems As Boolean = False

    Public Property ShowTecDocMarks As Boolean = False
    Public Property ShowTecDocParams As Boolean = False

    ''' <summary>
    ''' Empty by default and stored as given.
    ''' </summary>
    Public Property ShopUrl As String = String.Empty

    ''' <summary>
    ''' Kept sorted by key. Add with an existing key throws ArgumentException, while the indexer
    ''' overwrites.
    ''' </summary>
    Public Property Distributor2ReturnDays As SortedList(Of Integer, Integer) = New SortedList(Of Integer, Integer)

    ''' <summary>
    ''' False by default, and serialized through its backing field.
    ''' </summary>
    Public Property SplitOrderItems As Boolean = False

    ''' <summary>
    ''' A new object is created for each instance.
    ''' </summary>
    Public Property PrevodyDaniPartneru As PrevodyDaniPartneru = New PrevodyDaniPartneru()

    Public Property Slogan As String = ""

    Public Property ZpetneListy_BlokovatOdkup As Boolean = False

    ''' <summary>
    ''' Six logo strings, empty by default and serialized through their backing fields.
    ''' </summary>
    Public Property LogoAdditional1 As String = String.Empty
    Public Property LogoAdditional1Tooltip As String = String.Empty
    Public Property LogoAdditional1Link As String = String.Empty
    Public Property LogoAdditional2 As String = String.Empty
    Public Property LogoAdditional2Tooltip As String = String.Empty
    Public Property LogoAdditional2Link As String = String.Empty

    ''' <summary>
    ''' The script and code strings from here to GoogleAnalyticsScript are auto-properties, empty by
    ''' default and serialized.
    ''' </summary>
    Public Property SklikConversionCodeBeforeOrderv2 As String = String.Empty
    Public Property SklikConversionCodeBeforeOrder As String = String.Empty
    Public Property SklikRetargetingID As String = String.Empty
    Public Property ZboziConversionCode As String = String.Empty
    Public Property GoogleTagManagerScript As String = String.Empty
    Public Property GoogleAnalyticsScript As String = String.Empty

    Public Property ShowMOCInSmallCart As Boolean = False

    Public Function GetPausedItems() As Boolean
        Return _PausedItems
    End Function


    Public Sub SetPausedItems(value As Boolean)
        _PausedItems = value
    End Sub

    ''' <summary>
    ''' Converts the boxed Object field to Boolean on read.
    ''' </summary>
    Public Function getEnforceOrderConfirmTradingTerms() As Boolean
        Return _EnforceOrderConfirmTradingTerms
    End Function

    ''' <summary>
    ''' Boxes the Boolean into the Object field, so the getter's conversion succeeds for values
    ''' written here.
    ''' </summary>
    Public Sub setEnforceOrderConfirmTradingTerms(value As Boolean)
        _EnforceOrderConfirmTradingTerms = value
    End Sub

    ''' <summary>
    ''' Stores any DetailMainSelectedTabID value without a check.
    ''' </summary>
    Public Sub setDefaultSelectedTabProductDetail(i As InterfaceDefinition.Enums.DetailMainSelectedTabID)
        _DefaultSelectedTabProductDetail = i
    End Sub

    Public Function getDefaultSelectedTabProductDetail() As InterfaceDefinition.Enums.DetailMainSelectedTabID
        Return _DefaultSelectedTabProductDetail
    End Function

    Public Sub setDefaultSelectedTabProductGrid(i As InterfaceDefinition.Enums.DetailMainSelectedTabID)
        ' Accepts any value, including -1 cast into the enum.
        _DefaultSelectedTabProductGrid = i
    End Sub

    Public Function getDefaultSelectedTabProductGrid() As InterfaceDefinition.Enums.DetailMainSelectedTabID
        Return _DefaultSelectedTabProductGrid
    End Function


    ''' <summary>
    ''' Getter of the serialized _OrderShowStockInSetting. The matching setter is
    ''' setVisibleOrderShowStockInSetting.
    ''' </summary>
    Public Function getVisibleOrderShowStockInSetting() As Boolean
        Return _OrderShowStockInSetting
    End Function

    Public Function getVisibleOrderShowDeliverInSetting() As Boolean
        Return _OrderShowDeliverInSetting
    End Function

    Public Function getVisibleOrderShowNotOnStockInSetting() As Boolean
        Return _OrderShowNotOnStockInSetting
    End Function

    Public Sub setVisibleOrderShowStockInSetting(ByVal value As Boolean)
        _OrderShowStockInSetting = value
    End Sub

    Public Sub setVisibleOrderShowDeliverInSetting(ByVal value As Boolean)
        _OrderShowDeliverInSetting = value
    End Sub

    Public Sub setVisibleOrderShowNotOnStockInSetting(ByVal value As Boolean)
        _OrderShowNotOnStockInSetting = value
    End Sub

    ''' <summary>
    ''' Serialized flag. _ShowNoteInOrder is a separate order-note switch.
    ''' </summary>
    Public Function getHideOrderNote() As Boolean
        Return _HideOrderNote
    End Function

    Public Sub setHideOrderNote(ByVal value As Boolean)
        _HideOrderNote = value
    End Sub

    Public Function getDisableDeliveryNoteAsPayment() As Boolean
        Return _DisableDeliveryNoteAsPayment
    End Function

    Public Sub setDisableDeliveryNoteAsPayment(ByVal value As Boolean)
        _DisableDeliveryNoteAsPayment = value
    End Sub

    Public Function getGoogleRemarketingScript() As String
        Return _GoogleRemarketingScript
    End Function

    ''' <summary>
    ''' Stores the script text unchanged, with no escaping or check here.
    ''' </summary>
    Public Sub setGoogleRemarketingScript(ByVal value As String)
        _GoogleRemarketingScript = value
    End Sub

    Public Function getGoogleConversionScript() As String
        Return _GoogleConversionScript
    End Function

    ''' <summary>
    ''' Stored in a NonSerialized field, so it is lost on a round trip, while the value from
    ''' setGoogleRemarketingScript is kept.
    ''' </summary>
    Public Sub setGoogleConversionScript(ByVal value As String)
        _GoogleConversionScript = value
    End Sub

    Public Function getHeurekaConversionKey() As String
        Return _HeurekaConversionKey
    End Function

    ''' <summary>
    ''' Stores the key as given.
    ''' </summary>
    Public Sub setHeurekaConversionKey(ByVal value As String)
        _HeurekaConversionKey = value
    End Sub

    Public Function getCustomLaximoProductMessage() As String
        Return _CustomLaximoProductMessage
    End Function

    Public Sub setCustomLaximoProductMessage(ByVal value As String)
        _CustomLaximoProductMessage = value
    End Sub

    ''' <summary>
    ''' With None the whole stored root element is returned. If no valid XML was stored the field is
    ''' Nothing, and every call returns Nothing; with a type given, the exception from SelectNodes
    ''' lands in the catch.
    ''' </summary>
    Public Function getXmlFeedProperties(Optional XmlFeedType As Enums.XmlFeedType = Enums.XmlFeedType.None) As XmlNode
        ' The Try covers both paths. With None the field is returned at once, and nothing on that
        ' path can throw.
        Try
            ' ToString yields the member's name, so the property's type attribute must spell it
            ' exactly, and XPath compares case-sensitively. For a feed type named Abc the path
            ' becomes /properties/property[@type='Abc'].
            If XmlFeedType <> Enums.XmlFeedType.None Then
                ' The path is absolute, so it is evaluated from the document root even though the
                ' stored node is the root element; that root must be named properties. The first
                ' matching property wins. With no match, nodes(0) gives Nothing, not the whole
                ' tree.
                Dim nodes As XmlNodeList = _XmlFeedProperties.SelectNodes("/properties/property[@type='" & XmlFeedType.ToString() & "']")
                Dim node As XmlNode = nodes(0)
                Return node
            End If
            ' Returns the stored node itself, so a caller that edits it changes the settings held
            ' here.
            Return _XmlFeedProperties
        Catch ex As Exception
            Return _XmlFeedProperties
        End Try
    End Function

    Public Sub setXmlFeedProperties(ByVal value As String)
        Try
            ' A new document is made on each call, so earlier content is never merged with the new
            ' text.
            Dim doc As XmlDocument = New XmlDocument()
            ' LoadXml throws on malformed or empty text. The catch then sets the field to Nothing,
            ' so a bad value also drops the previously stored one.
            doc.LoadXml(value)
            ' Only the root element is kept. It still belongs to its XmlDocument, which stays
            ' reachable through OwnerDocument.
            _XmlFeedProperties = doc.DocumentElement()
        Catch ex As Exception
            _XmlFeedProperties = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Serialized flag, returned as stored.
    ''' </summary>
    Public Function getUseToleranceDaysLimitWhenInDebt() As Boolean
        Return _UseToleranceDaysLimitWhenInDebt
    End Function

    Public Sub setUseToleranceDaysLimitWhenInDebt(value As Boolean)
        _UseToleranceDaysLimitWhenInDebt = value
    End Sub

    Public Function getHideRegisterConfirmLinkInEmail() As Boolean
        Return HideRegisterConfirmLinkInEmail
    End Function

    Public Sub setHideRegisterConfirmLinkInEmail(value As Boolean)
        HideRegisterConfirmLinkInEmail = value
    End Sub

    Public Function getSuggestedItemBeforeAddingToCart() As Boolean
        Return SuggestedItemBeforeAddingToCart
    End Function

    Public Sub setSuggestedItemBeforeAddingToCart(value As Boolean)
        SuggestedItemBeforeAddingToCart = value
    End Sub

    Public Function getLockedInvoicesOnly() As Boolean
        Return LockedInvoicesOnly
    End Function

    Public Sub setLockedInvoicesOnly(value As Boolean)
        LockedInvoicesOnly = value
    End Sub

    Public Function getParseDeliveryInfoInNote() As Boolean
        Return ParseDeliveryInfoInNote
    End Function

    Public Sub setParseDeliveryInfoInNote(value As Boolean)
        ParseDeliveryInfoInNote = value
    End Sub

    ''' <summary>
    ''' An empty code returns the whole stored element. The field is NonSerialized, so after a round
    ''' trip every call returns Nothing.
    ''' </summary>
    Public Function getCustomAfterRegistrationEmail(Optional LanguageCode As String = "") As XmlNode
        ' Same structure as getXmlFeedProperties, with the language code in place of the feed
        ' type.
        Try
            ' VB string comparison treats Nothing as equal to the empty string, so LanguageCode =
            ' Nothing also takes the whole-element path. Codes match exactly and case-sensitively:
            ' "CZ" does not find lang='cz'.
            If LanguageCode <> String.Empty Then
                ' LanguageCode is placed inside single quotes in the XPath. A code containing an
                ' apostrophe makes the expression invalid, and the catch then returns the whole
                ' messages element instead of one message. The path is absolute, so the root must
                ' be messages, and an unknown language gives Nothing.
                Dim nodes As XmlNodeList = CustomAfterRegistrationEmail.SelectNodes("/messages/message[@lang='" & LanguageCode & "']")
                Dim node As XmlNode = nodes(0)
                Return node
            End If
            Return CustomAfterRegistrationEmail
        Catch ex As Exception
            Return CustomAfterRegistrationEmail
        End Try
    End Function


    ''' <summary>
    ''' Declared as a Function with no return type and no Return, so it yields Nothing as Object on
    ''' every path. Whether the text was accepted shows only in what getCustomAfterRegistrationEmail
    ''' returns afterwards.
    ''' </summary>
    Public Function setCustomAfterRegistrationEmail(ByVal value As String)
        Try
            Dim doc As XmlDocument = New XmlDocument()
            ' Malformed or empty text sets the stored template to Nothing, dropping any earlier
            ' one.
            doc.LoadXml(value)
            ' Only the root element is kept, so the getter's absolute path needs messages to be
            ' that root.
            CustomAfterRegistrationEmail = doc.DocumentElement()
        Catch ex As Exception
            CustomAfterRegistrationEmail = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the serialized script text as stored.
    ''' </summary>
    Public Function getFacebookPixelScript() As String
        Return _FacebookPixelScript
    End Function

    Public Sub setFacebookPixelScript(ByVal value As String)
        _FacebookPixelScript = value
    End Sub

    Public Function getIsCountryRequired() As Boolean
        Return _isCountryRequired
    End Function

    Public Sub setIsCountryRequired(ByVal value As Boolean)
        _isCountryRequired = value
    End Sub

    ''' <summary>
    ''' Serialized flag, returned as stored.
    ''' </summary>
    Public Function getIsBasketSumWithVAT() As Boolean
        Return _isBasketSumWithVAT
    End Function

    Public Sub setIsBasketSumWithVAT(ByVal value As Boolean)
        _isBasketSumWithVAT = value
    End Sub

    Public Function getIsDeliveryNotesInvoiceStatusRequired() As Boolean
        Return _IsDeliveryNotesInvoiceStatusRequired
    End Function

    Public Sub setIsDeliveryNotesInvoiceStatusRequired(ByVal value As Boolean)
        _IsDeliveryNotesInvoiceStatusRequired = value
    End Sub

    Public Function getHideWithVATOnOrderPDF() As Boolean
        Return _HideWithVATOnOrderPDF
    End Function

    Public Sub setHideWithVATOnOrderPDF(ByVal value As Boolean)
        _HideWithVATOnOrderPDF = value
    End Sub


    Public Function getHideFavouriteStarButton() As Boolean
        Return _HideFavouriteStarButton
    End Function

    Public Sub setHideFavouriteStarButton(ByVal value As Boolean)
        _HideFavouriteStarButton = value
    End Sub

    ''' <summary>
    ''' The field is serialized and the constructor sets it True, so a new instance returns True.
    ''' </summary>
    Public Function getUseDeliveryTimes() As Boolean
        Return UseDeliveryTimes
    End Function

    Public Sub setUseDeliveryTimes(ByVal value As Boolean)
        UseDeliveryTimes = value
    End Sub

    ''' <summary>
    ''' NonSerialized, so it reads False after a round trip.
    ''' </summary>
    Public Function getCheckedTradingTerms() As Boolean
        Return CheckedTradingTerms
    End Function

    Public Sub setCheckedTradingTerms(value As Boolean)
        Me.CheckedTradingTerms = value
    End Sub

    Public Function GetUseUniversalPartsRelatedGroup() As Boolean
        Return UseUniversalPartsRelatedGroup
    End Function

    Public Sub SetUseUniversalPartsRelatedGroup(ByVal value As Boolean)
        UseUniversalPartsRelatedGroup = value
    End Sub


    ''' <summary>
    ''' Returns -1 on a new instance and 0 after deserialization.
    ''' </summary>
    Public Function GetCustomerRegistrationDefaultWarehouse() As Integer
        Return _CustomerRegistrationDefaultWarehouse
    End Function

    Public Sub SetCustomerRegistrationDefaultWarehouse(ByVal value As Integer)
        _CustomerRegistrationDefaultWarehouse = value
    End Sub


    Public Function GetCustomerRegistrationDefaultPriceLevel() As Integer
        Return _CustomerRegistrationDefaultPriceLevel
    End Function

    Public Sub SetCustomerRegistrationDefaultPriceLevel(ByVal value As Integer)
        _CustomerRegistrationDefaultPriceLevel = value
    End Sub

    Public Function GetAllowSubUserManagement() As Boolean
        Return AllowSubUserManagement
    End Function

    Public Sub SetAllowSubUserManagement(ByVal value As Boolean)
        AllowSubUserManagement = value
    End Sub

    Public Function GetAllowSubUserMarginManagement() As Boolean
        Return AllowSubUserMarginManagement
    End Function

    Public Sub SetAllowSubUserMarginManagement(ByVal value As Boolean)
        AllowSubUserMarginManagement = value
    End Sub

    ''' <summary>
    ''' Paired with SetInfolistInvoicesHiddenCollumns further down.
    ''' </summary>
    Public Function GetInfolistInvoicesHiddenCollumns() As String
        Return InfolistInvoicesHiddenCollumns
    End Function

    ''' <summary>
    ''' Stored as a Boolean. GetShowSystemReplaces returns its text form.
    ''' </summary>
    Public Sub SetShowSystemReplaces(ByVal value As Boolean)
        ShowSystemReplaces = value
    End Sub

    ''' <summary>
    ''' Returns the flag converted to text, "True" or "False", although the setter takes a Boolean.
    ''' </summary>
    Public Function GetShowSystemReplaces() As String
        Return ShowSystemReplaces
    End Function



    ''' <summary>
    ''' Stored as a Boolean, and read back as text by GetUnpackUniversalGroupTitleOnClick.
    ''' </summary>
    Public Sub SetUnpackUniversalGroupTitleOnClick(value As Boolean)
        UnpackUniversalGroupTitleOnClick = value
    End Sub

    ''' <summary>
    ''' Returns "True" or "False" as text, converted from the Boolean field.
    ''' </summary>
    Public Function GetUnpackUniversalGroupTitleOnClick() As String
        Return UnpackUniversalGroupTitleOnClick
    End Function



    ''' <summary>
    ''' Stored as a Boolean, and read back as text.
    ''' </summary>
    Public Sub SetShowProductsUnderUniCategories(ByVal value As Boolean)
        ShowProductsUnderUniCategories = value
    End Sub

    ''' <summary>
    ''' Returns "True" or "False" as text, converted from the Boolean field.
    ''' </summary>
    Public Function GetShowProductsUnderUniCategories() As String
        Return ShowProductsUnderUniCategories
    End Function


    Public Sub SetHideFooterTecDocText(ByVal value As Boolean)
        HideFooterTecDocText = value
    End Sub

    ''' <summary>
    ''' Unlike its neighbours above, this getter returns a Boolean.
    ''' </summary>
    Public Function GetHideFooterTecDocText() As Boolean
        Return HideFooterTecDocText
    End Function

    Public Sub SetShowDistributedStocksInDeliveryTimesPopup(ByVal value As Boolean)
        ShowDistributedStocksInDeliveryTimesPopup = value
    End Sub

    Public Function GetShowDistributedStocksInDeliveryTimesPopup() As Boolean
        Return ShowDistributedStocksInDeliveryTimesPopup
    End Function

    Public Sub SetHideReplacements(value As Boolean)
        HideReplacements = value
    End Sub

    Public Function GetHideReplacements() As Boolean
        Return HideReplacements
    End Function


    Public Sub SetHideSuppliers(value As Boolean)
        HideSuppliers = value
    End Sub

    Public Function GetHideSuppliers() As Boolean
        Return HideSuppliers
    End Function

    Public Sub SetHideTecDocPanelInDirectSearch(value As Boolean)
        HideTecDocPanelInDirectSearch = value
    End Sub

    Public Function GetHideTecDocPanelInDirectSearch() As Boolean
        Return HideTecDocPanelInDirectSearch
    End Function

    ''' <summary>
    ''' Clears the existing list and fills it again from the given value.
    ''' </summary>
    Public Sub SetBasketImportTypes(value As String)
        ' When the list already exists, the same list object is reused, so a list returned earlier
        ' by GetBasketImportTypes sees the new contents.
        If BasketImportTypes Is Nothing Then
            BasketImportTypes = New List(Of Enums.EshopBasketImportType)
        Else
            BasketImportTypes.Clear()
        End If
        ' Null or empty input yields the five default import formats. Input whose parts are all
        ' rejected leaves the list empty instead of falling back to the defaults. For example,
        ' "a;;b" adds nothing.
        If String.IsNullOrEmpty(value) Then
            ' The five defaults are added in this fixed order.
            BasketImportTypes.Add(Enums.EshopBasketImportType.Semicolon_CodeAmount)
            BasketImportTypes.Add(Enums.EshopBasketImportType.Semicolon_CodeManufacturerAmount)
            BasketImportTypes.Add(Enums.EshopBasketImportType.Tabulator_CodeAmount)
            BasketImportTypes.Add(Enums.EshopBasketImportType.Semicolon_IndexPrefixAmount)
            BasketImportTypes.Add(Enums.EshopBasketImportType.Semicolon_EANAmount)
        Else
            ' Split keeps empty parts: "1;;3" gives "1", "" and "3", and the empty part fails
            ' IsNumeric. Duplicates are not removed, so "1;1" adds the same type twice if 1 is
            ' defined.
            Dim Types() As String = value.Split(";"c)
            For Each Type As String In Types
                ' Each part must be numeric and match a defined member; anything else is skipped
                ' silently. IsNumeric also accepts text such as "2.5" or " 3", and CInt then
                ' rounds half to even, so "2.5" is taken as 2. A numeric part beyond the Integer
                ' range passes IsNumeric and makes CInt throw OverflowException out of this
                ' method.
                If IsNumeric(Type) AndAlso System.Enum.IsDefined(GetType(Enums.EshopBasketImportType), CInt(Type)) Then
                    ' CInt runs a second time here, and the Integer is converted to the enum on
                    ' Add.
                    BasketImportTypes.Add(CInt(Type))
                End If
            Next
        End If
    End Sub

    Public Function GetBasketImportTypes() As List(Of Enums.EshopBasketImportType)
        ' The field is NonSerialized, so after deserialization it is Nothing. The first read then
        ' fills it with the defaults.
        If BasketImportTypes Is Nothing Then
            SetBasketImportTypes(String.Empty)
        End If
        ' The stored list itself is returned, not a copy. A caller's changes stay until the next
        ' SetBasketImportTypes.
        Return BasketImportTypes
    End Function

    ''' <summary>
    ''' Script text stored as given.
    ''' </summary>
    Public Sub SetLiveChatScript(value As String)
        LiveChatScript = value
    End Sub

    Public Function GetLiveChatScript() As String
        Return LiveChatScript
    End Function

    Public Sub SetUseCentralStocks(value As Boolean)
        UseCentralStocks = value
    End Sub

    Public Function GetUseCentralStocks() As Boolean
        Return UseCentralStocks
    End Function

    Public Sub SetDisplayCityAndStreetInBoxUser(value As Boolean)
        DisplayCityAndStreetInBoxUser = value
    End Sub

    Public Function GetDisplayCityAndStreetInBoxUser() As Boolean
        Return DisplayCityAndStreetInBoxUser
    End Function

    Public Sub SetShowEETMessageInFooter(value As Boolean)
        ShowEETMessageInFooter = value
    End Sub

    Public Function GetShowEETMessageInFooter() As Boolean
        Return ShowEETMessageInFooter
    End Function


    ''' <summary>
    ''' Separate from _UseCaptcha; each flag has its own pair of methods.
    ''' </summary>
    Public Sub SetShowRegistrationCAPTCHA(value As Boolean)
        ShowRegistrationCAPTCHA = value
    End Sub

    Public Function GetShowRegistrationCAPTCHA() As Boolean
        Return ShowRegistrationCAPTCHA
    End Function

    Public Sub SetEnableBlueStateForTomorowDeliveryTime(value As Boolean)
        EnableBlueStateForTomorowDeliveryTime = value
    End Sub

    Public Function GetEnableBlueStateForTomorowDeliveryTime() As Boolean
        Return EnableBlueStateForTomorowDeliveryTime
    End Function

    Public Sub SetHideBasketPDFExport(value As String)
        ' CBool on text accepts "True"/"False" and numeric text ("0" is False, other numbers
        ' True). Empty or other text throws InvalidCastException and leaves the flag unchanged.
        HideBasketPDFExport = CBool(value)
    End Sub

    Public Function GetHideBasketPDFExport() As Boolean
        Return HideBasketPDFExport
    End Function

    ''' <summary>
    ''' Stores the text unchanged. The getter is GetInfolistInvoicesHiddenCollumns above.
    ''' </summary>
    Public Sub SetInfolistInvoicesHiddenCollumns(value As String)
        InfolistInvoicesHiddenCollumns = value
    End Sub

    Public Function GetHighlightOverdueInvoices() As Boolean
        Return HighlightOverdueInvoices
    End Function

    Public Sub SetHighlightOverdueInvoices(value As Boolean)
        HighlightOverdueInvoices = value
    End Sub

    Public Function GetShowCustomLinks() As Boolean
        Return ShowCustomLinks
    End Function

    Public Sub SetShowCustomLinks(value As Boolean)
        ShowCustomLinks = value
    End Sub

    Public Function GetViewReplacesInPartsTD() As Boolean
        Return ViewReplacesInPartsTD
    End Function

    Public Sub SetViewReplacesInPartsTD(value As Boolean)
        ViewReplacesInPartsTD = value
    End Sub

    Public Function GetHideLaximoOENumbersToNonBussinesCustomers() As Boolean
        Return HideLaximoOENumbersToNonBussinesCustomers
    End Function

    Public Sub SetHideLaximoOENumbersToNonBussinesCustomers(value As Boolean)
        HideLaximoOENumbersToNonBussinesCustomers = value
    End Sub

    Public Function GetHideOrderConfirmEmail() As Boolean
        Return HideOrderConfirmEmail
    End Function

    Public Sub SetHideOrderConfirmEmail(value As Boolean)
        HideOrderConfirmEmail = value
    End Sub

    Public Function GetSendOrderConfirmEmail() As Boolean
        Return SendOrderConfirmEmail
    End Function

    Public Sub SetSendOrderConfirmEmail(value As Boolean)
        SendOrderConfirmEmail = value
    End Sub

    Public Function GetEnabledCheckedCompany() As Boolean
        Return EnabledCheckedCompany
    End Function

    Public Sub SetEnabledCheckedCompany(ByVal value As Boolean)
        EnabledCheckedCompany = value
    End Sub

    Public Sub SetIpFtpImageFolder(ByVal value As String)
        IpFtpImageFolder = value
    End Sub

    Public Function GetIpFtpImageFolder() As String
        Return IpFtpImageFolder
    End Function

    Public Sub SetShowDueDate(value As Boolean)
        ShowDueDate = value
    End Sub

    Public Function GetShowDueDate() As Boolean
        Return ShowDueDate
    End Function


    Public Sub SetEnableShowTypePriceVat(ByVal value As Boolean)
        EnableShowTypePriceVat = value
    End Sub

    Public Function GetEnableShowTypePriceVat() As Boolean
        Return EnableShowTypePriceVat
    End Function

    Public Sub SetDefaultShowTypePriceVat(ByVal value As Integer)
        DefaultShowTypePriceVat = value
    End Sub

    Public Function GetDefaultShowTypePriceVat() As Integer
        Return DefaultShowTypePriceVat
    End Function


    ''' <summary>
    ''' True whenever SetEnableShowSettingPriceFilter last received a non-zero integer.
    ''' </summary>
    Public Function GetEnableShowSettingPriceFilter() As Boolean
        Return EnableShowSettingPriceFilter
    End Function

    Public Sub SetHideOtherStocksForCountry(value As String)
        HideOtherStocksForCountry = value
    End Sub

    Public Function GetHideOtherStocksForCountry() As String
        Return HideOtherStocksForCountry
    End Function

    Public Sub SetEnableShowSettingPriceFilter(ByVal value As Integer)
        ' Any non-zero integer enables the filter; only 0 disables it.
        EnableShowSettingPriceFilter = If(value = 0, False, True)
    End Sub

    ''' <summary>
    ''' Returns 0 until SetDefaultSettingPriceFilter runs.
    ''' </summary>
    Public Function GetDefaultSettingPriceFilter() As Integer
        Return DefaultSettingPriceFilter
    End Function

    Public Sub SetEshopMode(value As Integer)
        ' There is no range check: an integer with no matching member is stored as is.
        EshopMode = CType(value, Enums.EshopMode)
    End Sub

    ''' <summary>
    ''' May hold a value with no member, since SetEshopMode casts without a check.
    ''' </summary>
    Public Function GetEshopMode() As Enums.EshopMode
        Return EshopMode
    End Function

    Public Sub SetEshopIDReloader(ByVal value As Integer)
        EshopIDReloader = value
    End Sub

    ''' <summary>
    ''' Reads the value set by SetEshopIDReloader.
    ''' </summary>
    Public Function GetIDReloader() As Integer
        Return EshopIDReloader
    End Function

    ''' <summary>
    ''' Stores the text, and Nothing is accepted.
    ''' </summary>
    Public Sub SetDescritpion(value As String)
        Description = value
    End Sub

    ''' <summary>
    ''' Pairs with SetDescritpion. The field starts as Nothing, not empty.
    ''' </summary>
    Public Function GetDescritpion() As String
        Return Description
    End Function

#Region "Popisek stránky po dokončení"

    <NonSerialized()>
    Dim ThankYouPageDescription As String

    ''' <summary>
    ''' Stores the text as given, Nothing included.
    ''' </summary>
    Public Sub SetThankYouPageDescription(value As String)
        ThankYouPageDescription = value
    End Sub
    ''' <summary>
    ''' Returns Nothing until a value is set.
    ''' </summary>
    Public Function GetThankYouPageDescription() As String
        Return ThankYouPageDescription
    End Function

#End Region

    ''' <summary>
    ''' The matching getter is GetDefaultSettingPriceFilter above.
    ''' </summary>
    Public Sub SetDefaultSettingPriceFilter(ByVal value As Integer)
        DefaultSettingPriceFilter = value
    End Sub


    Public Sub SetShowUserInTitle(value As Boolean)
        ShowUserInTitle = value
    End Sub

    Public Function GetShowUserInTitle() As Boolean
        Return ShowUserInTitle
    End Function


#Region "Kontrola ičo ve 2.kroku objednávky povolena/zakázána"

    ''' <summary>
    ''' Returns True on a new instance.
    ''' </summary>
    Public Function GetEnabledCheckedCompanyNextStep() As Boolean
        Return EnabledCheckedCompanyNextStep
    End Function

    Public Sub SetEnabledCheckedCompanyNextStep(ByVal value As Boolean)
        EnabledCheckedCompanyNextStep = value
    End Sub

#End Region


    Public Function GetDisplayICInPersonalRegisterForm() As Boolean
        Return DisplayICInPersonalRegisterForm
    End Function

    Public Sub SetDisplayICInPersonalRegisterForm(value As Boolean)
        DisplayICInPersonalRegisterForm = value
    End Sub

    Public Function GetSentInOrder() As Boolean
        Return SentInOrder
    End Function

    Public Sub SetSentInOrder(value As Boolean)
        SentInOrder = value
    End Sub

#Region "zobrazení popupu výběru skupiny po přihlášení"

    Public Function GetShowAfterLoginGroupPopup() As Boolean
        Return ShowAfterLoginGroupPopup
    End Function

    Public Sub SetShowAfterLoginGroupPopup(value As Boolean)
        ShowAfterLoginGroupPopup = value
    End Sub

#End Region


    ''' <summary>
    ''' Returns None until a setter runs.
    ''' </summary>
    Public Function GetReturnItemsRightsGlobal() As RALMETEC.ZpetneListy.Enums.Rights
        Return ReturnItemsRightsGlobal
    End Function

    Public Sub SetReturnItemsRightsGlobal(ByVal value As RALMETEC.ZpetneListy.Enums.Rights)
        ReturnItemsRightsGlobal = value
    End Sub

#Region "Better appl orders"

    Public Sub SetEnabledBetterApplOrders(ByVal value As Boolean)
        enabledBetterApplOrders = value
    End Sub

    Public Function GetEnabledBetterApplOrders() As Boolean
        Return enabledBetterApplOrders
    End Function

#End Region

#Region "možnost povolit skrytí cen pro vybrané uživatele"
    ''' <summary>
    ''' The method names speak of EnabledShowPricesForWorkshop, but the field is
    ''' ShowPricesForWorkshop, which is True by default.
    ''' </summary>
    Public Sub SetEnabledShowPricesForWorkshop(ByVal value As Boolean)
        ShowPricesForWorkshop = value
    End Sub

    Public Function GetEnabledShowPricesForWorkshop() As Boolean
        Return ShowPricesForWorkshop
    End Function

#End Region


    ''' <summary>
    ''' Sets the flag kept in the time-synchronisation region. It does not touch the offset.
    ''' </summary>
    Public Sub SetCustomDeliveryTime(value As Boolean)
        _customDeliveryTime = value
    End Sub

    Public Function GetCustomDeliveryTime() As Boolean
        Return _customDeliveryTime
    End Function

#Region "Translate of stock"
    Public Sub SetEnableTranslateOfStock(value As Boolean)
        _enableTranslateOfStock = value
    End Sub

    Public Function GetEnableTranslateOfStock() As Boolean
        Return _enableTranslateOfStock
    End Function
#End Region

#Region "Captcha"
    Public Sub SetUseCaptcha(value As Boolean)
        _UseCaptcha = value
    End Sub

    Public Function GetUseCaptcha() As Boolean
        Return _UseCaptcha
    End Function

    ''' <summary>
    ''' Stores the text unchanged.
    ''' </summary>
    Public Sub SetV9Button(value As String)
        _V9Button = value
    End Sub

    Public Function GetV9Button() As String
        Return _V9Button
    End Function

#End Region

#Region "GDPR"
    Public Sub SetGDPRInRegistration(value As Boolean)
        _GDPRInRegistration = value
    End Sub

    Public Function GetGDPRInRegistration() As Boolean
        Return _GDPRInRegistration
    End Function
#End Region

    Public Sub SetShowNoteInOrder(value As Boolean)
        _ShowNoteInOrder = value
    End Sub

    Public Function GetShowNoteInOrder() As Boolean
        Return _ShowNoteInOrder
    End Function

#Region "Vlastni text potvrzení v konci objednávky"

    Public Sub SetOrderCustomConfirmation(value As String)
        _OrderCustomConfirmation = value
    End Sub

    Public Function GetOrderCustomConfirmation() As String
        Return _OrderCustomConfirmation
    End Function

#End Region

#Region "Hlavní střediso"
    ''' <summary>
    ''' Independent of GLOBAL_IDStredisko; setting one leaves the other as it was.
    ''' </summary>
    Public Sub SetDefaultIdStredisko(value As Integer)
        _DefaultIdStredisko = value
    End Sub

    Public Function GetDefaultIdStredisko() As Integer
        Return _DefaultIdStredisko
    End Function

    Public Sub SetHideNoteInDeliveryNote(value As Boolean)
        _HideNoteInDeliveryNote = value
    End Sub

    Public Function GetHideNoteInDeliveryNote() As Boolean
        Return _HideNoteInDeliveryNote
    End Function

    ''' <summary>
    ''' The value is read back through GetNameMainWarehouse.
    ''' </summary>
    Public Sub SetSubMainWarehouse(value As String)
        _subMainWarehouse = value
    End Sub

    ''' <summary>
    ''' Reads the value set by SetSubMainWarehouse; the names differ but the field is the same.
    ''' </summary>
    Public Function GetNameMainWarehouse() As String
        Return _subMainWarehouse
    End Function
#End Region

#Region "Select workshop in order with realize items between workshops"
    Public Sub SetShowWorkshopSelectInOrder(value As Boolean)
        _ShowWorkshopSelectInOrder = value
    End Sub

    Public Function GetShowWorkshopSelectInOrder() As Boolean
        Return _ShowWorkshopSelectInOrder
    End Function
#End Region

#Region "Automaticke vyplnovani confirm emailu pri registraci"
    Public Sub SetAutomaticFillRegistrationOrderConfirmEmail(value As Boolean)
        _AutomaticFillRegistrationOrderConfirmEmail = value
    End Sub

    Public Function GetAutomaticFillRegistrationOrderConfirmEmail() As Boolean
        Return _AutomaticFillRegistrationOrderConfirmEmail
    End Function
#End Region

#Region "zámek cenového levelu pro pobočku"
    Public Sub SetEshopPriceLevelBranch(ByVal value As Integer)
        _EshopPriceLevelBranch = value
    End Sub

    Public Function GetEshopPriceLevelBranch() As Integer
        Return _EshopPriceLevelBranch
    End Function
#End Region

#Region "Laximo parametry"

    Public Sub SetLaximoAuth(value As String)
        _LaximoAuth = value
    End Sub

    Public Function GetLaximoAuth() As String
        Return _LaximoAuth
    End Function

    Public Sub SetLaximoLogin(value As String)
        _LaximoLogin = value
    End Sub

    ''' <summary>
    ''' Stores the text as given, without checking its form.
    ''' </summary>
    Public Sub SetLaximoWsNewUrl(value As String)
        _LaximoWsNewUrl = value
    End Sub

    Public Function GetLaximoWsNewUrl() As String
        Return _LaximoWsNewUrl
    End Function

    Public Function GetLaximoLogin() As String
        Return _LaximoLogin
    End Function

    Public Sub SetLaximoPassword(value As String)
        _LaximoPassword = value
    End Sub

    Public Function GetLaximoPassword() As String
        Return _LaximoPassword
    End Function

#End Region

#Region "GDPR"

    Public Sub SetGDPRinOrder(value As Boolean)
        _GDPRinOrder = value
    End Sub

    Public Function GetGDPRinOrder() As Boolean
        Return _GDPRinOrder
    End Function

#End Region

    Public Sub SetCustomStockTranslate(value As Boolean)
        _CustomStockTranslate = value
    End Sub

    Public Function GetCustomStockTranslate() As Boolean
        Return _CustomStockTranslate
    End Function

    Public Sub SetCustomHeaderStockTranslate(value As Boolean)
        _CustomHeaderStockTranslate = value
    End Sub

    Public Function GetCustomHeaderStockTranslate() As Boolean
        Return _CustomHeaderStockTranslate
    End Function

    Public Sub SetTypeOfPriceInOrder(value As Enums.TypeOfPriceInOrder)
        _orderPriceType = value
    End Sub

    Public Function GetTypeOfPriceInOrder() As Enums.TypeOfPriceInOrder
        Return _orderPriceType
    End Function

    ''' <summary>
    ''' Accepts any integer, including 0 or negative values.
    ''' </summary>
    Public Sub SetCountItemForPageUserChange(value As Integer)
        CountItemForPageUserChange = value
    End Sub

    Public Function GetCountItemForPageUserChange() As Integer
        Return CountItemForPageUserChange
    End Function

#Region "Property"

    ''' <summary>
    ''' The constructor writes _NA through this property. Any GlobalSettingLoadResponse value, or a
    ''' cast integer, may be stored.
    ''' </summary>
    Public Property LoadingReponse() As GlobalSettingLoadResponse
        Get
            Return iLoadingReponse
        End Get
        Set(ByVal value As GlobalSettingLoadResponse)
            iLoadingReponse = value
        End Set
    End Property

    ''' <summary>
    ''' Returned untrimmed, so Nothing passes through.
    ''' </summary>
    Public Property LoadingReponseText() As String
        Get
            Return iLoadingReponseText
        End Get
        Set(value As String)
            iLoadingReponseText = value
        End Set
    End Property


    Public Property GLOBAL_EshopName() As String
        Get
            ' Trim is applied on read, not on write, so the stored text keeps its spaces. Setting
            ' Nothing makes this getter throw NullReferenceException. The same holds for the other
            ' trimming getters below.
            Return iGLOBAL_EshopName.Trim
        End Get
        Set(ByVal value As String)
            ' Stored as given. Only the getter trims, so a value of "  Shop  " reads back as
            ' "Shop".
            iGLOBAL_EshopName = value
        End Set
    End Property

    ''' <summary>
    ''' Holds -1 from the constructor until set, and is serialized.
    ''' </summary>
    Public Property GLOBAL_IDProvozovna() As Integer
        Get
            Return iGlobal_IDProvozovna
        End Get
        Set(ByVal value As Integer)
            iGlobal_IDProvozovna = value
        End Set
    End Property

    ''' <summary>
    ''' Holds -1 from the constructor, and is separate from _DefaultIdStredisko.
    ''' </summary>
    Public Property GLOBAL_IDStredisko() As Integer
        Get
            Return iGlobal_IDStredisko
        End Get
        Set(ByVal value As Integer)
            iGlobal_IDStredisko = value
        End Set
    End Property

    ''' <summary>
    ''' The five view flags from here are pass-throughs to serialized fields, all False on a new
    ''' instance.
    ''' </summary>
    Public Property GLOBAL_ViewDiscount() As Boolean
        Get
            Return iGlobal_ViewDiscount
        End Get
        Set(ByVal value As Boolean)
            iGlobal_ViewDiscount = value
        End Set
    End Property

    Public Property GLOBAL_ViewInvoices() As Boolean
        Get
            Return iGlobal_ViewInvoices
        End Get
        Set(ByVal value As Boolean)
            iGlobal_ViewInvoices = value
        End Set
    End Property

    Public Property GLOBAL_ViewMechanicItemDetails() As Boolean
        Get
            Return iGlobal_ViewMechanicItemDetails
        End Get
        Set(ByVal value As Boolean)
            iGlobal_ViewMechanicItemDetails = value
        End Set
    End Property

    Public Property GLOBAL_ViewOrders() As Boolean
        Get
            Return iGlobal_ViewOrders
        End Get
        Set(ByVal value As Boolean)
            iGlobal_ViewOrders = value
        End Set
    End Property

    Public Property GLOBAL_ViewSellInfo() As Boolean
        Get
            Return iGlobal_ViewSellInfo
        End Get
        Set(ByVal value As Boolean)
            iGlobal_ViewSellInfo = value
        End Set
    End Property


#Region "Sklad a ceny"

    ''' <summary>
    ''' Returns the stored setting object. Setting Nothing is accepted, and Nothing is then
    ''' returned.
    ''' </summary>
    Public Property StockView() As StockViewSetting
        Get
            Return iStockView
        End Get
        Set(ByVal value As StockViewSetting)
            iStockView = value
        End Set
    End Property

#End Region

#Region "Další funkce"

    ''' <summary>
    ''' The info-section flags from here are plain pass-throughs to serialized fields.
    ''' </summary>
    Public Property InfoSection_BonusSystem() As Boolean
        Get
            Return iInfoSection_BonusSystem
        End Get
        Set(ByVal value As Boolean)
            iInfoSection_BonusSystem = value
        End Set
    End Property

    Public Property InfoSection_Orders_AllowExport_XML() As Boolean
        Get
            Return iInfoSection_Orders_AllowExport_XML
        End Get
        Set(ByVal value As Boolean)
            iInfoSection_Orders_AllowExport_XML = value
        End Set
    End Property

    Public Property InfoSection_Orders_AllowExport_PDF() As Boolean
        Get
            Return iInfoSection_Orders_AllowExport_PDF
        End Get
        Set(ByVal value As Boolean)
            iInfoSection_Orders_AllowExport_PDF = value
        End Set
    End Property

    Public Property InfoSection_Invoices_AllowExport_XML() As Boolean
        Get
            Return iInfoSection_Invoices_AllowExport_XML
        End Get
        Set(ByVal value As Boolean)
            iInfoSection_Invoices_AllowExport_XML = value
        End Set
    End Property

    Public Property InfoSection_Invoices_AllowExport_PDF() As Boolean
        Get
            Return iInfoSection_Invoices_AllowExport_PDF
        End Get
        Set(ByVal value As Boolean)
            iInfoSection_Invoices_AllowExport_PDF = value
        End Set
    End Property

    Public Property InfoSection_Invoices_AllowExport_APM() As Boolean
        Get
            Return iInfoSection_Invoices_AllowExport_APM
        End Get
        Set(ByVal value As Boolean)
            iInfoSection_Invoices_AllowExport_APM = value
        End Set
    End Property

#End Region

#Region "Email"

    ''' <summary>
    ''' Returned untrimmed, unlike SMTPServerLogin and SMTPServerMailFrom.
    ''' </summary>
    Public Property SMTPServer() As String
        Get
            Return iSMTPServer
        End Get
        Set(ByVal value As String)
            iSMTPServer = value
        End Set
    End Property

    Public Property SMTPServerLogin() As String
        Get
            ' Trimmed on read; the value must not be Nothing.
            Return iSMTPServerLogin.Trim
        End Get
        Set(ByVal value As String)
            iSMTPServerLogin = value
        End Set
    End Property

    Public Property SMTPServerMailFrom() As String
        Get
            ' Trimmed on read; the value must not be Nothing.
            Return iSMTPServerMailFrom.Trim
        End Get
        Set(ByVal value As String)
            iSMTPServerMailFrom = value
        End Set
    End Property

    Public Property SMTPServerPass() As String
        Get
            ' Trimmed on every read, so leading or trailing spaces never reach the SMTP login as
            ' part of the password. A Nothing value makes this getter throw
            ' NullReferenceException.
            Return iSMTPServerPass.Trim
        End Get
        Set(ByVal value As String)
            iSMTPServerPass = value
        End Set
    End Property

    ''' <summary>
    ''' 0 until set, and any integer is stored.
    ''' </summary>
    Public Property SMTPServerPort() As Integer
        Get
            Return iSMTPServerPort
        End Get
        Set(ByVal value As Integer)
            iSMTPServerPort = value
        End Set
    End Property

    ''' <summary>
    ''' False by default, and serialized.
    ''' </summary>
    Public Property SMTPUseSSL() As Boolean
        Get
            Return iSMTPUseSSL
        End Get
        Set(ByVal value As Boolean)
            iSMTPUseSSL = value
        End Set
    End Property

#End Region

#Region "TecDoc"

    Public Property TecDocCountry() As String
        Get
            ' Trimmed on read; the value must not be Nothing.
            Return iTecDocCountry.Trim
        End Get
        Set(ByVal value As String)
            iTecDocCountry = value
        End Set
    End Property

    Public Property TecDocCountryGroup() As String
        Get
            ' Trimmed on read like TecDocCountry. The empty default keeps this getter from
            ' throwing on a new instance.
            Return iTecDocCountryGroup.Trim
        End Get
        Set(ByVal value As String)
            iTecDocCountryGroup = value
        End Set
    End Property

    Public Property TecDocLang() As String
        Get
            ' Trimmed on read, and empty on a new instance.
            Return iTecDocLang.Trim
        End Get
        Set(ByVal value As String)
            iTecDocLang = value
        End Set
    End Property

    Public Property TecDocProvider() As String
        Get
            ' Returns "-1" on a new instance. It is trimmed on read, so " 5 " reads back as "5".
            Return iTecDocProvider.Trim
        End Get
        Set(ByVal value As String)
            iTecDocProvider = value
        End Set
    End Property

    ''' <summary>
    ''' Pass-through to iUseTecDoc, which is False until set.
    ''' </summary>
    Public Property UseTecDoc() As Boolean
        Get
            Return iUseTecDoc
        End Get
        Set(ByVal value As Boolean)
            iUseTecDoc = value
        End Set
    End Property

    Public Property PageAfterLogin() As Enums.WebKatalogShowAfterLogin
        Get
            Return iPageAfterLogin
        End Get
        Set(ByVal value As Enums.WebKatalogShowAfterLogin)
            iPageAfterLogin = value
        End Set
    End Property

    Public Property LoginPageShowRegistrationButton() As Boolean
        Get
            Return iLoginPageShowRegistrationButton
        End Get
        Set(ByVal value As Boolean)
            iLoginPageShowRegistrationButton = value
        End Set
    End Property

    Public Property LoginPageShowLostPwdButton() As Boolean
        Get
            Return iLoginPageShowLostPwdButton
        End Get
        Set(ByVal value As Boolean)
            iLoginPageShowLostPwdButton = value
        End Set
    End Property

    Public Property LoginPageShowFreeLoginButton() As Boolean
        Get
            Return iLoginPageShowFreeLoginButton
        End Get
        Set(ByVal value As Boolean)
            iLoginPageShowFreeLoginButton = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the object created with the instance unless it has been replaced.
    ''' </summary>
    Public Property DenniSleva() As RALMETECSetting.DenniSleva
        Get
            Return iDenniSleva
        End Get
        Set(ByVal value As RALMETECSetting.DenniSleva)
            iDenniSleva = value
        End Set
    End Property

    Public Property SearchRequestLimited() As Boolean
        Get
            Return iSearchRequestLimited
        End Get
        Set(ByVal value As Boolean)
            iSearchRequestLimited = value
        End Set
    End Property

    Public Property SearchRequestLimitPermanentBlock() As Boolean
        Get
            Return iSearchRequestLimitPermanentBlock
        End Get
        Set(ByVal value As Boolean)
            iSearchRequestLimitPermanentBlock = value
        End Set
    End Property

    ''' <summary>
    ''' Returns 30 unless set.
    ''' </summary>
    Public Property SearchRequestLimitPerDay() As Integer
        Get
            Return iSearchRequestLimitPerDay
        End Get
        Set(ByVal value As Integer)
            iSearchRequestLimitPerDay = value
        End Set
    End Property

#End Region

#Region "Adresa sídla"

    ''' <summary>
    ''' Not Nothing on a new instance, thanks to the constructor, but the setter may replace it with
    ''' Nothing.
    ''' </summary>
    Public Property AdresaSidla() As RALMETECPartners.Adresa
        Get
            Return iAdresaSidla
        End Get
        Set(ByVal value As RALMETECPartners.Adresa)
            iAdresaSidla = value
        End Set
    End Property

#End Region

#Region "Produkty a ceny"
    Public Property ImagesPath() As String
        Get
            ' Trimmed on read; the value must not be Nothing.
            Return iImagesPath.Trim
        End Get
        Set(ByVal value As String)
            iImagesPath = value
        End Set
    End Property

    Public Property ProviderEmailSend() As Boolean
        Get
            Return iProviderEmailSend
        End Get
        Set(ByVal value As Boolean)
            iProviderEmailSend = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' These three auto-properties are Nothing until set and are returned untrimmed.
    ''' </summary>
    Public Property ClaimFormEmail As String

    Public Property ReturnFormEmail As String

    Public Property EmailError As String

    ''' <summary>
    ''' Separate from ProviderEmailSend; the two are stored independently.
    ''' </summary>
    Public Property ProviderEmailSendByBranch As Boolean = False


    Public Property ProviderEmail() As String
        Get
            ' Trimmed on read; the value must not be Nothing.
            Return iProviderEmail.Trim
        End Get
        Set(ByVal value As String)
            iProviderEmail = value
        End Set
    End Property


#Region "Jazyková nastavení"
    ''' <summary>
    ''' Returns the LanguagesSetting built at field initialization unless it has been replaced.
    ''' Setting Nothing is accepted.
    ''' </summary>
    Public Property LocalizationSetting() As LanguagesSetting
        Get
            Return iLocalizationSetting
        End Get
        Set(value As LanguagesSetting)
            iLocalizationSetting = value
        End Set
    End Property
#End Region

#Region "email provideru při selhání registrace, nevyplnění formu"
    ''' <summary>
    ''' Returned untrimmed, unlike ProviderEmail.
    ''' </summary>
    Public Property ProviderErrorEmail() As String
        Get
            Return iProviderErrorEmail
        End Get
        Set(ByVal value As String)
            iProviderErrorEmail = value
        End Set
    End Property
#End Region


    Public Property AllowStockChangeBeforeOrder() As Boolean
        Get
            Return iAllowStockChangeBeforeOrder
        End Get
        Set(ByVal value As Boolean)
            iAllowStockChangeBeforeOrder = value
        End Set
    End Property

    ''' <summary>
    ''' Holds -1 until set.
    ''' </summary>
    Public Property DefaultTransportID() As Integer
        Get
            Return iDefaultTransportID
        End Get
        Set(ByVal value As Integer)
            iDefaultTransportID = value
        End Set
    End Property

    Public Property DefaultViewAllManu() As Boolean
        Get
            Return iDefaultViewAllManu
        End Get
        Set(ByVal value As Boolean)
            iDefaultViewAllManu = value
        End Set
    End Property


    Public Property DefaultSearchType() As Enums.SearchModeNumbers
        Get
            Return iDefaultSearchType
        End Get
        Set(value As Enums.SearchModeNumbers)
            iDefaultSearchType = value
        End Set
    End Property

    Public Property DefaultSearchTextPosition() As Enums.SearchModeTextPosition
        Get
            Return iDefaultSearchTextPosition
        End Get
        Set(value As Enums.SearchModeTextPosition)
            iDefaultSearchTextPosition = value
        End Set
    End Property

    ''' <summary>
    ''' Returned untrimmed, and separate from _OrderCustomConfirmation.
    ''' </summary>
    Public Property CustomTextOnOrder() As String
        Get
            Return iCustomTextOnOrder
        End Get
        Set(value As String)
            iCustomTextOnOrder = value
        End Set
    End Property


    Public Property ShowStockToNotLoggedUsers() As Enums.StockViewTypes
        Get
            Return iShowStockToNotLoggedUsers
        End Get
        Set(value As Enums.StockViewTypes)
            ' Only ViewNone, NumerTo5, NumberTo10 and ViewAll are kept. Any other value, including
            ' numbers with no member, is stored as SymbolImages.
            If value <> Enums.StockViewTypes.ViewNone And Not value = Enums.StockViewTypes.NumerTo5 And Not value = Enums.StockViewTypes.NumberTo10 And Not value = Enums.StockViewTypes.ViewAll Then
                value = Enums.StockViewTypes.SymbolImages
            End If
            ' Stores the value after the filter. For example, ViewAll is kept as ViewAll, while
            ' any other member outside the four listed, or an unnamed number, becomes
            ' SymbolImages. The tests are joined by And, so all four are evaluated every time.
            iShowStockToNotLoggedUsers = value
        End Set
    End Property

    Public Property AllowBuyToNotLoggedUsers() As Boolean
        Get
            Return iAllowBuyToNotLoggedUsers
        End Get
        Set(value As Boolean)
            iAllowBuyToNotLoggedUsers = value
        End Set
    End Property

    ''' <summary>
    ''' Text stored as given, with no link to LocalizationSetting.
    ''' </summary>
    Public Property TecDocDefaultLanguages() As String
        Get
            Return iTecDocDefaultLanguages
        End Get
        Set(value As String)
            iTecDocDefaultLanguages = value
        End Set
    End Property

    Public Property ExpandMarks() As Boolean
        Get
            Return iExpandMarks
        End Get
        Set(value As Boolean)
            iExpandMarks = value
        End Set
    End Property

    Public Property ShowOrderPwd() As Boolean
        Get
            Return iShowOrderPwd
        End Get
        Set(value As Boolean)
            iShowOrderPwd = value
        End Set
    End Property


    ''' <summary>
    ''' The setter boxes the Boolean into _OrderConfirmTradingTerms, and the getter converts it
    ''' back.
    ''' </summary>
    Public Property OrderConfirmTradingTerms() As Boolean
        Get
            Return _OrderConfirmTradingTerms
        End Get
        Set(value As Boolean)
            _OrderConfirmTradingTerms = value
        End Set
    End Property

    ''' <summary>
    ''' Uses the same boxing as OrderConfirmTradingTerms, starting True.
    ''' </summary>
    Public Property OrderDeliveryAddressEnabled() As Boolean
        Get
            Return _OrderDeliveryAddressEnabled
        End Get
        Set(value As Boolean)
            _OrderDeliveryAddressEnabled = value
        End Set
    End Property

    ''' <summary>
    ''' Boxed like the properties above, starting True.
    ''' </summary>
    Public Property OrderNotAvailableItems() As Boolean
        Get
            Return _OrderNotAvailableItems
        End Get
        Set(value As Boolean)
            _OrderNotAvailableItems = value
        End Set
    End Property

    ''' <summary>
    ''' Boxed like the properties above, starting False.
    ''' </summary>
    Public Property ApsiViceDodavatelu() As Boolean
        Get
            Return _ApsiViceDodavatelu
        End Get
        Set(value As Boolean)
            _ApsiViceDodavatelu = value
        End Set
    End Property

    ''' <summary>
    ''' The Integer is boxed on write and converted back on read; it is -1 on a new instance.
    ''' </summary>
    Public Property ApsiViceDodavateluPartner() As Integer
        Get
            Return _ApsiViceDodavateluPartner
        End Get
        Set(value As Integer)
            _ApsiViceDodavateluPartner = value
        End Set
    End Property

    ''' <summary>
    ''' Returned untrimmed, like the other catalogue descriptions below.
    ''' </summary>
    Public Property CatalogDescriptionTecDoc() As String
        Get
            Return _CatalogDescriptionTecDoc
        End Get
        Set(value As String)
            _CatalogDescriptionTecDoc = value
        End Set
    End Property

    Public Property CatalogDescriptionAci() As String
        Get
            Return _CatalogDescriptionAci
        End Get
        Set(value As String)
            _CatalogDescriptionAci = value
        End Set
    End Property
    Public Property CatalogDescriptionElectro() As String
        Get
            Return _CatalogDescriptionElectro
        End Get
        Set(value As String)
            _CatalogDescriptionElectro = value
        End Set
    End Property
    Public Property CatalogDescriptionCarBody() As String
        Get
            Return _CatalogDescriptionCarBody
        End Get
        Set(value As String)
            _CatalogDescriptionCarBody = value
        End Set
    End Property
    Public Property CatalogDescriptionDirect() As String
        Get
            Return _CatalogDescriptionDirect
        End Get
        Set(value As String)
            _CatalogDescriptionDirect = value
        End Set
    End Property
    Public Property CatalogDescriptionUni() As String
        Get
            Return _CatalogDescriptionUni
        End Get
        Set(value As String)
            _CatalogDescriptionUni = value
        End Set
    End Property
    ''' <summary>
    ''' Last of the seven catalogue descriptions. All of them follow the same pass-through pattern.
    ''' </summary>
    Public Property CatalogDescriptionService() As String
        Get
            Return _CatalogDescriptionService
        End Get
        Set(value As String)
            _CatalogDescriptionService = value
        End Set
    End Property

#End Region

End Class
