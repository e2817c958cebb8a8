' Stands in for the Word automation enumerations of interop_Office97_Word (only the members the library uses).

Public Enum WdFieldType
    wdFieldFormTextInput
End Enum

Public Enum WdMailMergeMainDocType
    wdNotAMergeDocument
    wdFormLetters
    wdMailingLabels
End Enum

Public Enum WdOpenFormat
    wdOpenFormatAuto
End Enum

''' <summary>2 is fixed by the library's own FormazioneWord, which protects with the literal 2.</summary>
Public Enum WdProtectionType
    wdNoProtection = -1
    wdAllowOnlyFormFields = 2
End Enum

Public Enum WdReplace
    wdReplaceAll
End Enum

Public Enum WdSaveFormat
    wdFormatDocument
End Enum

Public Enum WdSaveOptions
    wdDoNotSaveChanges = 0
End Enum

Public Enum WdTableFieldSeparator
    wdSeparateByTabs
End Enum

Public Enum WdViewType
    wdNormalView
End Enum

Public Enum WdWindowState
    wdWindowStateMaximize
End Enum
