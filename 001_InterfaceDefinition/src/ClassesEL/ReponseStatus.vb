Imports System.Runtime.Serialization

Namespace ClassesEL
''' <summary>Stav obdržené odpovědi</summary>
Public Enum ReponseStatus
    ''' <summary>Stav odpovědi není nastaven</summary>
    <DataMember> _NA = -1
    ''' <summary>Požadavek proběhl úspěšně</summary>
    <DataMember> OK = 1
    ''' <summary>Služba není aktivována</summary>
    <DataMember> ServiceNotActivated = 4
    ''' <summary>Přístup ke službě není povolen</summary>
    <DataMember> SeviceAccessNotAllowed
    ''' <summary>Přístup ke službě není aktivován</summary>
    <DataMember> SeviceAccessNotActive
    ''' <summary>Nepovolený přístup pomocí přihlašovacích údajů</summary>
    <DataMember> IncorrectPartnerLogin
    ''' <summary>Přihlašovací údaje neobsahují oprávnění pro Export</summary>
    <DataMember> NoRightsForExport
    ''' <summary>Přihlašovací údaje neobsahují oprávnění pro Import</summary>
    <DataMember> NoRightsForImport
    ''' <summary>Při požadavku nastala chyba, více informací v parametru errorMessages</summary>
    <DataMember> ServiceError = 99
    ''' <summary>Požadovaná funkce není v dané verzi podporována</summary>
    <DataMember> NotSupportedByConnector = 900
End Enum
End Namespace
