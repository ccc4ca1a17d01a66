''' <summary>
''' Opened from the Settings window's Terms button. The text of the terms is not in the project,
''' so the box stays empty.
''' </summary>
Public Class FTermsAndConditions

End Class
