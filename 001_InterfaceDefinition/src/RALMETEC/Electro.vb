' Serializable data classes that carry rights-check results and lists of electro items between
' layers. Both result classes report success as a Code of 0. ElectroItem builds a composite Key
' from its type, number and ID. ElectroItemsList stores items under caller-supplied string keys,
' and SystemItems derives a group and product lookup from them. ElectroItemsListResult wraps such
' a list with a result code, and ElectroTailGroupsList collects ElectroTailGroup records.
' RightsResult sits in the nested RALMETEC.Electro namespace, while the other classes sit directly
' in RALMETEC.
Imports System.Collections
Imports System.Collections.Generic

Namespace RALMETEC

Namespace Electro
    ''' <summary>
    ''' Code 0 means success, so an instance built with the parameterless constructor reports IsOk
    ''' as True until a nonzero code is set.
    ''' </summary>
    <Serializable()> _
    Public Class RightsResult

        Public Property Code As Integer = 0
        Public Property Description As String = String.Empty
        Public Property Options As String = String.Empty

        Public ReadOnly Property IsOk As Boolean
            Get
                Return Code = 0
            End Get
        End Property

        Public Sub New()

        End Sub

        Public Sub New(ByVal code As Integer, ByVal description As String, ByVal options As String)
            Me.Code = code
            Me.Description = description
            Me.Options = options
        End Sub

    End Class

End Namespace

    ''' <summary>
    ''' Has the same shape and success rule as RightsResult, but is declared in the RALMETEC
    ''' namespace rather than RALMETEC.Electro, so callers in each namespace reach a different type.
    ''' </summary>
    <Serializable()> _
    Public Class ElectroRightsResult

        Public Property Code As Integer = 0
        Public Property Description As String = String.Empty
        Public Property Options As String = String.Empty

        Public ReadOnly Property IsOk As Boolean
            Get
                Return Code = 0
            End Get
        End Property

        Public Sub New()

        End Sub

        Public Sub New(ByVal code As Integer, ByVal description As String, ByVal options As String)
            Me.Code = code
            Me.Description = description
            Me.Options = options
        End Sub

    End Class

    <Serializable()> _
    Public Class ElectroItem

        ''' <summary>
        ''' New items default to OE with ID -1 and empty strings, so a default item still yields a
        ''' Key.
        ''' </summary>
        Public Property ItemType As InterfaceDefinition.Enums.ElectroItemType = InterfaceDefinition.Enums.ElectroItemType.OE
        Public Property ID As Integer = -1
        Public Property Number As String = String.Empty
        Public Property NumberEx As String = String.Empty
        Public Property Name As String = String.Empty
        Public Property BrandName As String = String.Empty
        Public Property Parts As Integer = 0

        Public ReadOnly Property Key As String
            Get

                ' The enum is written as its integer value, so if ItemType converts to 2, Number
                ' is "A1" and ID is 5, the Key is "2_A1_5"; renumbering the enum changes every
                ' Key.
                Return String.Format("{0}_{1}_{2}", CInt(Me.ItemType), Me.Number, Me.ID)

            End Get
        End Property

        Public ReadOnly Property ItemTypeText As String
            Get
                ' IIf evaluates both branches and returns Object, which is converted to String on
                ' return; only OE gives "OE", and every other type gives an empty string.
                Return IIf(Me.ItemType = Enums.ElectroItemType.OE, "OE", "")
            End Get
        End Property

        Public Sub New()

        End Sub

        Public Sub New(ByVal itemType As InterfaceDefinition.Enums.ElectroItemType, ByVal id As Integer, ByVal oeNumber As String, ByVal oeNumberEx As String, ByVal name As String, ByVal brandName As String, ByVal parts As Integer)
            Me.ItemType = itemType
            Me.ID = id
            Me.Number = oeNumber
            Me.NumberEx = oeNumberEx
            Me.Name = name
            Me.BrandName = brandName
            Me.Parts = parts
        End Sub

    End Class

    <Serializable()> _
    Public Class ElectroItemsList
        Inherits SortedList(Of String, ElectroItem)

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Rebuilt on every read by walking Values in this list's key order, so repeated reads cost
        ''' a full scan. Only Group and Product items contribute; each is keyed by a "G_" or "P_"
        ''' prefix plus Number and BrandName, mapped to the item's Key. When two Group items share
        ''' Number "10" and BrandName "X", only the first in key order is stored under "G_10|X".
        ''' </summary>
        ReadOnly Property SystemItems As Generic.SortedList(Of String, String)
            Get

                Dim lst As New Generic.SortedList(Of String, String)
                For Each itm As ElectroItem In Me.Values
                    If itm.ItemType = Enums.ElectroItemType.Group Then
                        Dim key As String = "G_" + itm.Number + "|" + itm.BrandName
                        If Not lst.ContainsKey(key) Then
                            lst.Add(key, itm.Key)
                        End If
                    ElseIf itm.ItemType = Enums.ElectroItemType.Product Then
                        Dim key As String = "P_" + itm.Number + "|" + itm.BrandName
                        If Not lst.ContainsKey(key) Then
                            lst.Add(key, itm.Key)
                        End If
                    End If
                Next
                Return lst

            End Get
        End Property

    End Class

    <Serializable()> _
    Public Class ElectroItemsListResult

        ''' <summary>
        ''' ResultCode 0 makes IsOK True and -1 makes IsEmpty True; any other value makes both
        ''' False.
        ''' </summary>
        Public Property ResultCode As Integer = 0
        Public Property ResultDescription As String = ""

        ''' <summary>
        ''' Starts as an empty list, so Items is not Nothing unless a caller assigns Nothing.
        ''' </summary>
        Public Property Items As ElectroItemsList = New ElectroItemsList

        Public ReadOnly Property IsOK As Boolean
            Get
                Return Me.ResultCode = 0
            End Get
        End Property

        Public ReadOnly Property IsEmpty As Boolean
            Get
                Return Me.ResultCode = -1
            End Get
        End Property

    End Class

    <Serializable()> _
    Public Class ElectroTailGroupsList
        Inherits Generic.List(Of ElectroTailGroup)

        Public Sub New()
        End Sub

    End Class

    ''' <summary>
    ''' Its only constructor takes every value, so it has no parameterless constructor.
    ''' </summary>
    <Serializable()> _
    Public Class ElectroTailGroup

        Public Property IDNazev As Integer = -1
        Public Property IDSkupina As Integer = -1
        Public Property IDOem As Integer = -1
        Public Property Nazev As String = String.Empty
        Public Property TailsCount As Integer = 0

        Public Sub New(ByVal idNazev As Integer, ByVal nazev As String, ByVal idSkupina As Integer, ByVal idOem As Integer, ByVal tailsCount As Integer)
            Me.IDSkupina = idSkupina
            Me.IDOem = idOem
            Me.IDNazev = idNazev
            Me.Nazev = nazev
            Me.TailsCount = tailsCount
        End Sub

    End Class

End Namespace
