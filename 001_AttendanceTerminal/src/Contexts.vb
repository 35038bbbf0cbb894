' Defines small classes that each implement a different interface and keep the IMachineSettings
' handed to their constructor, returning it through a get-only Settings property. Five of them
' also start with fixed state: an empty OptionModel list, a status of "OK", or an empty label. No
' constructor checks its argument, so a Nothing passed in comes back from Settings as Nothing.
Imports LorbeTro.Models

Partial Friend Class OptionListContext
    Implements IHasText

    ''' <summary>
    ''' ReadOnly and built empty in the constructor, so this instance keeps the same list object for
    ''' its whole life; only the contents can change.
    ''' </summary>
    Private ReadOnly _options As List(Of OptionModel)
    Private _settings As IMachineSettings

    Public Sub New(settings As IMachineSettings)
        _settings = settings
        _options = New List(Of OptionModel)()
    End Sub

    ''' <summary>
    ''' Get-only: it returns whatever the constructor received.
    ''' </summary>
    Public ReadOnly Property Settings As IMachineSettings
        Get
            Return _settings
        End Get
    End Property
End Class

Partial Friend Class ContextHandler
    Implements INamedValue

    ''' <summary>
    ''' ContextHandler's only state: the settings given at construction, read back through Settings.
    ''' </summary>
    Private _settings As IMachineSettings

    Public Sub New(settings As IMachineSettings)
        _settings = settings
    End Sub

    Public ReadOnly Property Settings As IMachineSettings
        Get
            Return _settings
        End Get
    End Property
End Class

Partial Friend Class ContextRelay
    Implements IDisplayText

    ''' <summary>
    ''' Assigned in ContextRelay's constructor and returned unchanged by Settings.
    ''' </summary>
    Private _settings As IMachineSettings

    Public Sub New(settings As IMachineSettings)
        _settings = settings
    End Sub

    Public ReadOnly Property Settings As IMachineSettings
        Get
            Return _settings
        End Get
    End Property
End Class

Partial Friend Class OkStatusContext
    Implements IAddressText

    ''' <summary>
    ''' Starts as "OK" before the settings are stored; unlike OkResponseContext's status, this field
    ''' is not ReadOnly.
    ''' </summary>
    Private _status As String
    Private _settings As IMachineSettings

    Public Sub New(settings As IMachineSettings)
        _status = "OK"
        _settings = settings
    End Sub

    Public ReadOnly Property Settings As IMachineSettings
        Get
            Return _settings
        End Get
    End Property
End Class

Partial Friend Class ContextAdapter
    Implements ICountValue

    ''' <summary>
    ''' ContextAdapter holds the constructor's settings here, and Settings hands the same reference
    ''' back.
    ''' </summary>
    Private _settings As IMachineSettings

    Public Sub New(settings As IMachineSettings)
        _settings = settings
    End Sub

    Public ReadOnly Property Settings As IMachineSettings
        Get
            Return _settings
        End Get
    End Property
End Class

Partial Friend Class ContextProcessor
    Implements IIdValue

    ''' <summary>
    ''' Stored without validation; a Nothing argument is kept and later returned as is.
    ''' </summary>
    Private _settings As IMachineSettings

    Public Sub New(settings As IMachineSettings)
        _settings = settings
    End Sub

    Public ReadOnly Property Settings As IMachineSettings
        Get
            Return _settings
        End Get
    End Property
End Class

Partial Friend Class ContextTracker
    Implements INumericValue

    ''' <summary>
    ''' The settings ContextTracker was built with; the only field it has.
    ''' </summary>
    Private _settings As IMachineSettings

    Public Sub New(settings As IMachineSettings)
        _settings = settings
    End Sub

    Public ReadOnly Property Settings As IMachineSettings
        Get
            Return _settings
        End Get
    End Property
End Class

Partial Friend Class ContextNotifier
    Implements ICodeValue

    ''' <summary>
    ''' ContextNotifier keeps its settings here from construction onward.
    ''' </summary>
    Private _settings As IMachineSettings

    Public Sub New(settings As IMachineSettings)
        _settings = settings
    End Sub

    Public ReadOnly Property Settings As IMachineSettings
        Get
            Return _settings
        End Get
    End Property
