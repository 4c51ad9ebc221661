Imports VelmeNex.ZennoRia.Tools

''' <summary>
''' Members take implicit values counting up from 0, so inserting or reordering a member renumbers
''' every member after it.
''' </summary>
Public Enum ProviderActivationRequestTypeEnum
    ServerVerification
    CustomerSiteRequest
    ProductRequestForSite
    ActivationRequest
    DeactivationRequest
    ProviderLookup
    ProviderRatesRequest
    ProviderRequestCreditCardsOnFile
    ProcessCreditCardAndActivate
    ReconnectSubscription
    ProviderUnsubscribe
    RequestAllEligibleProvidersForPrimaryProviderActivation
    RequestQueuedActivationKeys
    ClearQueuedProviderKeys
    UpdateProviderNPI
    ProviderCheckIn
End Enum
''' <summary>
''' Success is 0 and Failed is 1.
''' </summary>
Public Enum ProviderActivationResponseType
    Success
    Failed
End Enum
''' <summary>
''' Values are explicit, so reordering keeps their numbers; EnumDisplayValue supplies the text shown
''' for each member.
''' </summary>
Public Enum ProviderDiscipline
    <EnumDisplayValue("Unspecified")> Unspecified = 0
    <EnumDisplayValue("Chiropractic")> Chiropractic = 1
    <EnumDisplayValue("Medical")> Medical = 2
    <EnumDisplayValue("Dermatology")> Dermatology = 3
    <EnumDisplayValue("Cardiology")> Cardiology = 4
End Enum
Public Enum ProviderFormularyResponseType
    Success
    Failed
End Enum
''' <summary>
''' Implicit values from 0: RequestCreditCardsOnFile 0, ProcessOrder 1, TrialSignUp 2.
''' </summary>
Public Enum ProviderFormularySubscriptionTypeEnum
    RequestCreditCardsOnFile
    ProcessOrder
    TrialSignUp
End Enum
