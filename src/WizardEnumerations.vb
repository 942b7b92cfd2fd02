''' <summary>
''' Options for where a wizard page sits, where its image goes, and which page to navigate to.
''' </summary>
Public Enum WizardPagePosition
    Centre = 0
    CentreVertically
    CentreHorizontally
    Fill
End Enum

Public Enum WizardImagePosition
    Left = 0
    Top
    None
End Enum

Public Enum WizardNavigation
    FirstPage = 0
    PreviousPage
    NextPage
    LastPage
End Enum