End Class

Partial Friend Class OptionStatusContext
    Implements ILabelText

    ''' <summary>
    ''' Starts as an empty string, so the label is not Nothing once the constructor returns.
    ''' </summary>
    Private _label As String
    ''' <summary>
    ''' As in OptionListContext, a ReadOnly list created empty and kept next to the settings.
    ''' </summary>
    Private ReadOnly _options As List(Of OptionModel)
    Private _settings As IMachineSettings

    Public Sub New(settings As IMachineSettings)
        _label = ""
        _settings = settings
        _options = New List(Of OptionModel)()
    End Sub

    Public ReadOnly Property Settings As IMachineSettings
        Get
            Return _settings
        End Get
    End Property
End Class

Partial Friend Class ContextValidator
    Implements IFlagValue

    ''' <summary>
    ''' ContextValidator's settings, set by its constructor and exposed read-only.
    ''' </summary>
    Private _settings As IMachineSettings

    Public Sub New(settings As IMachineSettings)
        _settings = settings
    End Sub

    Public ReadOnly Property Settings As IMachineSettings
        Get
            Return _settings
        End Get
    End Property
End Class

Partial Friend Class ContextDispatcher
    Implements ISizeValue

    ''' <summary>
    ''' Holds the settings ContextDispatcher receives; Settings has no setter to replace them.
    ''' </summary>
    Private _settings As IMachineSettings

    Public Sub New(settings As IMachineSettings)
        _settings = settings
    End Sub

    Public ReadOnly Property Settings As IMachineSettings
        Get
            Return _settings
        End Get
    End Property
End Class

Partial Friend Class ContextScheduler
    Implements IIndexValue

    ''' <summary>
    ''' ContextScheduler stores the constructor argument here as its only state.
    ''' </summary>
    Private _settings As IMachineSettings

    Public Sub New(settings As IMachineSettings)
        _settings = settings
    End Sub

    Public ReadOnly Property Settings As IMachineSettings
        Get
            Return _settings
        End Get
    End Property
End Class

Partial Friend Class ContextResolver
    Implements ITagText

    ''' <summary>
    ''' The settings that ContextResolver returns through Settings, as given at construction.
    ''' </summary>
    Private _settings As IMachineSettings

    Public Sub New(settings As IMachineSettings)
        _settings = settings
    End Sub

    Public ReadOnly Property Settings As IMachineSettings
        Get
            Return _settings
        End Get
    End Property
End Class

Partial Friend Class ContextBridge
    Implements ILengthValue

    ''' <summary>
    ''' ContextBridge keeps its constructor's settings here for Settings to return.
    ''' </summary>
    Private _settings As IMachineSettings

    Public Sub New(settings As IMachineSettings)
        _settings = settings
    End Sub

    Public ReadOnly Property Settings As IMachineSettings
        Get
            Return _settings
        End Get
    End Property
End Class

Partial Friend Class ContextSerializer
    Implements IOffsetValue

    ''' <summary>
    ''' Set in ContextSerializer's constructor; Settings reads it back without change.
    ''' </summary>
    Private _settings As IMachineSettings

    Public Sub New(settings As IMachineSettings)
        _settings = settings
    End Sub

    Public ReadOnly Property Settings As IMachineSettings
        Get
            Return _settings
        End Get
    End Property
End Class

