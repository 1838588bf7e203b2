' Serializable data-contract types that return contact data. Address, telephone and mail rows are
' each built by a constructor and grouped into a wsContactInfo2. A list of those groups travels in
' wsContactInfo2Response together with a wsResponse status. The telephone and mail row types have
' identical members but stay separate classes, so each keeps its own data contract name on the
' wire. Every constructor replaces the -1 and "" initializers, and deserialization runs neither,
' so members missing from incoming data are left at Nothing or 0.
Imports System.Runtime.Serialization

Namespace ClassesWS

''' <summary>
''' Je_Provozovna is typed Integer rather than Boolean, and GPSLat and GPSLon are strings, so this
''' type enforces neither a flag range nor a coordinate format.
''' </summary>
<DataContract()> _
Public Class wsContactInfo2_addressList

    <DataMember()> _
    Public Property ID As Integer = -1

    <DataMember()> _
    Public Property NazevFirmy As String = ""

    <DataMember()> _
    Public Property Je_Provozovna As Integer = -1

    <DataMember()> _
    Public Property Ulice As String = ""

    <DataMember()> _
    Public Property PSC As String = ""

    <DataMember()> _
    Public Property Mesto As String = ""

    <DataMember()> _
    Public Property Kraj As String = ""

    <DataMember()> _
    Public Property Val_1 As String = ""

    <DataMember()> _
    Public Property GPSLat As String = ""

    <DataMember()> _
    Public Property GPSLon As String = ""

    ''' <summary>
    ''' Assigns all ten arguments one to one; for example, GPS strings such as "50.08" and "" are
    ''' stored unchanged, with no parsing or trimming.
    ''' </summary>
    Sub New(ByVal id As Integer, ByVal nazev_firmy As String, ByVal je_provozovna As Integer, ByVal ulice As String, ByVal psc As String, _
            ByVal mesto As String, ByVal kraj As String, ByVal val_1 As String, ByVal gps_lat As String, ByVal gps_lon As String)

        Me.ID = id
        Me.NazevFirmy = nazev_firmy
        Me.Je_Provozovna = je_provozovna
        Me.Ulice = ulice
        Me.PSC = psc
        Me.Mesto = mesto
        Me.Kraj = kraj
        Me.Val_1 = val_1
        Me.GPSLat = gps_lat
        Me.GPSLon = gps_lon

    End Sub

End Class

<DataContract()> _
Public Class wsContactInfo2_telList

    <DataMember()> _
    Public Property ID As Integer = -1

    <DataMember()> _
    Public Property ObsahKontaktu As String = ""

    <DataMember()> _
    Public Property Popis As String = ""

    <DataMember()> _
    Public Property JeHlavni As Integer = -1

    <DataMember()> _
    Public Property TypA As Integer = -1

    <DataMember()> _
    Public Property TypO As Integer = -1

    <DataMember()> _
    Public Property TypT As Integer = -1

    <DataMember()> _
    Public Property Val_1 As String = ""

    ''' <summary>
    ''' The three typ arguments are all Integer, so swapping typ_a, typ_o and typ_t still compiles;
    ''' callers must keep the declared order or the values land in the wrong members.
    ''' </summary>
    Sub New(ByVal id As Integer, ByVal obsah_kontaktu As String, ByVal popis As String, ByVal je_hlavni As Integer, ByVal typ_a As Integer, _
            ByVal typ_o As Integer, ByVal typ_t As Integer, ByVal val_1 As String)

        Me.ID = id
        Me.ObsahKontaktu = obsah_kontaktu
        Me.Popis = popis
        Me.JeHlavni = je_hlavni
        Me.TypA = typ_a
        Me.TypO = typ_o
        Me.TypT = typ_t
        Me.Val_1 = val_1

    End Sub

End Class

''' <summary>
''' Has the same members as wsContactInfo2_telList, but the two are independent, so a member added
''' to one has to be added to the other by hand if they are to match.
''' </summary>
<DataContract()> _
Public Class wsContactInfo2_mailList

    <DataMember()> _
    Public Property ID As Integer = -1

    <DataMember()> _
    Public Property ObsahKontaktu As String = ""

    <DataMember()> _
    Public Property Popis As String = ""

    <DataMember()> _
    Public Property JeHlavni As Integer = -1

    <DataMember()> _
    Public Property TypA As Integer = -1

    <DataMember()> _
    Public Property TypO As Integer = -1

    <DataMember()> _
    Public Property TypT As Integer = -1

    <DataMember()> _
    Public Property Val_1 As String = ""

    Sub New(ByVal id As Integer, ByVal obsah_kontaktu As String, ByVal popis As String, ByVal je_hlavni As Integer, ByVal typ_a As Integer, _
            ByVal typ_o As Integer, ByVal typ_t As Integer, ByVal val_1 As String)

        Me.ID = id
        Me.ObsahKontaktu = obsah_kontaktu
        Me.Popis = popis
        Me.JeHlavni = je_hlavni
        Me.TypA = typ_a
        Me.TypO = typ_o
        Me.TypT = typ_t
        Me.Val_1 = val_1

    End Sub

End Class

<DataContract()> _
Public Class wsContactInfo2

    ''' <summary>
    ''' DataMember is given no Name, so these lower-case property names become the serialized
    ''' element names, and renaming a property changes the wire format.
    ''' </summary>
    <DataMember()> _
    Public Property addressList As List(Of wsContactInfo2_addressList)

    <DataMember()> _
    Public Property telList As List(Of wsContactInfo2_telList)

    <DataMember()> _
    Public Property mailList As List(Of wsContactInfo2_mailList)

    ''' <summary>
    ''' Stores the three list references as passed; an empty list and Nothing serialize differently,
    ''' so the caller decides which one signals no entries.
    ''' </summary>
    Sub New(ByVal address_list As List(Of wsContactInfo2_addressList), ByVal tel_list As List(Of wsContactInfo2_telList), ByVal mail_list As List(Of wsContactInfo2_mailList))

        Me.addressList = address_list
        Me.telList = tel_list
        Me.mailList = mail_list

    End Sub

End Class

<DataContract()> _
Public Class wsContactInfo2Response

    <DataMember()> _
    Public Value As List(Of wsContactInfo2)

    <DataMember()> _
    Public Status As wsResponse

    ''' <summary>
    ''' Value is a list of groups rather than a single group, so one response can carry several
    ''' contact sets; v may be empty or Nothing.
    ''' </summary>
    Public Sub New(ByVal v As List(Of wsContactInfo2), ByVal s As wsResponse)
        Value = v : Status = s
    End Sub

End Class

End Namespace
