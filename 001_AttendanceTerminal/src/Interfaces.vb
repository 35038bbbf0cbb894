' The interfaces that the proxy's classes implement, each with the members that its implementers
' and callers use.

''' <summary>
''' The queues to the main database, one for each kind of upload (their members come with the
''' queues' drains).
''' </summary>
Friend Interface IAttLogPush
End Interface

Friend Interface IUserPush
End Interface

Friend Interface IFpPush
End Interface

Friend Interface IBioDataPush
End Interface

Friend Interface IBioPhotoPush
End Interface

Friend Interface ITemplateQuery
End Interface

Friend Interface ICommandSource
End Interface

Friend Interface IMachineSettings
End Interface

Friend Interface IMachineOptions
End Interface

Friend Interface IDeviceEntry
    Property aqx As IMachineSettings
End Interface

Friend Interface IResetAction
End Interface

''' <summary>
''' A manager connected over WebSocket (PendingItemRegistry.PendingItems): ServerHost sends it each
''' event that it logs.
''' </summary>
Friend Interface IWorkerSocket
    Sub Send(message As String)
End Interface

' Contexts.vb
Friend Interface IHasText
End Interface
Friend Interface INamedValue
End Interface
Friend Interface IDisplayText
End Interface
Friend Interface IAddressText
End Interface
Friend Interface ICountValue
End Interface
Friend Interface IIdValue
End Interface
Friend Interface INumericValue
End Interface
Friend Interface ICodeValue
End Interface
Friend Interface ILabelText
End Interface
Friend Interface IFlagValue
End Interface
Friend Interface ISizeValue
End Interface
Friend Interface IIndexValue
End Interface
Friend Interface ITagText
End Interface
Friend Interface ILengthValue
End Interface
Friend Interface IOffsetValue
End Interface
Friend Interface ITitleText
End Interface
Friend Interface IFlushAction
End Interface
Friend Interface IRankValue
End Interface
Friend Interface IPriorityValue
End Interface
Friend Interface IKeyText
End Interface
Friend Interface ISlotValue
End Interface
Friend Interface IStepValue
End Interface
Friend Interface ITimeoutValue
End Interface
Friend Interface ISourceText
End Interface
Friend Interface IWeightValue
End Interface
