''' <summary>
''' Holds eleven on/off switches that choose which kinds of quick-view lines are shown, and converts
''' them to and from an eleven-character Y/N string with one position per switch. Initialize, which
''' the constructor runs with all Y, reads the string through SetDefaults, where only an N turns a
''' switch off. ToString writes every switch back as Y or N in the same positions, so feeding its
''' output to Initialize restores the same settings.
''' </summary>
Public Class POQuickViewSettings
    ''' <summary>
    ''' Positions 1 to 9 of the settings string map to these nine fields in declaration order.
    ''' Positions 10 and 11 map to the two vendor fields below them.
    ''' </summary>
    Private _booHeaderInfoHeaderLabels As Boolean
    Private _booHeaderInfoHeader As Boolean
    Private _booItemInfoHeaderLabels As Boolean
    Private _booItemInfoItemData As Boolean
    Private _booItemInfoItemAccount As Boolean
    Private _booItemInfoItemDesc As Boolean
    Private _booItemInfoItemReceipt As Boolean
    Private _booAcctSumHeaderLabels As Boolean
    Private _booAcctSumItemAccount As Boolean
    Private _HeaderInfoVendorPhone As Boolean
    Private _HeaderInfoVendorShippingInfo As Boolean

    ''' <summary>
    ''' A new instance starts with all eleven switches on.
    ''' </summary>
    Public Sub New()
        Initialize()
    End Sub
    ''' <summary>
    ''' Can be called again on an existing instance to replace the settings. All eleven switches are
    ''' reassigned, so none keeps its earlier value.
    ''' </summary>
    Public Sub Initialize(Optional parms As String = "YYYYYYYYYYY")
        Call SetDefaults(parms)
    End Sub

    ''' <summary>
    ''' Protected Friend makes these properties reachable from code in the same assembly and from
    ''' derived classes.
    ''' </summary>
    Protected Friend Property HeaderInfoVendorPhone As Boolean
        Get
            Return _HeaderInfoVendorPhone
        End Get
        Set(value As Boolean)
            _HeaderInfoVendorPhone = value
        End Set
    End Property
    Protected Friend Property HeaderInfoVendorShippingInfo As Boolean
        Get
            Return _HeaderInfoVendorShippingInfo
        End Get
        Set(value As Boolean)
            _HeaderInfoVendorShippingInfo = value
        End Set
    End Property

    Protected Friend Property HeaderInfoHeaderLabels As Boolean
        Get
            Return _booHeaderInfoHeaderLabels
        End Get
        Set(value As Boolean)
            _booHeaderInfoHeaderLabels = value
        End Set
    End Property
    Protected Friend Property HeaderInfoHeader As Boolean
        Get
            Return _booHeaderInfoHeader
        End Get
        Set(value As Boolean)
            _booHeaderInfoHeader = value
        End Set
    End Property
    Protected Friend Property ItemInfoHeaderLabels As Boolean
        Get
            Return _booItemInfoHeaderLabels
        End Get
        Set(value As Boolean)
            _booItemInfoHeaderLabels = value
        End Set
    End Property
    Protected Friend Property ItemInfoItemData As Boolean
        Get
            Return _booItemInfoItemData
        End Get
        Set(value As Boolean)
            _booItemInfoItemData = value
        End Set
    End Property
    Protected Friend Property ItemInfoItemAccount As Boolean
        Get
            Return _booItemInfoItemAccount
        End Get
        Set(value As Boolean)
            _booItemInfoItemAccount = value
        End Set
    End Property
    Protected Friend Property ItemInfoItemDesc As Boolean
        Get
            Return _booItemInfoItemDesc
        End Get
        Set(value As Boolean)
            _booItemInfoItemDesc = value
        End Set
    End Property
    Protected Friend Property ItemInfoItemReceipt As Boolean
        Get
            Return _booItemInfoItemReceipt
        End Get
        Set(value As Boolean)
            _booItemInfoItemReceipt = value
        End Set
    End Property
    Protected Friend Property AcctSumHeaderLabels As Boolean
        Get
            Return _booAcctSumHeaderLabels
        End Get
        Set(value As Boolean)
            _booAcctSumHeaderLabels = value
        End Set
    End Property
    Protected Friend Property AcctSumItemAccount As Boolean
        Get
            Return _booAcctSumItemAccount
        End Get
        Set(value As Boolean)
            _booAcctSumItemAccount = value
        End Set
    End Property

    ''' <summary>
    ''' Mid returns an empty string for a position past the end of parms, and any value other than
    ''' "N" counts as on. So "NN" turns off only the first two switches, an empty string turns all
    ''' eleven on, and characters after the eleventh are ignored.
    ''' </summary>
    Private Sub SetDefaults(parms As String)
        If Mid(parms, 1, 1) = "N" Then
            _booHeaderInfoHeaderLabels = False
        Else
            _booHeaderInfoHeaderLabels = True
        End If

        If Mid(parms, 2, 1) = "N" Then
            _booHeaderInfoHeader = False
        Else
            _booHeaderInfoHeader = True
        End If

        If Mid(parms, 3, 1) = "N" Then
            _booItemInfoHeaderLabels = False
        Else
            _booItemInfoHeaderLabels = True
        End If

        If Mid(parms, 4, 1) = "N" Then
            _booItemInfoItemData = False
        Else
            _booItemInfoItemData = True
        End If

        If Mid(parms, 5, 1) = "N" Then
            _booItemInfoItemAccount = False
        Else
            _booItemInfoItemAccount = True
        End If

        If Mid(parms, 6, 1) = "N" Then
            _booItemInfoItemDesc = False
        Else
            _booItemInfoItemDesc = True
        End If
        If Mid(parms, 7, 1) = "N" Then
            _booItemInfoItemReceipt = False
        Else
            _booItemInfoItemReceipt = True
        End If

        If Mid(parms, 8, 1) = "N" Then
            _booAcctSumHeaderLabels = False
        Else
            _booAcctSumHeaderLabels = True
        End If

        If Mid(parms, 9, 1) = "N" Then
            _booAcctSumItemAccount = False
        Else
            _booAcctSumItemAccount = True
        End If

        ' Same rule written with If: position 10 is vendor phone and position 11 is vendor
        ' shipping. These go through the properties, whose setters only store the value, so the
        ' effect matches the direct field assignments above.
        HeaderInfoVendorPhone = If(Mid(parms, 10, 1) = "N", False, True)

        HeaderInfoVendorShippingInfo = If(Mid(parms, 11, 1) = "N", False, True)
    End Sub

    ''' <summary>
    ''' Produces the string SetDefaults reads, with position n holding Y or N for the nth switch.
    ''' All switches on gives "YYYYYYYYYYY", and turning off only ItemInfoItemDesc gives
    ''' "YYYYYNYYYYY".
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim strSettings As String = ""
        Try
            ' The Mid statement overwrites characters in place and never lengthens a string, so
            ' the eleven placeholder spaces must exist before any position is set.
            strSettings = strSettings.PadRight(11, " "c)
            If _booHeaderInfoHeaderLabels Then
                Mid(strSettings, 1, 1) = "Y"
            Else
                Mid(strSettings, 1, 1) = "N"
            End If
            If _booHeaderInfoHeader Then
                Mid(strSettings, 2, 1) = "Y"
            Else
                Mid(strSettings, 2, 1) = "N"
            End If
            If _booItemInfoHeaderLabels Then
                Mid(strSettings, 3, 1) = "Y"
            Else
                Mid(strSettings, 3, 1) = "N"
            End If
            If _booItemInfoItemData Then
                Mid(strSettings, 4, 1) = "Y"
            Else
                Mid(strSettings, 4, 1) = "N"
            End If
            If _booItemInfoItemAccount Then
                Mid(strSettings, 5, 1) = "Y"
            Else
                Mid(strSettings, 5, 1) = "N"
            End If
            If _booItemInfoItemDesc Then
                Mid(strSettings, 6, 1) = "Y"
            Else
                Mid(strSettings, 6, 1) = "N"
            End If
            If _booItemInfoItemReceipt Then
                Mid(strSettings, 7, 1) = "Y"
            Else
                Mid(strSettings, 7, 1) = "N"
            End If

            If _booAcctSumHeaderLabels Then
                Mid(strSettings, 8, 1) = "Y"
            Else
                Mid(strSettings, 8, 1) = "N"
            End If

            If _booAcctSumItemAccount Then
                Mid(strSettings, 9, 1) = "Y"
            Else
                Mid(strSettings, 9, 1) = "N"
            End If

            ' IIf evaluates both branches and returns Object. Both branches are constant
            ' one-character strings, so the Mid statement writes a single Y or N.
            Mid(strSettings, 10, 1) = IIf(HeaderInfoVendorPhone, "Y", "N")
            Mid(strSettings, 11, 1) = IIf(HeaderInfoVendorShippingInfo, "Y", "N")
        Catch ex As Exception

        End Try
        ' If an exception is caught, the string is returned as far as it got, and any position not
        ' yet written stays a space.
        Return strSettings
    End Function

End Class
