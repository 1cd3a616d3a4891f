''' <summary>
''' The dialogs that cjq opens.
''' </summary>
Friend Enum DialogAction
    MessageDialog
End Enum
