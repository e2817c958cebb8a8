''' <summary>
''' Defines one event, AccreditationEvent, that implementers raise with a category argument, so
''' listeners react to accreditation changes without depending on the implementing class.
''' </summary>
Public Interface IAccreditationEventsPropagator

#Region " EventArgs "

    ''' <summary>
    ''' Each member pairs a source with a target: single-registry credits, multi-registry credits,
    ''' or data import.
    ''' </summary>
    Enum AccreditationEventsCategory
        fromSingleRegistryCreditsToMultiRegistryCredits
        fromMultiRegistryCreditsToSingleRegistryCredits
        fromDataImportToSingleRegistryCredits
        fromDataImportToMultiRegistryCredits
    End Enum

#End Region

#Region " Enumerazioni "

#End Region

#Region " Eventhandlers "

    ''' <summary>
    ''' AccreditationEvent Event Handler
    ''' </summary>
    ''' <param name="parEventCategory">parEventCategory</param>
    Event AccreditationEvent(ByVal parEventCategory As AccreditationEventsCategory)

#End Region

End Interface
