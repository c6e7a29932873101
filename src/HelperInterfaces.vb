Imports System.Xml.Linq
Imports TALVIRIO.HelperEnum
Imports System.Collections.Generic

''' <summary>
''' Types declared in a module can be used in the TALVIRIO namespace without the module name.
''' </summary>
Public Module HelperInterfaces

#Region "Configuration Classes"


    ''' <summary>
    ''' Base Class für gemeinsame Funktionen von Klassen
    ''' </summary>
    ''' <remarks></remarks>
    Public MustInherit Class MainXmlRootFields

        ''' <summary>
        ''' The same root field names are declared again in BaseFieldsController and
        ''' BaseFieldsNonController. These classes share no common base, so one cannot stand in for
        ''' another.
        ''' </summary>
        Protected m_root1 As XElement
        Protected m_root2 As XElement
        Public m_rootStatus As XElement
        Public m_rootSettings As XElement
        Public m_rootModulesStatus As XElement
        Public m_rootModulesSettings As XElement

        ''' <summary>
        ''' Device Category des Ggeräts
        ''' </summary>
        ''' <remarks></remarks>
        Public m_deviceCategory As ModuleCategory

    End Class


    ''' <summary>
    ''' Base Basis-Klasse für gemeinsame Funktionen der Klassen BaseFieldsController und BaseFieldsNonController
    ''' </summary>
    ''' <remarks></remarks>
    Public MustInherit Class BaseFieldsController

        Public m_rootModulesStatus As XElement
        Public m_rootModulesSettings As XElement

    End Class

    ''' <summary>
    ''' Base Basis-Klasse für gemeinsame Funktionen der Klassen BaseFieldsNonController
    ''' </summary>
    ''' <remarks></remarks>
    Public MustInherit Class BaseFieldsNonController

        Public m_rootStatus As XElement
        Public m_rootSettings As XElement
        Public m_moduleType As ModuleType

    End Class

    ''' <summary>
    '''  Basisklasse mit Status&Settings vom Typ XElement für Modul-Kanäle die keinen Controller haben
    ''' </summary>
    ''' <remarks></remarks>
    Public MustInherit Class ChannelBaseFields
        Inherits BaseFieldsNonController

        ''' <summary>
        ''' Inherits the root status, settings and module type fields, so a derived channel class
        ''' carries these element fields alongside the inherited roots.
        ''' </summary>
        Protected m_statChan As XElement
        Protected m_settChan As XElement

        Protected m_tsmuxes As IEnumerable(Of XElement)

    End Class

    ''' <summary>
    ''' Interface für Zugriff & Properties von XML-Element der Controller (IRD, Decoding, Multiplexing, ...)
    ''' </summary>
    ''' <remarks></remarks>
    Public Interface IControllerXmlsProperties
        ReadOnly Property RootModulesStatus As XElement
        ReadOnly Property RootModulesSettings As XElement
    End Interface

    ''' <summary>
    ''' Interface für globale Zugriff & Properties von XML-Elementen (Root Settings & Status)
    ''' </summary>
    ''' <remarks></remarks>
    Public Interface INonControllerXmlsProperties
        ReadOnly Property RootStatus As XElement
        ReadOnly Property RootSettings As XElement
    End Interface


    ''' <summary>
    ''' Interface für globale Event(s) bei Xml-Load
    ''' </summary>
    ''' <remarks></remarks>
    Public Interface IXmlsLoadedEvents
        ''' <summary>
        ''' The handlers carry no arguments, so a listener must read the loaded elements from
        ''' elsewhere after the event fires. Delegates declared here are named through the
        ''' interface, and implementers must use these exact types for the events.
        ''' </summary>
        Delegate Sub ControllerXmlsLoadedEventHandler()
        Event ControllerXmlsLoaded As ControllerXmlsLoadedEventHandler

        Delegate Sub NonControllerXmlsLoadedEventHandler()
        Event NonControllerXmlsLoaded As NonControllerXmlsLoadedEventHandler
    End Interface

#End Region

#Region "Interfaces for Control-Classes"


    Public Interface IChannelBase
        ReadOnly Property Number As Integer
        ReadOnly Property Status As ModuleStatus


    End Interface
    Public Interface IChannelOutputQAM
        ReadOnly Property Modulation As DVBType
        ReadOnly Property QAMMode As Integer
        ReadOnly Property Symbolrate As Integer
        ReadOnly Property TSID As Integer
        ReadOnly Property ONID As Integer

        ''' <summary>
        ''' Liste der Multiplex-IDs (primär/haupt) nach IRD oder Multiplexer als Quullelle 
        ''' </summary>
        ''' <remarks></remarks>
        ReadOnly Property SourcesMain As List(Of String)

        ''' <summary>
        ''' Liste der Multiplex-IDs (redundant/backup) nach IRD oder Multiplexer als Quullelle 
        ''' </summary>
        ''' <remarks></remarks>
        ReadOnly Property SourcesBackup As List(Of String)

    End Interface


    Public Interface IChannelOutputRF
        ReadOnly Property Frequency As Double
        ReadOnly Property Enabled As Boolean
        ReadOnly Property [Alias] As String

    End Interface


#End Region

End Module
