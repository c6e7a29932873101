''' <summary>
''' Groups the program's shared enumerations as nested types of a MustInherit class, so they are
''' referenced as HelperEnum.Name. Members without an explicit value are numbered from 0 in order,
''' so the first member, which is usually unknown or off, is the default value of an unset field of
''' that type.
''' </summary>
Public MustInherit Class HelperEnum
    Enum XmlType As Integer
        unknown
        status
        settings
        module_status
        module_settings
    End Enum

    Enum ModuleCategory As Integer
        Unknown
        Controller
        NonController
    End Enum

    Enum ModuleSubCategory As Integer
        Unknown
        Controller
        EdgeStreamer
        EdgeQAM
        EdgeQAM159
        EdgeCOFDM
        EdgePAL
        EdgeFM
        EdgeDescrambler
    End Enum

    Enum ModuleStatus As Integer
        unknown
        off
        warning
        [error]
        ok
    End Enum

    Enum ModuleType As Integer
        [Unknown]
        U100C
        U144
        U148
        U149
        U164
        U168
        U159
        U124
        U125
        U115
        U116
        U118
        U208
        U154
        U158
        U174
        U194
        U186
        U126
        U127
    End Enum

    Enum RFInput As Integer
        unknown
        RF1
        RF2
        RF3
        RF4
    End Enum

    Enum Dataport As Integer
        Unknown
        A
        B
        C
        D
        ''' <summary>
        ''' Loopback is fixed at 9, so the values 5 to 8 are unused; IPInterfaceType.Loopback has
        ''' the same value.
        ''' </summary>
        Loopback = 9
    End Enum

    Enum DataportLoopback As Integer
        Unknown
        Lo
        Data_A
        Data_B
        Data_C
        Data_D
        Mgmt_A
        Mgmt_B
    End Enum

    Enum TSType As Integer
        SPTS
        ''' <summary>
        ''' The explicit 1 equals what position would give, so SPTS is 0 either way.
        ''' </summary>
        MPTS = 1
    End Enum

    Enum IPInterfaceType As Integer
        Unknown
        Mgmt
        Data
        Loopback = 9
    End Enum

    Enum StreamerInputType As Integer
        Unknown
        DVBS
        DVBCT
    End Enum

    Enum IPProtocol As Integer
        udp
        rtp
    End Enum

    Enum StateIPRX As Integer
        off
        cold
        hot
    End Enum

    Enum StateOnOff As Integer
        off
        [on]
    End Enum

    Enum StateOffErrorOk As Integer
        unknown
        off
        [error]
        ok
    End Enum

    Public Enum DVBType
        Unknown
        DVBC
        DVBT
        DVBT2
        DVBS
        DVBS2
    End Enum

    Enum DropPass As Integer
        drop
        pass
    End Enum


    Enum VideoTypeEnum As Integer
        unknown
        SD
        ''' <summary>
        ''' Radio is 2 by position, and SortRadioToEnd compares the ServiceType column with CInt of
        ''' this member, so inserting a member above it changes which rows count as radio.
        ''' </summary>
        Radio
        ''' <summary>
        ''' HD and UHD are fixed at 25 and 31, so they do not follow Radio in sequence; stored
        ''' values must match these numbers exactly.
        ''' </summary>
        HD = 25
        UHD = 31
    End Enum

End Class
