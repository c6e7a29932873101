''' <summary>
''' Turns a generic module into a typed view. The constructor hands the same status and settings
''' roots to the base, so every inherited property still works, then uses the module's Type to build
''' exactly one Edge view from the original module. The other six view properties stay Nothing.
''' IsImplemented records whether any view was built, so it or the matching property should be
''' checked before use. Type codes outside the handled groups, including the controller and Unknown,
''' leave every view Nothing.
''' </summary>
Public Class TalvirioModule
    Inherits TalvirioModuleBase

    Private _IsImplemented As Boolean
    Private _EdgeStreamer As EdgeStreamer
    Private _FM As EdgeFM
    Private _PAL As EdgePAL
    Private _QAM As EdgeQAM
    Private _QAM159 As EdgeQAM159
    Private _COFDM As EdgeCOFDM
    Private _Descrambler As EdgeDescrambler

    Public ReadOnly Property IsImplemented As Boolean
        Get
            Return _IsImplemented
        End Get
    End Property

    Public ReadOnly Property EdgeStreamer As EdgeStreamer
        Get
            Return _EdgeStreamer
        End Get
    End Property
    Public ReadOnly Property FM As EdgeFM
        Get
            Return _FM
        End Get
    End Property
    Public ReadOnly Property PAL As EdgePAL
        Get
            Return _PAL
        End Get
    End Property
    Public ReadOnly Property QAM As EdgeQAM
        Get
            Return _QAM
        End Get
    End Property
    Public ReadOnly Property QAM159 As EdgeQAM159
        Get
            Return _QAM159
        End Get
    End Property
    Public ReadOnly Property COFDM As EdgeCOFDM
        Get
            Return _COFDM
        End Get
    End Property
    Public ReadOnly Property Descrambler As EdgeDescrambler
        Get
            Return _Descrambler
        End Get
    End Property

    ''' <summary>
    ''' Only moduleBase's two roots go to the base class. The typed view receives moduleBase itself.
    ''' </summary>
    Public Sub New(moduleBase As TalvirioModuleBase)
        ' Because this instance now holds the same roots, its own Type gives the same answer as
        ' moduleBase.Type below.
        MyBase.New(moduleBase.m_rootStatus, moduleBase.m_rootSettings)

        ' U159 gets its own EdgeQAM159 view even though SubCategory groups it with U154 and U158
        ' as EdgeQAM, so QAM stays Nothing for a U159.
        Select Case moduleBase.Type
            Case ModuleType.U144,
				 ModuleType.U148, ModuleType.U149,
				 ModuleType.U164, ModuleType.U168
                _EdgeStreamer = New EdgeStreamer(moduleBase)
                _IsImplemented = True
            Case ModuleType.U159
                _QAM159 = New EdgeQAM159(moduleBase)
                _IsImplemented = True

            Case ModuleType.U154, ModuleType.U158
                _QAM = New EdgeQAM(moduleBase)
                _IsImplemented = True
            Case ModuleType.U124, ModuleType.U125
                _FM = New EdgeFM(moduleBase)
                _IsImplemented = True

            'PAL
            Case ModuleType.U115, ModuleType.U116, ModuleType.U118, ModuleType.U208
                _PAL = New EdgePAL(moduleBase)
                _IsImplemented = True


            Case ModuleType.U174
                _COFDM = New EdgeCOFDM(moduleBase)
                _IsImplemented = True
            Case ModuleType.U194
                _Descrambler = New EdgeDescrambler(moduleBase)
                _IsImplemented = True

            Case Else ' ModuleType.Unknown
                _IsImplemented = False

        End Select

    End Sub

End Class
