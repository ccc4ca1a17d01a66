''' <summary>
''' Class AccountMapping
''' </summary>
''' <summary>
''' Links a master account to one mapped account and that account's description.
''' </summary>
Public Class AccountMapping

  Public Property MasterAccountId As String

  Public Property MappedAccountId As String

  Public Property MappedAccountDescription As String

End Class