Partial Friend Class ContextCollector
    Implements ITitleText

    ''' <summary>
    ''' ContextCollector's single field, filled from its constructor argument.
    ''' </summary>
    Private _settings As IMachineSettings

    Public Sub New(settings As IMachineSettings)
        _settings = settings
    End Sub

    Public ReadOnly Property Settings As IMachineSettings
        Get
            Return _settings
        End Get
    End Property
End Class

Partial Friend Class OptionCollectionContext
    Implements IFlushAction

    ''' <summary>
    ''' Same pattern as OptionListContext: an empty ReadOnly option list beside the settings.
    ''' </summary>
    Private ReadOnly _options As List(Of OptionModel)
    Private _settings As IMachineSettings

    Public Sub New(settings As IMachineSettings)
        _settings = settings
        _options = New List(Of OptionModel)()
    End Sub

    Public ReadOnly Property Settings As IMachineSettings
        Get
            Return _settings
        End Get
    End Property
End Class

Partial Friend Class ContextWatcher
    Implements IRankValue

    ''' <summary>
    ''' ContextWatcher holds the settings passed to it at construction.
    ''' </summary>
    Private _settings As IMachineSettings

    Public Sub New(settings As IMachineSettings)
        _settings = settings
    End Sub

    Public ReadOnly Property Settings As IMachineSettings
        Get
            Return _settings
        End Get
    End Property
End Class

Partial Friend Class ContextDecorator
    Implements IPriorityValue

    ''' <summary>
    ''' The settings ContextDecorator was built with, returned by its get-only Settings.
    ''' </summary>
    Private _settings As IMachineSettings

    Public Sub New(settings As IMachineSettings)
        _settings = settings
    End Sub

    Public ReadOnly Property Settings As IMachineSettings
        Get
            Return _settings
        End Get
    End Property
End Class

Partial Friend Class ContextMapper
    Implements IKeyText

    ''' <summary>
    ''' ContextMapper's settings, kept from the constructor and exposed read-only.
    ''' </summary>
    Private _settings As IMachineSettings

    Public Sub New(settings As IMachineSettings)
        _settings = settings
    End Sub

    Public ReadOnly Property Settings As IMachineSettings
        Get
            Return _settings
        End Get
    End Property
End Class

Partial Friend Class ContextReader
    Implements ISlotValue

    ''' <summary>
    ''' ContextReader stores the constructor argument here; a Nothing argument is kept as is.
    ''' </summary>
    Private _settings As IMachineSettings

    Public Sub New(settings As IMachineSettings)
        _settings = settings
    End Sub

    Public ReadOnly Property Settings As IMachineSettings
        Get
            Return _settings
        End Get
    End Property
End Class

Partial Friend Class ContextWriter
    Implements IStepValue

    ''' <summary>
    ''' Holds ContextWriter's settings from construction onward.
    ''' </summary>
    Private _settings As IMachineSettings

    Public Sub New(settings As IMachineSettings)
        _settings = settings
    End Sub

    Public ReadOnly Property Settings As IMachineSettings
        Get
            Return _settings
        End Get
    End Property
End Class

Partial Friend Class ContextPipe
    Implements ITimeoutValue

    ''' <summary>
    ''' ContextPipe's only field: the settings its constructor received.
    ''' </summary>
    Private _settings As IMachineSettings

    Public Sub New(settings As IMachineSettings)
        _settings = settings
    End Sub

    Public ReadOnly Property Settings As IMachineSettings
        Get
            Return _settings
        End Get
    End Property
End Class

Partial Friend Class OkResponseContext
    Implements ISourceText

    Private _settings As IMachineSettings
    ''' <summary>
    ''' ReadOnly, so the "OK" set in the constructor stays for the instance's lifetime.
    ''' </summary>
    Private ReadOnly _status As String

    Public Sub New(settings As IMachineSettings)
        _status = "OK"
        _settings = settings
    End Sub

    Public ReadOnly Property Settings As IMachineSettings
        Get
            Return _settings
        End Get
    End Property
End Class

Partial Friend Class ContextFlusher
    Implements IWeightValue

    ''' <summary>
    ''' ContextFlusher keeps its constructor's settings here for Settings to return.
    ''' </summary>
    Private _settings As IMachineSettings

    Public Sub New(settings As IMachineSettings)
        _settings = settings
    End Sub

    Public ReadOnly Property Settings As IMachineSettings
        Get
            Return _settings
        End Get
    End Property
End Class
