Imports LorbeTro.Models

' The interfaces that the proxy's classes implement, each with the members that its implementers
' and callers use.

''' <summary>
''' The queues to the main database, one for each kind of upload.
''' </summary>
Friend Interface IAttLogPush
    Sub Push(serialNumber As String, logs As List(Of AttLogModel))
End Interface

Friend Interface IUserPush
    Sub Push(users As List(Of UserModel))
End Interface

Friend Interface IFpPush
    Sub Push(templates As List(Of TemplateModel))
End Interface

Friend Interface IBioDataPush
    Sub Push(templates As List(Of UnifiedTemplateModel))
End Interface

Friend Interface IBioPhotoPush
    Sub Push(photo As BioPhotoModel)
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
    Property Session As IMachineSettings
End Interface

Friend Interface IResetAction
End Interface

''' <summary>
''' A manager connected over WebSocket (ManagerRegistry.Managers): ServerHost sends it each
''' event that it logs.
''' </summary>
Friend Interface IManagerSocket
    Sub Send(message As String)
    ReadOnly Property Connected As Boolean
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
