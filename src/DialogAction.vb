''' <summary>
''' The dialogs that ApplyLinkAction opens.
''' </summary>
Friend Enum DialogAction
    MessageDialog
End Enum
